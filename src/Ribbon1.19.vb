Imports Microsoft.Office.Tools.Ribbon
Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.Office.Core
Imports System
Imports System.Text
Imports System.IO
Imports System.Reflection
Imports System.ComponentModel
Imports MySql.Data.MySqlClient
Imports Microsoft.Win32
Imports System.Net.WebRequest
Imports System.Net
Imports System.Security.Cryptography
Imports System.Management

Partial Public Class Ribbon1
    Inherits RibbonBase


    Public Sub check_reg()

        ' Any statement that fails, such as a missing registry value, an unreachable server or a
        ' bad conversion, is skipped and the next line runs. Later steps can therefore see values
        ' left empty or unchanged from earlier, and the flags set near the end are the method's
        ' only result.
        On Error Resume Next

        ' Builds a major.minor.build string, for example "2.3.41", which insert_new_HWID later
        ' sends to the server as DFE_Version.
        version = VersionNo.Major.ToString + "." + VersionNo.Minor.ToString + "." + VersionNo.Build.ToString
        ' These fields are cleared on every call, and reading_layout starts False so that only a
        ' branch that grants access below turns it True.
        HWID = ""

        DFE = ""

        reading_layout = False

        readValue2 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", Nothing)

        Dim registration_key As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DSE", "RK", Nothing)

        Dim pro_value As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCpro", Nothing)

        Dim editing_value As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCediting", Nothing)

        My.Computer.Registry.CurrentUser.CreateSubKey("Software\VB and VBA Program Settings\DFE\Panes")

        ' The trial end is kept as a whole OLE Automation day number. If none is stored, a 14-day
        ' window starts: a ToOADate of 500.7 rounds through CInt to 501, so 515 is saved. CInt
        ' rounds to the nearest whole number, with halves going to the even side.
        If Not IsNumeric(editing_value) Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCediting", CStr(CInt(Now.ToOADate()) + 14))
        End If

        ' readValue holds the registration key, readValue_d1 the trial end day and readValue_d2
        ' the UCpro code; these values drive all the decisions below.
        readValue = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DSE", "RK", Nothing)

        readValue_d1 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCediting", Nothing)

        readValue_d2 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCpro", Nothing)

        Dim serial_value As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "DFE", Nothing)

        My.Computer.Registry.CurrentUser.CreateSubKey("Software\VB and VBA Program Settings\DFE\Panes")
        ' The serial is reset so that it can only come from the registry or from the backing file
        ' below.
        readValue_d21 = Nothing

        Dim thisAssembly As System.Reflection.Assembly
        Dim assembly_location As String
        thisAssembly = System.Reflection.Assembly.GetExecutingAssembly
        assembly_location = thisAssembly.Location
        ' The folder comes from the CodeBase URI turned into a local path, so the backing file
        ' sits next to the loaded assembly.
        Dim assembly_uri As New System.Uri(thisAssembly.CodeBase)
        Dim assembly_folder As String = Path.GetDirectoryName(assembly_uri.LocalPath.ToString())

        If assembly_folder <> "" Then
            ' The calls in this file pair WriteLine indexes 1, 2, 3 and 4 with the trial end day,
            ' server serial, registration key and UCpro code, and they read back the first three
            ' as lines1(0), lines1(1) and lines1(2).
            FILE_NAME = assembly_folder & "\Microsoft.Office.Tools.Common.v4.2.Utilities.dll"

            ' An empty file is created so that the reads and writes below always have a target.
            If Not System.IO.File.Exists(FILE_NAME) Then
                System.IO.File.Create(FILE_NAME).Close()
            End If

            If System.IO.File.Exists(FILE_NAME) Then

                readValue_d1 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCediting", Nothing)
                ' The file first gets today+14, is then overwritten by the registry day if that is
                ' earlier, and the registry day is lowered if it is later. Both copies end up
                ' holding the smaller of the two: a registry value of 510 against 515 leaves 510,
                ' and 520 against 515 makes both 515.
                WriteLine(FILE_NAME, 1, CStr(CInt(Now.ToOADate()) + 14))

                If CDbl(readValue_d1) < CInt(Now.ToOADate()) + 14 Then
                    WriteLine(FILE_NAME, 1, readValue_d1)
                End If


                If CDbl(readValue_d1) > CInt(Now.ToOADate()) + 14 Then
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCediting", CStr(CInt(Now.ToOADate()) + 14))
                    readValue_d1 = CInt(Now.ToOADate()) + 14
                End If
            End If

            ' Serial reconciliation: a serial in the registry is copied to the file, and if the
            ' registry has none, the file's copy is restored into it.
            If System.IO.File.Exists(FILE_NAME) Then
                readValue_d21 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "DFE", Nothing)


                lines1 = System.IO.File.ReadAllLines(FILE_NAME)


                If readValue_d21 <> Nothing Then
                    WriteLine(FILE_NAME, 2, readValue_d21)
                End If

                If readValue_d21 = Nothing Or readValue_d21 = "" Then
                    If lines1.Count > 1 Then
                        If lines1(1) <> Nothing Then

                            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "DFE", lines1(1))
                            readValue_d21 = lines1(1)

                        End If
                    End If
                End If

                ' The third line backs up the registration key. readValue_d23 is a field that this
                ' method never resets, so a value from an earlier call survives. The registry RK
                ' is rewritten only when it is empty.
                If lines1.Count > 2 Then

                    If lines1(2) <> Nothing Or lines1(2) <> "" Then
                        If readValue_d23 = Nothing Or readValue_d23 = "" Then
                            readValue_d23 = lines1(2)

                        End If

                        If readValue = Nothing Or readValue = "" Then
                            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DSE", "RK", readValue_d23)
                        End If

                    End If

                End If


            Else

                ' This runs only when the file still does not exist after the creation attempt,
                ' for example in a read-only folder. It then falls back on lines1 as left by an
                ' earlier call.
                readValue_d21 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "DFE", Nothing)

                If readValue_d21 = "" Or readValue_d21 = Nothing Then
                    If lines1.Count > 1 Then
                        readValue_d21 = lines1(1)
                    End If
                End If


            End If

        End If


        ' This setting is process-wide, so it also applies to every later request made in the
        ' process, including the one in insert_new_HWID.
        System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
        ' The body is the single form field ser. With no serial known, it becomes "&ser=" with an
        ' empty value.
        Dim str As String = "&ser=" + readValue_d21
        Dim request = System.Net.WebRequest.Create("https://www.license-server.example/phptest.php")
        ' The timeout is 4000 ms, so an unreachable server delays the check by at most about four
        ' seconds before the error is skipped.
        request.Timeout = 4000
        request.Method = "POST"

        Dim postByte() As Byte = System.Text.Encoding.UTF8.GetBytes(str)
        request.ContentType = "application/x-www-form-urlencoded"
        request.ContentLength = postByte.Length
        Dim requestStream As IO.Stream = request.GetRequestStream()
        requestStream.Write(postByte, 0, postByte.Length)
        requestStream.Close()
        Dim response As System.Net.WebResponse = request.GetResponse
        requestStream = response.GetResponseStream()


        Dim readStream As New IO.StreamReader(requestStream)
        Dim data2 As String = readStream.ReadToEnd()
        readStream.Close()
        requestStream.Close()
        response.Close()


        ' split_string's result is read by position. When field 0 is Nothing, any locally stored
        ' registration key, from the registry or from the file, counts as registered and the
        ' method stops; without one, control falls through to the trial countdown.
        If split_string(data2)(0) = Nothing Then
            If readValue <> "" Or readValue_d23 <> "" Then
                reg_completed = 1
                reading_layout = True
                Exit Sub
            Else
                reg_completed = 0
            End If
        ElseIf split_string(data2)(0) = "New" Then 'first time running the product
            insert_new_HWID()
            reg_completed = 0
        Else
            ' Status Active: field 2 is parsed as a Date and becomes the new end day in both
            ' registry and file. The code 380 marks the open state and 390 marks the locked one.
            If split_string(data2)(1) = "Active" Then
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCpro", "380")
                WriteLine(FILE_NAME, 4, "380")
                Dim DTS As Date = split_string(data2)(2)
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCediting", CStr(CInt(DTS.ToOADate())))
                WriteLine(FILE_NAME, 1, CStr(CInt(DTS.ToOADate())))
                reg_completed = 0
                reading_layout = True
            End If

            ' A non-empty field 3 together with a local key means full registration, and the key
            ' is copied into the file's third line as a backup.
            If split_string(data2)(3) <> "" And (readValue <> "" Or readValue_d23 <> "") Then
                reg_completed = 1
                reading_layout = True
                Dim registration_code As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DSE",
                                                                    "RK", Nothing)
                If registration_code <> Nothing Then
                    WriteLine(FILE_NAME, 3, registration_code)
                End If
            End If

            ' Only Active with a non-empty field 3 and no local key continues to the countdown.
            ' Every other server answer that reaches this block ends at Exit Sub.
            If split_string(data2)(1) = "Active" And split_string(data2)(3) <> "" And (readValue = "" And readValue_d23 = "") Then
                reg_completed = 0
            Else
                ' Any status other than Active locks the product: the registration subkey is
                ' removed, the server's day is stored and UCpro becomes 390.
                If split_string(data2)(1) <> "Active" Then
                    reg_completed = 0

                    My.Computer.Registry.CurrentUser.DeleteSubKey("Software\VB and VBA Program Settings\DFE\DSE")

                    Dim DTS As Date = split_string(data2)(2)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCediting", CStr(CInt(DTS.ToOADate())))
                    WriteLine(FILE_NAME, 1, CStr(CInt(DTS.ToOADate())))
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCpro", "390")
                    WriteLine(FILE_NAME, 4, "390")

                    If assembly_folder <> "" Then
                        Dim MY_FILE As String = assembly_folder & "\Microsoft.Office.Tools.Common.v4.2.Utilities.dll"

                        If Not System.IO.File.Exists(MY_FILE) Then
                            System.IO.File.Create(MY_FILE).Close()
                        End If

                        If System.IO.File.Exists(MY_FILE) Then
                            ' StreamWriter without append replaces the whole file with just the
                            ' day number, dropping the serial and key lines written above.
                            Dim objWriter As New System.IO.StreamWriter(MY_FILE)
                            objWriter.Write(CStr(CInt(DTS.ToOADate())))
                            objWriter.Close()
                        End If
                    End If
                    reg_count_finished = 1
                    reading_layout = False
                End If
                Exit Sub
            End If
        End If


        ' The countdown path treats the machine as unregistered, so any stored registration key is
        ' removed.
        Dim readValue3 As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DSE",
                                        "RK", Nothing)
        If readValue3 <> "" Then
            My.Computer.Registry.CurrentUser.DeleteSubKey("Software\VB and VBA Program Settings\DFE\DSE")
        End If


        ' The file's third line is cleared so that its backup key cannot be restored on the next
        ' call.
        WriteLine(FILE_NAME, 3, "")
        reg_completed = 0

        ' Storing into a Long turns a missing value (Nothing) into 0.
        Dim SV As Long = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCediting", Nothing)
        If Not IsNumeric(SV) Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCediting", CStr(CInt(Now.ToOADate()) + 14))
        End If


        If assembly_folder <> "" Then
            Dim MY_FILE As String = assembly_folder & "\Microsoft.Office.Tools.Common.v4.2.Utilities.dll"

            If Not System.IO.File.Exists(MY_FILE) Then
                System.IO.File.Create(MY_FILE).Close()
            End If

            If System.IO.File.Exists(MY_FILE) Then
                SV = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCediting", Nothing)
                Dim insert_file = System.IO.File.ReadAllText(MY_FILE.ToString)

                ' The whole file text must be one number; if it is empty or not numeric, it is
                ' reset to today+14.
                If insert_file = Nothing Or Not IsNumeric(insert_file) Or insert_file = "" Then
                    insert_file = CInt(Now.ToOADate()) + 14
                    Dim objWriter As New System.IO.StreamWriter(MY_FILE)
                    objWriter.Write(insert_file)
                    objWriter.Close()
                End If

                ' As above, the smaller day wins, so deleting or raising one copy does not extend
                ' the trial. For example, 510 in the registry against 515 in the file rewrites the
                ' file to 510, and 520 against 515 rewrites the registry to 515.
                If SV < CInt(insert_file) Then
                    Dim objWriter As New System.IO.StreamWriter(MY_FILE)
                    objWriter.Write(CStr(SV))
                    objWriter.Close()
                End If

                If SV > CInt(insert_file) Then
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCediting", insert_file)
                    SV = CInt(insert_file)
                End If
            End If
        End If

        If IsNumeric(SV) Or lines1(0) <> "" Then
            ' The product locks once today passes the end day by more than one day. With an end
            ' day of 515, day 516 gives 1 and stays open, while day 517 gives 2 and locks.
            If CInt(Now.ToOADate()) - SV > 1 Then
                reg_count_finished = 1
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCpro", "390")
                WriteLine(FILE_NAME, 4, "390")
                reading_layout = False
            Else
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCpro", "380")
                WriteLine(FILE_NAME, 4, "380")
                reg_count_finished = 0
                reading_layout = True
            End If
        Else
            reg_count_finished = 0
            reading_layout = True
        End If

    End Sub

    Public Sub insert_new_HWID()


        ' A failing WMI query or property read is skipped, so its part is simply missing from HWID
        ' and the rest still runs.
        On Error Resume Next

        HWID = ""

        Dim all_data As String = ""

        ' create_new_user is set True only at the end, after the server returns a serial. An empty
        ' answer leaves it False, so a later call tries again.
        If create_new_user = False Then
            ' Manufacturer, model, system type and total memory of every Win32_ComputerSystem
            ' entry are appended in that order.
            Dim bios As Object = New Management.ManagementObjectSearcher("SELECT * FROM Win32_ComputerSystem")
            For Each QueryObj As Object In bios.Get
                all_data &= QueryObj("manufacturer").ToString
                all_data &= QueryObj("model").ToString
                all_data &= QueryObj("systemtype").ToString
                all_data &= QueryObj("totalphysicalmemory").ToString
            Next


            Dim utility As New SelectQuery("Win32_bios")
            Dim search As New ManagementObjectSearcher(utility)
            Dim info As New ManagementObject
            For Each info In search.Get()
                all_data &= String.Concat(info("serialnumber").ToString, info("version").ToString)
            Next


            ' The identifier joins hardware, Excel, operating system, machine, folder, processor
            ' count and user values. It comes out the same only while every one of these stays
            ' unchanged.
            HWID = GetMotherBoardID() & CpuId() & all_data & GetExcelVersion() &
                Environment.OSVersion.ToString & Environment.MachineName.ToString &
                Environment.SystemDirectory.ToString &
                Environment.ProcessorCount.ToString &
                Environment.UserName


            ' Spaces and CR/LF are removed, so values that differ only in whitespace or line
            ' breaks produce the same string.
            HWID = HWID.Replace(" ", "").Replace(vbCr, "").Replace(vbLf, "")

            Dim SV As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCediting", Nothing)

            ' A trial starts only if none exists: the end day is set to today+14 and UCpro to the
            ' open code 380.
            If Not IsNumeric(SV) Then
                My.Computer.Registry.CurrentUser.CreateSubKey("Software\VB and VBA Program Settings\DFE\Panes")
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCediting", CStr(CInt(Now.ToOADate()) + 14))
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCpro", "380")
            End If


            System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12

            ' The start and end periods use yyyy-MM-dd and span 14 days, matching the local trial
            ' length. As in check_reg, the body begins with "&".
            Dim str As String = "&DFE_Version=" & version & "&Excel_Version=" & GetExcelVersion() &
                            "&Windows_Version=" & Environment.OSVersion.ToString &
                        "&Start_Period=" & Format(Now, "yyyy-MM-dd") &
                        "&End_Period=" & Format(DateAdd(DateInterval.Day, 14, Now), "yyyy-MM-dd") &
                        "&Lock_Status=Active&MB_serial=" & HWID


            'creating a web request and defining its method (POST or GET) and the URL which action is defined in it
            Dim request = System.Net.WebRequest.Create("https://www.license-server.example/phptest2.php")
            ' No Timeout is set here, so this request uses the WebRequest default rather than
            ' check_reg's four seconds.
            request.Method = "POST"

            ' Create a request-using UTF8 encoding.
            'Converting user entries in to an array of bytes
            Dim postByte() As Byte = System.Text.Encoding.UTF8.GetBytes(str)


            'Defining the type of the posted data as the content type in the request
            request.ContentType = "application/x-www-form-urlencoded"
            'Setting the length of the content data as request content length
            request.ContentLength = postByte.Length

            'Creating a data stream
            Dim requestStream As IO.Stream = request.GetRequestStream()


            'Writing the posted data to the server
            requestStream.Write(postByte, 0, postByte.Length)


            'Closing the stream object after done with it.
            requestStream.Close()

            'Getting http response from the server into an object of httpwebResponse class
            Dim response As System.Net.WebResponse = request.GetResponse


            'Getting the data stream again
            requestStream = response.GetResponseStream()


            'read the response as string

            Dim readStream As New IO.StreamReader(requestStream)
            Dim data2 As String = readStream.ReadToEnd()
            readStream.Close()
            requestStream.Close()
            response.Close()


            ' Field 0 of the answer is the serial assigned to this machine. When it is empty,
            ' nothing is stored and create_new_user stays False.
            If split_string(data2)(0) = "" Then
                Exit Sub
            End If

            Dim thisAssembly As System.Reflection.Assembly
            Dim assembly_location As String
            thisAssembly = System.Reflection.Assembly.GetExecutingAssembly
            assembly_location = thisAssembly.Location
            Dim assembly_uri As New System.Uri(thisAssembly.CodeBase)
            Dim assembly_folder As String = Path.GetDirectoryName(assembly_uri.LocalPath.ToString())

            'insert Software key
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "DFE", CStr(split_string(data2)(0)))
            ' The serial is kept both in the registry and in the field, so check_reg sends it on
            ' its next request.
            readValue_d21 = split_string(data2)(0)


            If assembly_folder <> "" Then
                Dim MY_FILE As String = assembly_folder & "\Microsoft.Office.Tools.Common.v4.2.Utilities.dll"

                If Not System.IO.File.Exists(MY_FILE) Then
                    System.IO.File.Create(MY_FILE).Close()
                End If

                If System.IO.File.Exists(MY_FILE) Then

                    Dim lines1() = System.IO.File.ReadAllLines(MY_FILE)


                    If readValue_d21 <> Nothing Then
                        ' The serial is mirrored into the file's second line, where check_reg can
                        ' restore it if the registry value disappears.
                        WriteLine(MY_FILE, 2, readValue_d21)
                    End If

                End If
            End If

            ' Set last, so that later calls skip registration only after a serial has been
            ' received and stored.
            create_new_user = True
        End If
    End Sub
End Class
