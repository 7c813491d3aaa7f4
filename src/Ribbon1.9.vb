' Holds the ribbon's licensing setup and its button handlers. insert_new_HWID builds a machine
' fingerprint from WMI and processor data and seeds a 45-day period in the current user's
' registry. It then posts these details to a licensing server and stores the first field of the
' reply in the registry, in the shared mprocedures field and in a file beside the add-in assembly.
' Every click handler first checks reading_layout and shows frmregister instead of acting when it
' is False. Several handlers then rebuild a custom task pane whose width comes from a per-pane
' registry value.
Imports Microsoft.Office.Core
Imports Excel = Microsoft.Office.Interop.Excel   'I added reference Microsoft Excel 14.0 Object Library on COM is very important this code allows to use Excel's Constants.
Imports System.Management
Imports System.Net
Imports System.Text
Imports System.IO

Partial Public Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    ''' <summary>
    ''' Runs the first-time registration only while create_new_user is False, and sets it True only
    ''' after a non-empty reply has been stored. A reply whose first field is empty leaves the flag
    ''' False, so a later call repeats the whole exchange.
    ''' </summary>
    Public Sub insert_new_HWID() ' check HWID
        ' Any failing step, such as a missing WMI property, a registry error or a network error,
        ' is skipped and execution continues with the next statement, so the method never raises
        ' to its caller.
        On Error Resume Next
        ' HWID is cleared first, so it stays empty if building the fingerprint below fails.
        mprocedures.HWID = ""
        Dim radiod3 As String = ""

        If create_new_user = False Then
            Dim searcher As Object, query As SelectQuery
            Dim items As Management.ManagementObjectSearcher, item As Management.ManagementObject
            searcher = New ManagementObjectSearcher("SELECT * FROM Win32_ComputerSystem")

            ' Appends the manufacturer, model and identifying-number properties of each
            ' Win32_ComputerSystem instance, in that order, to radiod3.
            For Each Currentds3 In searcher.Get()
                radiod3 &= Currentds3("manufacturer").ToString()
                radiod3 &= Currentds3("model").ToString()
                radiod3 &= Currentds3("identifyingnumber").ToString()
            Next

            'BIOS serial number
            query = New SelectQuery("Win32_bios")
            items = New Management.ManagementObjectSearcher(query)
            item = New Management.ManagementObject

            ' Adds each BIOS serial number after the computer-system values, so the order of the
            ' parts in the fingerprint is fixed.
            For Each item In items.Get()
                radiod3 &= item("serialnumber").ToString
            Next

            ' The fingerprint is the motherboard ID, then the CPU ID, then the WMI values
            ' collected above, then the logical processor count as text.
            mprocedures.HWID = GetMotherBoardID() & CpuId() & radiod3 & Environment.ProcessorCount.ToString()
            ' Strips spaces, CR, LF and backslashes so the value can travel as a single form field
            ' and a single registry string, e.g. "Board 01\r\nX" becomes "Board01X".
            mprocedures.HWID = mprocedures.HWID.Replace(" ", "").Replace(vbCr, "").Replace(vbLf, "").Replace("\", "")

            ' GetValue returns Nothing when the key or value is absent, so a first run lands in
            ' the branch below.
            Dim mVal As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCediting", Nothing)
            ' Seeds the period only once, because a numeric value already present is left
            ' untouched. The stored number is today's OLE Automation day number rounded to an
            ' integer plus 45, e.g. 45000 becomes "45045".
            If Not IsNumeric(mVal) Then
                ' Creates the key explicitly before the two SetValue calls write into it.
                My.Computer.Registry.CurrentUser.CreateSubKey("Software\VB and VBA Program Settings\DFE\Panes")
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCediting", CStr(CInt(Now().ToOADate()) + 45))
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCpro", "380")
            End If

            ' Forces TLS 1.2 for this process's outgoing connections before the HTTPS request is
            ' made.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12 'The connection was closed unexpectedly.

            ' Builds the form body by hand. The start and end dates use yyyy-MM-dd and are 45 days
            ' apart, the same span as the registry value seeded above, and the cleaned fingerprint
            ' is sent as MB_serial.
            Dim postData As String = "&DFE_Version=" & version & "&Excel_Version=" & GetExcelVersion() & "&Windows_Version=" & Environment.OSVersion.ToString() &
                                 "&Start_Period=" & Format(Now, "yyyy-MM-dd") &
                                 "&End_Period=" & Format(DateAdd(DateInterval.Day, 45, Now), "yyyy-MM-dd") &
                                 "&Lock_Status=" & "Active" & "&MB_serial=" & mprocedures.HWID

            ' The endpoint string is passed through Licensing.ServerAddress.Resolve, and the
            ' request goes to whatever address that call returns.
            Dim request As WebRequest = WebRequest.Create(Licensing.ServerAddress.Resolve("https://licensing.example/phptest/phptest2.php"))
            request.Method = "POST"

            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(postData)
            request.ContentType = "application/x-www-form-urlencoded"
            ' ContentLength must be the UTF-8 byte count rather than the character count, so it is
            ' taken from the encoded array.
            request.ContentLength = byteArray.Length

            ' The body has to be written and the request stream closed before GetResponse is
            ' called.
            Dim dataStream As Stream = request.GetRequestStream()
            dataStream.Write(byteArray, 0, byteArray.Length) ' write data in bytes
            dataStream.Close()

            ' Blocks until the server replies. A failed request is skipped by the error handler,
            ' Respond stays empty, and the exit check below ends the method.
            Dim response As WebResponse = request.GetResponse()

            dataStream = response.GetResponseStream()      'get response datastream
            Dim reader As StreamReader = New StreamReader(dataStream)

            Dim Respond As String = reader.ReadToEnd()

            reader.Close()
            dataStream.Close()
            response.Close()

            ' Only the first element returned by split_string is used from here on, and an empty
            ' one means nothing is stored.
            If split_string(Respond)(0) = "" Then Exit Sub

            Dim myAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
            Dim path As String = myAssembly.Location
            Dim uri As Uri = New Uri(myAssembly.CodeBase)
            ' The directory is taken from CodeBase as a local path, so the file below is placed
            ' beside the loaded add-in assembly.
            Dim w3wpDirectory As String = System.IO.Path.GetDirectoryName(uri.LocalPath.ToString())
            ' The same first reply field is kept in three places: this registry value,
            ' mprocedures.readValue_d21 and the file written below.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "DFE", split_string(Respond)(0))
            mprocedures.readValue_d21 = split_string(Respond)(0)
            If w3wpDirectory <> "" Then
                Dim fila_path As String = w3wpDirectory & "\" & "Microsoft.Office.Tools.Common.v4.2.Utilities.dll"
                ' Creates an empty file when none exists, so the later write always has a target.
                If Not File.Exists(fila_path) Then
                    File.Create(fila_path).Close()
                End If
                If File.Exists(fila_path) Then
                    Dim allLines As String() = File.ReadAllLines(fila_path)
                    ' Hands the path, the number 2 and the stored value to WriteLine, but only
                    ' when a value was received.
                    If mprocedures.readValue_d21 <> Nothing Then
                        WriteLine(fila_path, 2, mprocedures.readValue_d21)
                    End If
                End If
            End If

            ' Marks registration as done so later calls skip the whole block.
            create_new_user = True
        End If
    End Sub

    ''' <summary>
    ''' Turns off the same buttons and menus that enable_all_ribbon turns on. A control added to one
    ''' list must also be added to the other, or it will be left out of the switch.
    ''' </summary>
    Sub disable_all_ribbon()
        btndeleterows.Enabled = False
        btnremovespaces.Enabled = False
        btnmerge.Enabled = False
        btnsplit.Enabled = False
        btnchangecase.Enabled = False
        btnfillbeforeafter.Enabled = False
        btnExtractText.Enabled = False

        btnsheetsname.Enabled = False
        btncalendarshow.Enabled = False
        btnrowtocolumn.Enabled = False
        btnworkarea.Enabled = False
        btnreadinglayout.Enabled = False
        btnnavigation.Enabled = False

        btninsertempty.Enabled = False
        btncolorduplicates.Enabled = False
        btndeleteblanksheets.Enabled = False
        btnsortsheets.Enabled = False

        btncommentsassistant.Enabled = False
        btnfilter.Enabled = False
        btnclear.Enabled = False

        Menu4.Enabled = False
        btnsettings.Enabled = False
        btnimportfilesnames.Enabled = False
        btnexportsheets.Enabled = False
        btnbackup.Enabled = False

        btncharsnumbers.Enabled = False
        btnwriteoutamounts.Enabled = False
        btnrandomgenerator.Enabled = False

        btncolumns.Enabled = False
        btncountsheets.Enabled = False
        btncountwords.Enabled = False
        btncountchars.Enabled = False
        btncountbycolor.Enabled = False

        btnformulahelper.Enabled = False
        btnfunctions.Enabled = False
        btndatacleaning.Enabled = False
        btnworksheetscompare.Enabled = False

        mnuselect.Enabled = False
        mnuinsert.Enabled = False
        mnudelete.Enabled = False
        mnutext.Enabled = False
    End Sub

    ''' <summary>
    ''' Mirror of disable_all_ribbon with every control set back to enabled.
    ''' </summary>
    Sub enable_all_ribbon()
        btndeleterows.Enabled = True
        btnremovespaces.Enabled = True
        btnmerge.Enabled = True
        btnsplit.Enabled = True
        btnchangecase.Enabled = True
        btnfillbeforeafter.Enabled = True
        btnExtractText.Enabled = True

        btnsheetsname.Enabled = True
        btncalendarshow.Enabled = True
        btnrowtocolumn.Enabled = True
        btnworkarea.Enabled = True
        btnreadinglayout.Enabled = True
        btnnavigation.Enabled = True

        btninsertempty.Enabled = True
        btncolorduplicates.Enabled = True
        btndeleteblanksheets.Enabled = True
        btnsortsheets.Enabled = True

        btncommentsassistant.Enabled = True
        btnfilter.Enabled = True
        btnclear.Enabled = True

        Menu4.Enabled = True
        btnsettings.Enabled = True
        btnimportfilesnames.Enabled = True
        btnexportsheets.Enabled = True
        btnbackup.Enabled = True

        btncharsnumbers.Enabled = True
        btnwriteoutamounts.Enabled = True
        btnrandomgenerator.Enabled = True

        btncolumns.Enabled = True
        btncountsheets.Enabled = True
        btncountwords.Enabled = True
        btncountchars.Enabled = True
        btncountbycolor.Enabled = True

        btnformulahelper.Enabled = True
        btnfunctions.Enabled = True
        btndatacleaning.Enabled = True
        btnworksheetscompare.Enabled = True

        mnuselect.Enabled = True
        mnuinsert.Enabled = True
        mnudelete.Enabled = True
        mnutext.Enabled = True
    End Sub

    ''' <summary>
    ''' Rebuilds the row-to-column pane each time. Any existing pane is removed first, so only one
    ''' instance exists.
    ''' </summary>
    Private Sub btnrowtocolumn_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        On Error Resume Next
        ' When reading_layout is False, the registration dialog is shown modally and the tool is
        ' not opened.
        If reading_layout = False Then
            Dim newproperties As New frmregister : newproperties.ShowDialog() : Exit Sub
        End If
        ' A missing registry value converts to 0, which selects the label-based default width
        ' below.
        Dim w As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCrowtocol", Nothing)

        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        If CTP_row_to_col IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_row_to_col)
        CTP_row_to_col = Globals.ThisAddIn.CustomTaskPanes.Add(New UCrowtocol(), " ")

        ' The pane is hidden while its width and dock position are set, then shown once it is
        ' sized.
        CTP_row_to_col.Visible = False
        ' The default width is Label3's width plus one twenty-third of it, e.g. 230 + 230/23 =
        ' 240.
        CTP_row_to_col.Width = IIf(w > 0, w, UCrowtocol.f.Label3.Width + UCrowtocol.f.Label3.Width / 23)
        CTP_row_to_col.DockPosition = CTP_dock_position
        CTP_row_to_col.Visible = True
        PaneChrome.Attach(CTP_row_to_col)
        ' Because errors resume at the next statement, the cursor is reset even if a pane step
        ' above fails.
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub

    ''' <summary>
    ''' Opens the work-area form once. A second click brings the open form forward instead of
    ''' creating another.
    ''' </summary>
    Private Sub btnworkarea_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim newproperties As New frmregister : newproperties.ShowDialog() : Exit Sub
        End If
        If frmworkarea.f IsNot Nothing Then
            frmworkarea.f.BringToFront() : Exit Sub
        End If
        ' Hides the ribbon through an Excel 4 macro call and also hides the formula bar.
        Globals.ThisAddIn.Application.ExecuteExcel4Macro("SHOW.TOOLBAR(""Ribbon"",False)")
        Globals.ThisAddIn.Application.DisplayFormulaBar = False
        ' Inverts the status bar's current state rather than forcing it off.
        Globals.ThisAddIn.Application.DisplayStatusBar = Not Globals.ThisAddIn.Application.DisplayStatusBar
        ' The tab setting needs a window, so it is skipped when no workbook window is active.
        If Globals.ThisAddIn.Application.ActiveWindow IsNot Nothing Then Globals.ThisAddIn.Application.ActiveWindow.DisplayWorkbookTabs = False
        Dim p2 As New frmworkarea : p2.Show()
    End Sub

    Private Sub btnexportsheets_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim newproperties As New frmregister : newproperties.ShowDialog() : Exit Sub
        End If
        ' Same pane-rebuild pattern as row-to-column, using the UCexportsheets registry width.
        Dim w As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCexportsheets", Nothing)

        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        If CTP_exportsheets IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_exportsheets)
        CTP_exportsheets = Globals.ThisAddIn.CustomTaskPanes.Add(New UCexportsheets(), " ")

        CTP_exportsheets.Visible = False
        CTP_exportsheets.Width = IIf(w > 0, w, UCexportsheets.f.Label3.Width + UCexportsheets.f.Label3.Width / 23)
        CTP_exportsheets.DockPosition = CTP_dock_position
        CTP_exportsheets.Visible = True
        PaneChrome.Attach(CTP_exportsheets)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub

    Private Sub btnbackup_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim newproperties As New frmregister : newproperties.ShowDialog() : Exit Sub
        End If
        ' Same pane-rebuild pattern, using the UCbackup registry width.
        Dim w As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCbackup", Nothing)

        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        If CTP_backup IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_backup)
        CTP_backup = Globals.ThisAddIn.CustomTaskPanes.Add(New UCbackup(), " ")

        CTP_backup.Visible = False
        CTP_backup.Width = IIf(w > 0, w, UCbackup.f.Label3.Width + UCbackup.f.Label3.Width / 23)
        CTP_backup.DockPosition = CTP_dock_position
        CTP_backup.Visible = True
        PaneChrome.Attach(CTP_backup)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault

    End Sub

    ''' <summary>
    ''' Deletes every worksheet in the active workbook whose used range has no non-empty cells,
    ''' after a Yes/No confirmation.
    ''' </summary>
    Private Sub btndeleteblanksheets_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim newproperties As New frmregister : newproperties.ShowDialog() : Exit Sub
        End If

        Dim ans As String = MsgBox(LocalizationService.T("Are you sure you want to delete all blank worksheets?"), vbYesNo, LocalizationService.T("Delete Blank Worksheets"))
        If ans = vbYes Then
            On Error Resume Next
            ' Turns alerts off so Excel does not ask to confirm each sheet deletion, and turns
            ' them back on after the loop.
            Globals.ThisAddIn.Application.DisplayAlerts = False
            Dim sheet As Excel.Worksheet
            For Each sheet In Globals.ThisAddIn.Application.Worksheets
                ' CountA over UsedRange returning 0 means the sheet holds no values or formulas.
                If Globals.ThisAddIn.Application.WorksheetFunction.CountA(sheet.UsedRange) = 0 Then
                    ' Excel rejects deleting a workbook's last remaining visible sheet. That error
                    ' is skipped and the loop continues.
                    sheet.Delete()
                End If
            Next
            Globals.ThisAddIn.Application.DisplayAlerts = True
        End If

    End Sub

    Private Sub btnsortsheets_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim newproperties As New frmregister : newproperties.ShowDialog() : Exit Sub
        End If
        ' Same pane-rebuild pattern, using the UCsortsheets registry width.
        Dim w As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCsortsheets", Nothing)

        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        If CTP_sortsheets IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_sortsheets)
        CTP_sortsheets = Globals.ThisAddIn.CustomTaskPanes.Add(New UCsortsheets(), " ")

        CTP_sortsheets.Visible = False
        CTP_sortsheets.Width = IIf(w > 0, w, UCsortsheets.f.Label3.Width + UCsortsheets.f.Label3.Width / 23)
        CTP_sortsheets.DockPosition = CTP_dock_position
        CTP_sortsheets.Visible = True
        PaneChrome.Attach(CTP_sortsheets)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub

    Private Sub btnnavigation_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim newproperties As New frmregister : newproperties.ShowDialog() : Exit Sub
        End If
        ' Same pane-rebuild pattern, using the UCnavigation registry width.
        Dim w As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCnavigation", Nothing)

        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        If CTP_navigation IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_navigation)
        CTP_navigation = Globals.ThisAddIn.CustomTaskPanes.Add(New UCnavigation(), " ")

        CTP_navigation.Visible = False
        CTP_navigation.Width = IIf(w > 0, w, UCnavigation.f.Label3.Width + UCnavigation.f.Label3.Width / 23)
        CTP_navigation.DockPosition = CTP_dock_position
        CTP_navigation.Visible = True
        PaneChrome.Attach(CTP_navigation)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub

    Private Sub btnsettings_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim newproperties As New frmregister : newproperties.ShowDialog() : Exit Sub
        End If

        ' The settings button opens frmbackup as a modal dialog.
        Dim p As New frmbackup : p.ShowDialog()
    End Sub

    ''' <summary>
    ''' Class-level message buffer. btncountsheets resets it before each use.
    ''' </summary>
    Dim msg As String

    ''' <summary>
    ''' Counts sheets in the active workbook by visibility. Hidden and very-hidden sheets both fall
    ''' into the hidden count, e.g. 3 visible, 1 hidden and 1 very hidden show 3, 2 and a total of
    ''' 5.
    ''' </summary>
    Private Sub btncountsheets_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim newproperties As New frmregister : newproperties.ShowDialog() : Exit Sub
        End If

        Dim v_sheets As Integer = 0
        Dim h_sheets As Integer = 0
        msg = ""
        Dim tmp_sheet As Excel.Worksheet
        For Each tmp_sheet In Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets
            If tmp_sheet.Visible = Excel.XlSheetVisibility.xlSheetVisible Then
                v_sheets = v_sheets + 1
            Else
                h_sheets = h_sheets + 1
            End If
        Next
        msg &= LocalizationService.T("Visible Sheets : ") & v_sheets & vbCrLf
        msg &= LocalizationService.T("Hidden Sheets : ") & h_sheets & vbCrLf & vbCrLf
        msg &= LocalizationService.T("Total Sheets : ") & h_sheets + v_sheets
        MsgBox(msg, MsgBoxStyle.Information, LocalizationService.T("Sheets Count"))
    End Sub

    ''' <summary>
    ''' Unlike the other handlers, this one has no On Error Resume Next, so an error raised while
    ''' counting reaches the caller.
    ''' </summary>
    Private Sub btncountwords_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        If reading_layout = False Then
            Dim newproperties As New frmregister : newproperties.ShowDialog() : Exit Sub
        End If
        ' Passes WordCount as a delegate to CountOverSelection, and the number it returns is shown
        ' in the message box.
        MsgBox(LocalizationService.T("Words : ") & CountOverSelection(AddressOf WordCount), MsgBoxStyle.Information, LocalizationService.T("Words Count"))
    End Sub

End Class
