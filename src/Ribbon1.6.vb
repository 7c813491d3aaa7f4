' Provides ribbon-side helpers for an Excel add-in. It builds a favorites menu from per-user
' registry values, and applies a cell-format preset packed into a button label to the current
' selection. It also reads processor, baseboard, disk, volume and network adapter identifiers
' through WMI. The format handler relies on the reading_layout flag and the shared split_buffer1
' array held elsewhere in the class, and shows the registration form instead when the flag is
' False. The ManagementObjectSearcher helpers keep only the last instance found, while the
' late-bound GetObject helpers join every instance into one string.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Tools.Ribbon
Imports utils_functions
Imports System.IO
Imports System.Web.Script.Serialization
Imports System.Web
Imports System.Runtime.InteropServices
Imports System.Management

Partial Public Class Ribbon1
    Inherits RibbonBase

    ''' <summary>
    ''' Fills mnuFavorites from the value names of a per-user favorites registry key. Nothing here
    ''' clears the menu, so each call appends any matching entry again.
    ''' </summary>
    Public Sub Favorites_Copy()
        Dim regKey As Microsoft.Win32.RegistryKey

        ' REGISTARTION
        regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", False)

        ' OpenSubKey (opened read-only) returns Nothing when the key is absent, and then the menu
        ' is left as it was.
        If Not regKey Is Nothing Then
            Dim dfetabsNameList() As String
            dfetabsNameList = regKey.GetValueNames

            For Each dfetab As String In dfetabsNameList

                Dim res As String() = Split(",", dfetab)

                ' A button is built for every value name, but only an entry that passes the check
                ' below is added to the menu and given a handler.
                Dim btn As RibbonButton = Me.Factory.CreateRibbonButton
                btn.Label = dfetab
                btn.Tag = dfetab

                Dim buffer As Boolean

                ' GetValue returns the Nothing default when the name has no value, which converts
                ' to False; a stored "True" or a nonzero number converts to True.
                buffer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", dfetab, Nothing)

                ' Only the "Count by Color" entry is recognized. It borrows the image and click
                ' handler of the existing btncountbycolor, so the favorite behaves like that
                ' button.
                If btn.Label = "Count by Color" And buffer = True Then
                    btn.Name = "btncountbycolor"
                    btn.Image = btncountbycolor.Image
                    mnuFavorites.Items.Add(btn)

                    AddHandler btn.Click, AddressOf btncountbycolor_Click
                End If

            Next
        End If

    End Sub

    'Get Excel Version -  2016 16 /2013 15/ 2010 14/ 2007 12 / 2003 11
    Public Shared Function GetExcelVersion() As Integer
        ' Starts a separate Excel instance through COM and reads its Version text, so a version of
        ' "16.0" gives 16. Any failure is swallowed and 0 is returned.
        Dim MyApp As Object = Nothing
        Dim result As Integer = 0
        Try
            MyApp = CreateObject("Excel.Application")
            result = CInt(MyApp.Version)
            Dim excelBuild As Integer = MyApp.Build

        Catch ex As Exception
        Finally

            ' ReleaseComObject throws when CreateObject failed and MyApp is still Nothing, hence
            ' the inner Try; GC.Collect then lets the runtime drop any remaining wrappers.
            Try
                Marshal.ReleaseComObject(MyApp)
            Catch

            End Try
            GC.Collect()
        End Try
        Return result

    End Function

    ''' <summary>
    ''' Applies a preset packed comma-separated into the clicked control's label: field 1 is the
    ''' fill color, 2 the font name, 3 the font color, 4 the size, 5 to 8 bold, underline,
    ''' strikethrough and italic, 9 a border choice and 10 the horizontal alignment.
    ''' </summary>
    Public Sub RibbonButton_Click(sender As Object, e As EventArgs)
        ' Resume Next makes a missing field or an unparsable value skip only that one setting
        ' instead of aborting the whole preset.
        On Error Resume Next
        ' When reading_layout is False, the registration dialog is shown modally and nothing is
        ' formatted.
        If reading_layout = False Then
            Dim register As New frmregister
            register.ShowDialog()

            Exit Sub
        End If


        ' split_buffer1 is class-level state shared with other code; it is cleared and then
        ' replaced by this click's fields.
        Array.Clear(split_buffer1, 0, split_buffer1.Length)
        split_buffer1 = Split(sender.label, ",")

        If split_buffer1.Length <= 0 Then Exit Sub

        Dim actsheet As Excel.Worksheet
        Dim myrng As Excel.Range

        actsheet = Globals.ThisAddIn.Application.ActiveSheet
        myrng = actsheet.Range(Globals.ThisAddIn.Application.ActiveWindow.Selection.address)

        ' The wait cursor and manual calculation stay on during the formatting steps and are
        ' restored at err2.
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationManual

        ' Both the "#"-prefixed and the bare form are tried. A failing parse is skipped under
        ' Resume Next, so the color takes effect whether or not the stored text carries a leading
        ' #, and the later successful assignment wins.
        myrng.Interior.Color = ColorTranslator.ToOle(ColorTranslator.FromHtml("#" & split_buffer1(1)))
        myrng.Interior.Color = ColorTranslator.ToOle(ColorTranslator.FromHtml((split_buffer1(1))))
        myrng.Font.Name = split_buffer1(2)
        myrng.Font.Color = ColorTranslator.ToOle(ColorTranslator.FromHtml("#" & split_buffer1(3)))
        myrng.Font.Color = ColorTranslator.ToOle(ColorTranslator.FromHtml((split_buffer1(3))))
        ' Val reads the leading number, so "11.5" gives 11.5 and non-numeric text gives 0.
        myrng.Font.Size = Val(split_buffer1(4))
        ' The text field is converted implicitly, so it is expected to read "True" or "False".
        myrng.Font.Bold = split_buffer1(5)
        myrng.Font.Underline = split_buffer1(6)
        myrng.Font.Strikethrough = split_buffer1(7)
        myrng.Font.Italic = split_buffer1(8)

        ' From here a missing field 9 jumps straight to err1 instead of being skipped line by
        ' line.
        On Error GoTo err1
        ' Each single-edge option sets its edge continuous and clears every other edge, so a new
        ' preset leaves no old lines behind. "All borders" sets all six indexes, "Outside borders"
        ' only the four outer edges, and unrecognized text changes nothing.
        If split_buffer1(9) <> Nothing Then
            If split_buffer1(9) = "Bottom border" Then
                myrng.Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlContinuous

                myrng.Borders(Excel.XlBordersIndex.xlEdgeLeft).LineStyle = Excel.XlLineStyle.xlLineStyleNone
                myrng.Borders(Excel.XlBordersIndex.xlEdgeTop).LineStyle = Excel.XlLineStyle.xlLineStyleNone
                myrng.Borders(Excel.XlBordersIndex.xlEdgeRight).LineStyle = Excel.XlLineStyle.xlLineStyleNone
                myrng.Borders(Excel.XlBordersIndex.xlInsideVertical).LineStyle = Excel.XlLineStyle.xlLineStyleNone
                myrng.Borders(Excel.XlBordersIndex.xlInsideHorizontal).LineStyle = Excel.XlLineStyle.xlLineStyleNone
            End If
            If split_buffer1(9) = "Top border" Then
                myrng.Borders(Excel.XlBordersIndex.xlEdgeTop).LineStyle = Excel.XlLineStyle.xlContinuous

                myrng.Borders(Excel.XlBordersIndex.xlEdgeLeft).LineStyle = Excel.XlLineStyle.xlLineStyleNone
                myrng.Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlLineStyleNone
                myrng.Borders(Excel.XlBordersIndex.xlEdgeRight).LineStyle = Excel.XlLineStyle.xlLineStyleNone
                myrng.Borders(Excel.XlBordersIndex.xlInsideVertical).LineStyle = Excel.XlLineStyle.xlLineStyleNone
                myrng.Borders(Excel.XlBordersIndex.xlInsideHorizontal).LineStyle = Excel.XlLineStyle.xlLineStyleNone
            End If
            If split_buffer1(9) = "Left border" Then
                myrng.Borders(Excel.XlBordersIndex.xlEdgeLeft).LineStyle = Excel.XlLineStyle.xlContinuous

                myrng.Borders(Excel.XlBordersIndex.xlEdgeTop).LineStyle = Excel.XlLineStyle.xlLineStyleNone
                myrng.Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlLineStyleNone
                myrng.Borders(Excel.XlBordersIndex.xlEdgeRight).LineStyle = Excel.XlLineStyle.xlLineStyleNone
                myrng.Borders(Excel.XlBordersIndex.xlInsideVertical).LineStyle = Excel.XlLineStyle.xlLineStyleNone
                myrng.Borders(Excel.XlBordersIndex.xlInsideHorizontal).LineStyle = Excel.XlLineStyle.xlLineStyleNone
            End If
            If split_buffer1(9) = "Right border" Then
                myrng.Borders(Excel.XlBordersIndex.xlEdgeRight).LineStyle = Excel.XlLineStyle.xlContinuous

                myrng.Borders(Excel.XlBordersIndex.xlEdgeLeft).LineStyle = Excel.XlLineStyle.xlLineStyleNone
                myrng.Borders(Excel.XlBordersIndex.xlEdgeTop).LineStyle = Excel.XlLineStyle.xlLineStyleNone
                myrng.Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlLineStyleNone
                myrng.Borders(Excel.XlBordersIndex.xlInsideVertical).LineStyle = Excel.XlLineStyle.xlLineStyleNone
                myrng.Borders(Excel.XlBordersIndex.xlInsideHorizontal).LineStyle = Excel.XlLineStyle.xlLineStyleNone
            End If
            If split_buffer1(9) = "No borders" Then
                myrng.Borders(Excel.XlBordersIndex.xlEdgeLeft).LineStyle = Excel.XlLineStyle.xlLineStyleNone
                myrng.Borders(Excel.XlBordersIndex.xlEdgeTop).LineStyle = Excel.XlLineStyle.xlLineStyleNone
                myrng.Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlLineStyleNone
                myrng.Borders(Excel.XlBordersIndex.xlEdgeRight).LineStyle = Excel.XlLineStyle.xlLineStyleNone
                myrng.Borders(Excel.XlBordersIndex.xlInsideVertical).LineStyle = Excel.XlLineStyle.xlLineStyleNone
                myrng.Borders(Excel.XlBordersIndex.xlInsideHorizontal).LineStyle = Excel.XlLineStyle.xlLineStyleNone
            End If
            If split_buffer1(9) = "All borders" Then
                myrng.Borders(Excel.XlBordersIndex.xlEdgeLeft).LineStyle = Excel.XlLineStyle.xlContinuous
                myrng.Borders(Excel.XlBordersIndex.xlEdgeTop).LineStyle = Excel.XlLineStyle.xlContinuous
                myrng.Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlContinuous
                myrng.Borders(Excel.XlBordersIndex.xlEdgeRight).LineStyle = Excel.XlLineStyle.xlContinuous
                myrng.Borders(Excel.XlBordersIndex.xlInsideVertical).LineStyle = Excel.XlLineStyle.xlContinuous
                myrng.Borders(Excel.XlBordersIndex.xlInsideHorizontal).LineStyle = Excel.XlLineStyle.xlContinuous
            End If
            If split_buffer1(9) = "Outside borders" Then
                myrng.Borders(Excel.XlBordersIndex.xlEdgeLeft).LineStyle = Excel.XlLineStyle.xlContinuous
                myrng.Borders(Excel.XlBordersIndex.xlEdgeTop).LineStyle = Excel.XlLineStyle.xlContinuous
                myrng.Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlContinuous
                myrng.Borders(Excel.XlBordersIndex.xlEdgeRight).LineStyle = Excel.XlLineStyle.xlContinuous

                myrng.Borders(Excel.XlBordersIndex.xlInsideVertical).LineStyle = Excel.XlLineStyle.xlLineStyleNone
                myrng.Borders(Excel.XlBordersIndex.xlInsideHorizontal).LineStyle = Excel.XlLineStyle.xlLineStyleNone
            End If
        End If
err1:
        ' GoTo -1 clears the active error; without it an error raised while inside the err1
        ' handler would not be trapped by the err2 handler set next.
        On Error GoTo -1

        On Error GoTo err2
        ' Values other than Left, Center or Right leave the alignment unchanged.
        If split_buffer1(10) = "Left" Then
            myrng.HorizontalAlignment = Excel.XlHAlign.xlHAlignLeft
        End If
        If split_buffer1(10) = "Center" Then
            myrng.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
        End If
        If split_buffer1(10) = "Right" Then
            myrng.HorizontalAlignment = Excel.XlHAlign.xlHAlignRight
        End If
err2:
        ' Reached both normally and after an error, so the cursor and automatic calculation are
        ' restored even when formatting failed part way.
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationAutomatic

    End Sub

    ''' <summary>
    ''' Queries Win32_processor and keeps the ProcessorId of the last instance enumerated; it
    ''' returns an empty string when there are none.
    ''' </summary>
    Friend Function GetProcessorId() As String

        Dim processorId As String = String.Empty
        Dim selectQuery As New SelectQuery("Win32_processor")
        Dim search As New ManagementObjectSearcher(selectQuery)
        Dim info As ManagementObject

        For Each info In search.Get()
            processorId = info("processorId").ToString()
        Next

        Return processorId

    End Function
    ''' <summary>
    ''' Same pattern for Win32_BaseBoard, returning the last SerialNumber found despite the variable
    ''' name.
    ''' </summary>
    Friend Function GetMotherBoardID1() As String
        Dim processorId As String = String.Empty
        Dim selectQuery As New SelectQuery("Win32_BaseBoard")
        Dim search As New ManagementObjectSearcher(selectQuery)
        For Each info As ManagementObject In search.Get()
            processorId = info("SerialNumber").ToString()
        Next
        Return processorId
    End Function

    ''' <summary>
    ''' Late-bound WMI query that joins every baseboard serial with ", ". For serials A and B the
    ''' loop builds ", A, B" and Substring(2) leaves "A, B".
    ''' </summary>
    Private Function GetMotherBoardID() As String
        Dim strComputer = "."
        Dim objWMIService = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" + strComputer + "\root\cimv2")
        Dim MBs = objWMIService.ExecQuery("Select * from Win32_BaseBoard")

        Dim MbID As String = ""

        For Each MB In MBs
            MbID = MbID & ", " & MB.SerialNumber
        Next

        If MbID.Length > 0 Then
            MbID = MbID.Substring(2)
        End If
        GetMotherBoardID = MbID
    End Function

    ''' <summary>
    ''' Binds to one logical disk by a path such as win32_logicaldisk.deviceid="D:" for "D". Get()
    ''' loads its properties and throws when no such drive exists.
    ''' </summary>
    Friend Function GetVolumeSerial(Optional ByVal strDriveLetter As String = "C") As String

        Dim disk As ManagementObject = New ManagementObject(String.Format("win32_logicaldisk.deviceid=""{0}:""", strDriveLetter))
        disk.Get()
        Return disk("VolumeSerialNumber").ToString()

    End Function

    ''' <summary>
    ''' Joins every processor's ProcessorId with ", ", stripping the leading separator the same way
    ''' GetMotherBoardID does.
    ''' </summary>
    Private Function CpuId() As String
        Dim strComputer = "."
        Dim objWMIService = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" + strComputer + "\root\cimv2")
        Dim processors = objWMIService.ExecQuery("Select * from Win32_Processor")

        'if there are more than one processor
        Dim cpuid1 As String = ""
        For Each processor In processors
            cpuid1 = cpuid1 & ", " & processor.ProcessorId
        Next
        If cpuid1.Length > 0 Then
            cpuid1 = cpuid1.Substring(2)
        End If
        CpuId = cpuid1
    End Function

    ''' <summary>
    ''' Overwrites rather than inserts the 1-based line LineNumber. On a four-line file, LineNumber
    ''' 2 replaces the second line and the count stays four.
    ''' </summary>
    Public Sub WriteLine(ByVal FileName As String, ByVal LineNumber As Long, ByVal LineToInsert As String)
        Dim sFileContents As String()
        Dim sFileContentsAsString As String
        Dim bLineAdded As Boolean
        Dim iOffset As Integer

        ' Errors are skipped, so after a failed step the final write is still attempted.
        On Error Resume Next

        ' For a missing file, LineNumber 3 gives a three-element array and a file with two blank
        ' lines followed by the text.
        If Not File.Exists(FileName) Then

            'Create a string array with the appropriate number of elements 
            'to cause the code to insert the new line at the requested location.
            ReDim sFileContents(LineNumber - 1)
            iOffset = 0
        Else
            'Load up the file into a simple string and then split it based on the vbNewLine 
            'value which is a vbCrLf.
            sFileContentsAsString = My.Computer.FileSystem.ReadAllText(FileName)
            ' CrLf is folded to CR before splitting, and trailing CRs are trimmed so a final line
            ' break does not add an empty element. A lone LF stays inside its line.
            sFileContents = sFileContentsAsString.Replace(vbCrLf, vbCr).TrimEnd(vbCr).Split(vbCr)

            'if, for example, you wanted to insert into line 20 and there are only 4 lines
            'then simply store the +16 blank elements in the array with the last 4 being
            'the last 4 lines of the file...
            If LineNumber > sFileContents.Length Then
                ReDim Preserve sFileContents(LineNumber - 1)
            End If

            ''We need the offset when adding a line because arrays are ZERO based.
            iOffset = 1
        End If
        ' When the file was shorter, the padded elements are Nothing and are written as blank
        ' lines.
        sFileContents(LineNumber - 1) = LineToInsert

        ' Lines are rejoined with CrLf and written without a trailing line break, replacing the
        ' whole file.
        My.Computer.FileSystem.WriteAllText(FileName, String.Join(vbCrLf, sFileContents), False)
    End Sub

    ''' <summary>
    ''' Same result as GetProcessorId: the ProcessorId of the last Win32_Processor instance, or an
    ''' empty string.
    ''' </summary>
    Friend Function GetCPU() As String
        Dim cpuInfo As String = String.Empty
        Dim q As New SelectQuery("Win32_Processor")
        Dim s As New ManagementObjectSearcher(q)
        For Each oReturn As ManagementObject In s.Get()
            cpuInfo = oReturn("ProcessorId").ToString
        Next
        Return cpuInfo
    End Function

    ''' <summary>
    ''' Returns the SerialNumber of the last Win32_BaseBoard instance, or an empty string.
    ''' </summary>
    Friend Function GetMB() As String
        Dim MBInfo As String = String.Empty
        Dim q As New SelectQuery("Win32_BaseBoard")
        Dim s As New ManagementObjectSearcher(q)
        For Each oReturn As ManagementObject In s.Get()
            MBInfo = oReturn("SerialNumber").ToString
        Next
        Return MBInfo
    End Function

    ''' <summary>
    ''' Joins every physical disk serial, each preceded by vbNewLine, then drops the first two
    ''' characters (the CrLf), so serials X and Y give X and Y on separate lines.
    ''' </summary>
    Private Function GetDriveSerialNumbers() As String
        Dim strComputer As String = "."
        Dim objWMIService As Object = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & strComputer & "\root\cimv2")
        Dim colItems As Object = objWMIService.ExecQuery("SELECT * FROM Win32_DiskDrive")
        Dim serials As String = ""

        For Each objItem As Object In colItems
            serials = serials & vbNewLine & objItem.SerialNumber
        Next

        ' The check needs more than two characters, so a single empty serial leaves just the line
        ' break in place.
        If (serials.Length > 2) Then
            serials = serials.Substring(2)
        End If
        Return serials
    End Function

    ''' <summary>
    ''' Same lookup as GetVolumeSerial: the volume serial of the given drive letter.
    ''' </summary>
    Friend Function GetDiskSerialNumber(Optional ByVal drive As String = "C") As String
        Dim drvClass As New ManagementObject(String.Format("win32_logicaldisk.deviceid=""{0}:""", drive))
        drvClass.Get()
        Return drvClass("VolumeSerialNumber").ToString
    End Function

    ''' <summary>
    ''' Appends the IPAddress property of every network adapter configuration after a line break,
    ''' then removes the leading break as GetDriveSerialNumbers does.
    ''' </summary>
    Private Function GetIPs() As String
        Dim strComputer As String = "."
        Dim objWMIService As Object = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & strComputer & "\root\cimv2")
        Dim colItems As Object = objWMIService.ExecQuery("SELECT * FROM Win32_NetworkAdapterConfiguration")
        Dim ip As String = ""

        For Each objItem As Object In colItems
            ip = ip & vbNewLine & objItem.IPAddress
        Next
        If (ip.Length > 2) Then
            ip = ip.Substring(2)
        End If

        Return ip
    End Function
End Class
