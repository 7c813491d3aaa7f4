Option Strict Off
Imports System.IO
Imports System.Net
Imports Newtonsoft.Json
Imports Microsoft.Office.Tools.Ribbon
Imports System.Text.RegularExpressions
Partial Public Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase
    ''' <summary>
    ''' Full path of the marker file beside the add-in assembly. check_reg sets it and every later
    ''' WriteLine call in that method uses it. If the assembly directory comes back empty, it is
    ''' never set.
    ''' </summary>
    Dim FILE_NAME As String
    ''' <summary>
    ''' Lines of the marker file as read inside check_reg. Index 1 backs up the DFE registry value
    ''' and index 2 backs up the key, so each store can restore the other.
    ''' </summary>
    Dim lines1() As String
    Dim readValue_d3 As String
    ''' <summary>
    ''' Decides registration and trial state, which it leaves in reg_completed, reg_count_finished
    ''' and reading_layout. It reconciles registry values with the marker file, posts the stored DFE
    ''' value to the licensing server, and branches on the reply. It then either exits early or
    ''' falls through to the day-count check at the end.
    ''' </summary>
    Public Sub check_reg()
        ' Any statement that throws is skipped and execution continues with the next line, so a
        ' failed registry read, file write or web request does not stop the method.
        On Error Resume Next
        version = VersionNo.Major.ToString & "." & VersionNo.Minor.ToString & "." & VersionNo.Build.ToString
        mprocedures.HWID = ""
        mprocedures.DFE = ""
        mprocedures.reading_layout = False
        readValue = My.Computer.Registry.GetValue("HKEY_CURRENT_USER" & "\Software\VB and VBA Program Settings\DFE\DSE", "RK", Nothing) ' Or "" if you want to see a blank value instead of Nothing when the value is not present

        Dim readValue2 As String              ' registry reading

        readValue2 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER" & "\Software\VB and VBA Program Settings\DFE\Panes", "UCpro", Nothing)
        readValue_d1 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER" & "\Software\VB and VBA Program Settings\DFE\Panes", "UCediting", Nothing)
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\VB and VBA Program Settings\DFE\Panes")
        ' A missing or non-numeric UCediting is seeded with today's OLE date plus 45 days. For
        ' example, if CInt(Now.ToOADate()) is 45000, "45045" is stored.
        If Not IsNumeric(readValue_d1) Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER" & "\Software\VB and VBA Program Settings\DFE\Panes", "UCediting", CStr(CInt(Now.ToOADate()) + 45))
        End If
        readValue = My.Computer.Registry.GetValue("HKEY_CURRENT_USER" & "\Software\VB and VBA Program Settings\DFE\DSE", "RK", Nothing)
        readValue_d1 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER" & "\Software\VB and VBA Program Settings\DFE\Panes", "UCediting", Nothing)
        readValue_d2 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER" & "\Software\VB and VBA Program Settings\DFE\Panes", "UCpro", Nothing)
        readValue_d3 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER" & "\Software\VB and VBA Program Settings\DFE\Panes", "DFE", Nothing)

        My.Computer.Registry.CurrentUser.CreateSubKey("Software\VB and VBA Program Settings\DFE\Panes")
        readValue_d21 = Nothing
        Dim assembly1 = Reflection.Assembly.GetExecutingAssembly()
        Dim codeBase1 = assembly1.Location
        ' The directory comes from the assembly's CodeBase URI converted to a local path. If it is
        ' empty, the whole marker-file block is skipped and readValue_d21 stays Nothing for the
        ' request.
        Dim uri1 = New Uri(assembly1.CodeBase)

        Dim path10 = System.IO.Path.GetDirectoryName(uri1.LocalPath.ToString())
        If path10 <> "" Then
            FILE_NAME = path10 & "\Microsoft.Office.Tools.Common.v4.2.Utilities.dll"
            If Not System.IO.File.Exists(FILE_NAME) = True Then
                ' Creates an empty marker file so the reads and writes below have a target.
                System.IO.File.Create(FILE_NAME).Close()
            End If
            If System.IO.File.Exists(FILE_NAME) Then
                readValue_d1 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER" & "\Software\VB and VBA Program Settings\DFE\Panes", "UCediting", Nothing)
                WriteLine(FILE_NAME, 1, CInt(Now.ToOADate()) + 45)
                If readValue_d1 < CInt(Now.ToOADate()) + 45 Then
                    WriteLine(FILE_NAME, 1, readValue_d1)
                End If
                ' Caps the stored day at today plus 45. A registry value pushed further ahead is
                ' pulled back, so UCediting never leaves the block more than 45 days past the
                ' current day.
                If readValue_d1 > CInt(Now.ToOADate()) + 45 Then
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER" & "\Software\VB and VBA Program Settings\DFE\Panes", "UCediting", CStr(CInt(Now.ToOADate()) + 45))
                    readValue_d1 = CInt(Now.ToOADate()) + 45
                End If
            End If

            If System.IO.File.Exists(FILE_NAME) Then
                readValue_d21 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER" & "\Software\VB and VBA Program Settings\DFE\Panes", "DFE", Nothing)
                lines1 = File.ReadAllLines(FILE_NAME)
                ' A non-empty registry DFE value is copied into the file at position 2.
                If readValue_d21 <> Nothing Then
                    WriteLine(FILE_NAME, 2, readValue_d21)
                End If
                ' If the registry DFE value is empty, it is restored from the file's second line,
                ' lines1(1).
                If readValue_d21 = Nothing Or readValue_d21 = "" Then
                    If lines1.Count > 1 Then
                        If lines1(1) <> Nothing Then
                            My.Computer.Registry.SetValue("HKEY_CURRENT_USER" & "\Software\VB and VBA Program Settings\DFE\Panes", "DFE", lines1(1))
                            readValue_d21 = lines1(1)
                        End If
                    End If
                End If
                ' The file's third line supplies readValue_d23 as a fallback key when none is
                ' held. It also refills the RK registry value when the registry copy is empty.
                If lines1.Count > 2 Then
                    If lines1(2) <> Nothing Or lines1(2) <> "" Then
                        If readValue_d23 = Nothing Or readValue_d23 = "" Then
                            readValue_d23 = lines1(2)
                        End If
                        If readValue = Nothing Or readValue = "" Then
                            My.Computer.Registry.SetValue("HKEY_CURRENT_USER" & "\Software\VB and VBA Program Settings\DFE\DSE", "RK", readValue_d23)
                        End If
                    End If
                End If
            Else
                readValue_d21 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER" & "\Software\VB and VBA Program Settings\DFE\Panes", "DFE", Nothing)
                If readValue_d21 = "" Or readValue_d21 = Nothing Then
                    If lines1.Count > 1 Then
                        readValue_d21 = lines1(1)
                    End If
                End If
            End If
        End If
        ' The request forces TLS 1.2, sends "&ser=" followed by the DFE value as a UTF-8 form
        ' body, and waits at most 4000 ms.
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
        Dim strDatas As String = "&ser=" & readValue_d21
        Dim request2 = WebRequest.Create(Licensing.ServerAddress.Resolve("https://licensing.example/phptest/phptest.php"))
        request2.Timeout = 4000
        request2.Method = "POST"
        Dim byteArray2 As Byte() = System.Text.Encoding.UTF8.GetBytes(strDatas)
        request2.ContentType = "application/x-www-form-urlencoded"
        request2.ContentLength = byteArray2.Length
        Dim dataStream2 As Stream = request2.GetRequestStream()
        dataStream2.Write(byteArray2, 0, byteArray2.Length)
        dataStream2.Close()
        Dim response2 = request2.GetResponse()
        dataStream2 = response2.GetResponseStream()
        Dim reader = New StreamReader(dataStream2)
        Dim responseFromServer2 As [String] = reader.ReadToEnd()
        reader.Close()
        dataStream2.Close()
        response2.Close()

        ' The reply is read by split_string position. An empty first field with any locally held
        ' key marks the product registered and exits, skipping the day-count check.
        If split_string(responseFromServer2)(0) = Nothing Then
            If readValue <> "" Or readValue_d23 <> "" Then
                reg_completed = 1
                reading_layout = True
                Exit Sub
            Else
                reg_completed = 0
            End If
        Else
            ' A "New" reply calls insert_new_HWID and then falls through to the block that clears
            ' the stored key.
            If split_string(responseFromServer2)(0) = "New" Then
                insert_new_HWID()
                reg_completed = 0
            Else

                ' An "Active" status sets UCpro to "380" and resets UCediting and file position 1
                ' to the server date in field 2.
                If split_string(responseFromServer2)(1) = "Active" Then
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER" & "\Software\VB and VBA Program Settings\DFE\Panes", "UCpro", "380")
                    WriteLine(FILE_NAME, 4, "380")
                    Dim now_ As Date = split_string(responseFromServer2)(2)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER" & "\Software\VB and VBA Program Settings\DFE\Panes", "UCediting", CStr(CInt(now_.ToOADate())))
                    WriteLine(FILE_NAME, 1, CInt(now_.ToOADate()))
                    reg_completed = 0
                    reading_layout = True
                End If
                ' The server's hardware ID in field 4 is reduced to letters, digits and hyphens,
                ' matching the filtering get_HWID applies, so both sides compare in the same
                ' character set.
                Dim HWID_check = System.Text.RegularExpressions.Regex.Replace(split_string(responseFromServer2)(4), "[^A-Za-z0-9\-]", "")
                Dim key_rejected As Boolean = False
                If split_string(responseFromServer2)(3) <> "" And (readValue <> "" Or readValue_d23 <> "") Then
                    ' A key match needs the registry or file key to equal field 3 and the filtered
                    ' field 4 to equal this machine's get_HWID(). On a match, the RK value is also
                    ' written to file position 3.
                    If (readValue = split_string(responseFromServer2)(3) Or readValue_d23 = split_string(responseFromServer2)(3)) And HWID_check = get_HWID() Then
                        reg_completed = 1
                        reading_layout = True
                        Dim value2 As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER" & "\Software\VB and VBA Program Settings\DFE\DSE", "RK", Nothing)
                        If value2 <> Nothing Then
                            WriteLine(FILE_NAME, 3, value2)
                        End If
                    Else

                        reg_completed = 0
                        key_rejected = True
                    End If

                End If

                If Not key_rejected Then
                    ' Both of these branches leave reg_completed at 0 without exiting, so they
                    ' reach the key-clearing block below.
                    If split_string(responseFromServer2)(3) = "" And (readValue <> "" Or readValue_d23 <> "") Then
                        reg_completed = 0
                    ElseIf split_string(responseFromServer2)(1) = "Active" And split_string(responseFromServer2)(3) <> "" And (readValue = "" And readValue_d23 = "") Then
                        reg_completed = 0
                    Else
                        ' A non-"Active" status deletes the DSE key. It sets UCediting to the
                        ' server date and UCpro to "390", overwrites the whole marker file with
                        ' just that date number, flags the count as finished and exits.
                        If split_string(responseFromServer2)(1) <> "Active" Then
                            reg_completed = 0
                            My.Computer.Registry.CurrentUser.DeleteSubKey("Software\VB and VBA Program Settings\DFE\DSE")
                            Dim now_ As Date = split_string(responseFromServer2)(2)
                            My.Computer.Registry.SetValue("HKEY_CURRENT_USER" & "\Software\VB and VBA Program Settings\DFE\Panes", "UCediting", CStr(CInt(now_.ToOADate())))
                            WriteLine(FILE_NAME, 1, CInt(now_.ToOADate()))
                            My.Computer.Registry.SetValue("HKEY_CURRENT_USER" & "\Software\VB and VBA Program Settings\DFE\Panes", "UCpro", "390")
                            WriteLine(FILE_NAME, 4, "390")
                            If path10 <> "" Then
                                Dim FILE_NAME3 As String = path10 & "\Microsoft.Office.Tools.Common.v4.2.Utilities.dll"
                                If Not System.IO.File.Exists(FILE_NAME3) = True Then
                                    System.IO.File.Create(FILE_NAME3).Close()
                                End If
                                If System.IO.File.Exists(FILE_NAME3) Then
                                    Dim writer99 = New System.IO.StreamWriter(FILE_NAME3)

                                    writer99.Write(CStr(CInt(now_.ToOADate())))
                                    writer99.Close()


                                End If

                            End If


                            reg_count_finished = 1
                            reading_layout = False
                        End If
                        ' Reached after a key match or an active status with no conflict, and
                        ' leaves before the day-count check.
                        Exit Sub
                    End If
                End If
            End If
        End If
        ' Runs on every path that did not exit above. It removes the stored key, blanks file
        ' position 3 and clears reg_completed before the trial day count is evaluated.
        readValue2 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER" & "\Software\VB and VBA Program Settings\DFE\DSE", "RK", Nothing)
        If readValue2 <> "" Then
            My.Computer.Registry.CurrentUser.DeleteSubKey("Software\VB and VBA Program Settings\DFE\DSE")
        End If
        WriteLine(FILE_NAME, 3, "")
        reg_completed = 0
        Dim readValue11 As Long
        readValue11 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER" & "\Software\VB and VBA Program Settings\DFE\Panes", "UCediting", Nothing)
        If Not IsNumeric(readValue11) Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER" & "\Software\VB and VBA Program Settings\DFE\Panes", "UCediting", CStr(CInt(Now.ToOADate()) + 45))
        End If
        If path10 <> "" Then

            Dim FILE_NAME2 As String = path10 & "\Microsoft.Office.Tools.Common.v4.2.Utilities.dll"
            If Not System.IO.File.Exists(FILE_NAME2) = True Then
                System.IO.File.Create(FILE_NAME2).Close()
            End If
            If System.IO.File.Exists(FILE_NAME2) Then
                readValue11 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER" & "\Software\VB and VBA Program Settings\DFE\Panes", "UCediting", Nothing)
                ' An empty or non-numeric file is reseeded to today plus 45 days.
                Dim reader3 = File.ReadAllText(FILE_NAME2.ToString())
                If reader3 = Nothing Or Not IsNumeric(reader3) Or reader3 = "" Then
                    reader3 = CInt(Now.ToOADate()) + 45
                    Dim writer9 = New System.IO.StreamWriter(FILE_NAME2)
                    writer9.Write(reader3)
                    writer9.Close()
                End If
                ' The smaller of the registry day and the file day wins, and the other store is
                ' overwritten to match. For example, registry 45040 and file 45030 sets the
                ' registry to 45030.
                If readValue11 < CInt(reader3) Then
                    Dim writer99 = New System.IO.StreamWriter(FILE_NAME2)
                    writer99.Write(CStr(readValue11))
                    writer99.Close()
                End If
                If readValue11 > CInt(reader3) Then
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER" & "\Software\VB and VBA Program Settings\DFE\Panes", "UCediting", reader3)
                    readValue11 = CInt(reader3)
                End If
            End If
        End If
        If IsNumeric(readValue11) Or lines1(0) <> "" Then

            ' The count is finished once today is at least two days past the stored day. With a
            ' stored value of 45045, day 45046 gives 1 and stays active, while day 45047 gives 2
            ' and sets UCpro to "390".
            If CInt(Now.ToOADate()) - readValue11 > 1 Then
                reg_count_finished = 1
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER" & "\Software\VB and VBA Program Settings\DFE\Panes", "UCpro", "390")
                WriteLine(FILE_NAME, 4, "390")
                reading_layout = False
                Exit Sub
            Else
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER" & "\Software\VB and VBA Program Settings\DFE\Panes", "UCpro", "380")
                WriteLine(FILE_NAME, 4, "380")
                reg_count_finished = 0
                reading_layout = True
            End If
        Else
            reg_count_finished = 0
            reading_layout = True
        End If
    End Sub

    ''' <summary>
    ''' Builds a machine identifier by concatenating the results of GetMotherBoardID and CpuId, the
    ''' WMI computer-system fields, the BIOS serial number and the processor count.
    ''' </summary>
    Public Function get_HWID() As String

        ' A WMI property that cannot be read is skipped, so the identifier is built from whatever
        ' values were obtained.
        On Error Resume Next
        HWID_compare = ""
        Dim s As String = ""
        Dim searcher3 As New Management.ManagementObjectSearcher( _
"SELECT * FROM Win32_ComputerSystem")
        For Each info3 As Management.ManagementObject In searcher3.Get
            s += info3("manufacturer").ToString
            s += info3("model").ToString()
            s += info3("identifyingnumber").ToString
        Next info3

        Dim searcher As Management.ManagementObjectSearcher
        Dim info As Management.ManagementObject
        Dim query As New System.Management.SelectQuery("Win32_bios")
        searcher = New System.Management.ManagementObjectSearcher(query)
        info = New Management.ManagementObject
        For Each info In searcher.Get()
            s += info("serialnumber").ToString
        Next info
        HWID_compare = GetMotherBoardID() & CpuId() & s & Environment.ProcessorCount.ToString
        ' HWID_compare keeps the version with spaces, line breaks and backslashes removed. The
        ' returned value is further filtered to letters, digits and hyphens, which is the form
        ' compared against the server's field 4.
        HWID_compare = HWID_compare.Replace(" ", "").Replace(vbCr, "").Replace(vbLf, "").Replace("\", "")
        Dim HWID_cp As String = System.Text.RegularExpressions.Regex.Replace(HWID_compare, "[^A-Za-z0-9\-]", "")
        Return HWID_cp
    End Function

End Class
