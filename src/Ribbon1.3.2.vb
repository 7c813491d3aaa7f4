' Manages licensing state and the add-in's ribbon inside Excel. insert_new_HWID builds a machine
' fingerprint from WMI data and stamps trial values in the current user's registry once. It then
' posts the fingerprint and version details to a remote endpoint. The first field of the reply is
' stored both in the registry and in a file beside the add-in assembly. disable_all_ribbon and
' enable_all_ribbon switch one shared set of ribbon controls off or on together. Each click
' handler checks reading_layout first; pane handlers then replace any existing pane, size it from
' a saved registry width or a label-based fallback, dock it at CTP_dock_position and show it.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports System.Management
Imports System.Net

Partial Public Class Ribbon1
    Inherits RibbonBase

    Sub insert_new_HWID()
        ' A failing statement, such as a WMI property read or a network call, is skipped and the
        ' next line runs, so errors do not leave the method. HWID is cleared first so every run
        ' builds the fingerprint from scratch.
        On Error Resume Next
        HWID = ""
        Dim i As String = ""

        ' The body runs only while create_new_user is False. It is set True at the end, and only
        ' after a non-empty reply, so an empty reply leaves it False and a later call repeats the
        ' whole registration.
        If create_new_user = False Then
            Dim searcher As Object = New ManagementObjectSearcher("SELECT * FROM Win32_ComputerSystem")
            ' Appends manufacturer, model and identifyingnumber of each returned computer-system
            ' instance to i, in that order. Changing the order or the fields changes the
            ' fingerprint produced for the same machine.
            For Each Obj_WMI__Item As Object In searcher.Get()
                i = i & Obj_WMI__Item("manufacturer").ToString
                i = i & Obj_WMI__Item("model").ToString
                i = i & Obj_WMI__Item("identifyingnumber").ToString
            Next Obj_WMI__Item

            ' BIOS serial numbers are appended to i after the computer-system fields.
            Dim query As SelectQuery = New SelectQuery("Win32_bios")
            Dim search As ManagementObjectSearcher = New ManagementObjectSearcher(query)
            Dim info As ManagementObject = New ManagementObject()
            For Each info In search.Get()
                i = i & info("serialnumber").ToString
            Next
            ' Fingerprint order is motherboard ID, CPU ID, the WMI text gathered in i, then the
            ' logical processor count. For example, on a machine with 8 logical processors the
            ' string ends in "8".
            HWID = GetMotherBoardID() & CpuId() & i & Environment.ProcessorCount.ToString
            ' Spaces, carriage returns, line feeds and backslashes are removed. For example, "AB
            ' 12" followed by a line break becomes "AB12".
            HWID = HWID.Replace(" ", "").Replace(vbCr, "").Replace(vbLf, "").Replace("\", "")

            Dim val As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCediting", Nothing)
            ' UCediting acts as a first-run stamp. UCediting and UCpro are written only when
            ' UCediting is missing or non-numeric, so later calls leave an existing stamp
            ' unchanged.
            If Not IsNumeric(val) Then
                My.Computer.Registry.CurrentUser.CreateSubKey("Software\VB and VBA Program Settings\DFE\Panes")
                ' CInt rounds today's OLE Automation date to a whole day serial, and adding 45
                ' gives the day 45 days ahead, matching End_Period posted below. For example, a
                ' serial of 45000.6 rounds to 45001 and stores "45046".
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCediting", CStr(CInt(Now.ToOADate) + 45))
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCpro", "380")
            End If

            ' Selects TLS 1.2 before the HTTPS request. This setting applies to later connections
            ' across the whole application domain, not just this request.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            ' The form body carries the add-in version, the Excel version, the OS version, a
            ' period from today to 45 days ahead in yyyy-MM-dd, the fixed status Active, and the
            ' fingerprint as MB_serial. Values are concatenated exactly as they are.
            Dim postData As String = "&DFE_Version=" & version & "&Excel_Version=" & GetExcelVersion() & "&Windows_Version=" & Environment.OSVersion.ToString & "&Start_Period=" & Format(Now, "yyyy-MM-dd") & "&End_Period=" & Format(DateAdd(DateInterval.Day, 45, Now), "yyyy-MM-dd") & "&Lock_Status=" & "Active" & "&MB_serial=" & HWID

            Dim request As WebRequest = WebRequest.Create("https://licensing.example/phptest2.php")
            request.Method = "POST"
            ' ContentLength comes from the UTF-8 byte count rather than the string length, so any
            ' non-ASCII characters in the body are counted correctly.
            Dim byteArray As Byte() = System.Text.Encoding.UTF8.GetBytes(postData)
            request.ContentType = "application/x-www-form-urlencoded"
            request.ContentLength = byteArray.Length
            Dim SendDataStream As Stream = request.GetRequestStream()
            SendDataStream.Write(byteArray, 0, byteArray.Length)
            SendDataStream.Close()
            ' GetResponse blocks until the server answers. The reply body is read whole, and the
            ' reader, stream and response are closed before the text is parsed.
            Dim WebReply As WebResponse = request.GetResponse()
            SendDataStream = WebReply.GetResponseStream()
            Dim reader As StreamReader = New StreamReader(SendDataStream)
            Dim responseFromWeb As String = reader.ReadToEnd()
            reader.Close()
            SendDataStream.Close()
            WebReply.Close()

            ' Only the first field returned by split_string is used. When it is empty, nothing is
            ' stored and create_new_user stays False.
            If split_string(responseFromWeb)(0) = "" Then
                Exit Sub
            End If

            ' what_path is the folder holding the add-in assembly. It is obtained by turning
            ' CodeBase into a local file path and taking its directory.
            Dim thisAssembly As Assembly = Assembly.GetExecutingAssembly()
            Dim location As String = thisAssembly.Location
            Dim codebase As New Uri(thisAssembly.CodeBase)
            Dim what_path As String = System.IO.Path.GetDirectoryName(codebase.LocalPath.ToString())

            ' The first reply field is kept in two places: the DFE registry value, and
            ' readValue_d21, which the file step below reads.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "DFE", split_string(responseFromWeb)(0))

            readValue_d21 = split_string(responseFromWeb)(0)

            If what_path <> "" Then
                ' The file sits next to the assembly. It is created empty when absent so the write
                ' has a target, and Dispose releases the handle that Create opens.
                Dim path As String = what_path & "\" & "Microsoft.Office.Tools.Common.v4.2.Utilities.dll"
                If Not System.IO.File.Exists(path) Then
                    System.IO.File.Create(path).Dispose()
                End If

                If System.IO.File.Exists(path) = True Then
                    Dim objReader As String() = System.IO.File.ReadAllLines(path)

                    ' A String compared with Nothing in VB tests for the empty string, so no write
                    ' happens when the reply field is "".
                    If readValue_d21 <> Nothing Then
                        ' Passes the file path, the number 2 and the reply field to WriteLine.
                        WriteLine(path, 2, readValue_d21)
                    End If

                End If
            End If
            ' Marks registration as done, so further calls skip the whole body while this stays
            ' True.
            create_new_user = True
        End If
    End Sub
    '==============================================================================================  
    Sub disable_all_ribbon()
        ' Switches off the feature buttons and menus listed here. enable_all_ribbon turns on the
        ' same controls, so a control added to one list belongs in the other.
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
    '==============================================================================================  
    Sub enable_all_ribbon()
        ' Mirrors disable_all_ribbon control for control. Each assignment is independent, so the
        ' order of the lines has no effect.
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
    '==============================================================================================  
    Private Sub btnrowtocolumn_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        ' Gate used by each click handler in this class. When reading_layout is False, the modal
        ' frmregister is shown and the feature does not open.
        If reading_layout = False Then
            Dim frmregister As New frmregister
            frmregister.ShowDialog()
            Exit Sub
        End If

        ' Saved width for this pane. When the registry value is absent, Nothing converts to 0 for
        ' an Integer, which sends the width to the fallback below.
        Dim readValue As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCrowtocol", Nothing)

        With Globals.ThisAddIn.Application
            .Cursor = Excel.XlMousePointer.xlWait
            ' Removing the previous pane first keeps a single row-to-column pane in the
            ' collection. Without this step, each click would add another pane.
            If CTP_row_to_col IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_row_to_col)
            CTP_row_to_col = Globals.ThisAddIn.CustomTaskPanes.Add(New UCrowtocol, " ")
            ' The pane stays hidden while its width and dock position are set, then appears once
            ' at its final size and place.
            CTP_row_to_col.Visible = False
            ' The fallback width is Label3's width plus one twenty-third of it, so 230 becomes
            ' 240. IIf evaluates both branches, so the fallback expression runs even when a saved
            ' width is used.
            CTP_row_to_col.Width = IIf(readValue > 0, readValue, UCrowtocol.f.Label3.Width + (UCrowtocol.f.Label3.Width / 23))
            CTP_row_to_col.DockPosition = CTP_dock_position
            CTP_row_to_col.Visible = True

            ' The wait cursor set above is restored here once the pane is shown.
            .Cursor = Excel.XlMousePointer.xlDefault
        End With

    End Sub
    '==============================================================================================  
    Private Sub btnworkarea_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim frmregister As New frmregister
            frmregister.ShowDialog()
            Exit Sub
        End If

        With Globals.ThisAddIn.Application
            ' Hides the ribbon through an Excel 4 macro command, then hides the formula bar and
            ' the active window's sheet tabs. The status bar is flipped from its current state
            ' rather than set, so it alternates between clicks.
            .ExecuteExcel4Macro("SHOW.TOOLBAR(""Ribbon"",False)")
            .DisplayFormulaBar = False
            .DisplayStatusBar = Not .DisplayStatusBar
            .ActiveWindow.DisplayWorkbookTabs = False

            ' frmworkarea opens modeless, so Excel stays usable while it is open.
            Dim WorkAreaForm As New frmworkarea
            WorkAreaForm.Show()
        End With

    End Sub
    '==============================================================================================  
    Private Sub btnexportsheets_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim frmregister As New frmregister
            frmregister.ShowDialog()
            Exit Sub
        End If

        ' Follows the same pane pattern as the row-to-column handler, using the UCexportsheets
        ' width key and the CTP_exportsheets pane.
        Dim readValue As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCexportsheets", Nothing)

        With Globals.ThisAddIn.Application
            .Cursor = Excel.XlMousePointer.xlWait
            If CTP_exportsheets IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_exportsheets)
            CTP_exportsheets = Globals.ThisAddIn.CustomTaskPanes.Add(New UCexportsheets, " ")
            CTP_exportsheets.Visible = False
            CTP_exportsheets.Width = IIf(readValue > 0, readValue, UCexportsheets.f.Label3.Width + (UCexportsheets.f.Label3.Width / 23))
            CTP_exportsheets.DockPosition = CTP_dock_position
            CTP_exportsheets.Visible = True

            .Cursor = Excel.XlMousePointer.xlDefault
        End With

    End Sub
    '==============================================================================================  
    Private Sub btnbackup_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim frmregister As New frmregister
            frmregister.ShowDialog()
            Exit Sub
        End If

        ' Follows the same pane pattern, using the UCbackup width key; removing CTP_backup first
        ' keeps only one backup pane.
        Dim readValue As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCbackup", Nothing)

        With Globals.ThisAddIn.Application
            .Cursor = Excel.XlMousePointer.xlWait
            If CTP_backup IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_backup)
            CTP_backup = Globals.ThisAddIn.CustomTaskPanes.Add(New UCbackup, " ")
            CTP_backup.Visible = False
            CTP_backup.Width = IIf(readValue > 0, readValue, UCbackup.f.Label3.Width + (UCbackup.f.Label3.Width / 23))
            CTP_backup.DockPosition = CTP_dock_position
            CTP_backup.Visible = True

            .Cursor = Excel.XlMousePointer.xlDefault
        End With

    End Sub
    '==============================================================================================  
    Private Sub btndeleteblanksheets_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim frmregister As New frmregister
            frmregister.ShowDialog()
            Exit Sub
        End If

        ' The language code in the DCMT key picks the prompt text. "en", an empty value, or
        ' anything longer than three characters shows English; "ar", "de", "it" and "es" each show
        ' their own wording.
        readValue2 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", Nothing)

        If readValue2 = "en" Or readValue2 = "" Or Len(readValue2) > 3 Then
            l = MsgBox("Are you sure you want to delete all blank worksheets?", vbYesNo, "Delete Blank Worksheets")
        End If

        If readValue2 = "ar" Then
            l = MsgBox("هل تريد بالتأكيد حذف جميع أوراق العمل الفارغة?", vbYesNo, "حذف أوراق العمل الفارغة")
        End If

        If readValue2 = "de" Then
            l = MsgBox("Sind Sie sicher, dass Sie alle leeren Arbeitsblätter löschen möchten?", vbYesNo, "Löschen Sie leere Arbeitsblätter")
        End If

        If readValue2 = "it" Then
            l = MsgBox("Sei sicuro di voler eliminare tutti i fogli di lavoro vuoti?", vbYesNo, "Elimina i fogli di lavoro vuoti")
        End If

        If readValue2 = "es" Then
            l = MsgBox("Está seguro de que desea eliminar todas las hojas de cálculo en blanco?", vbYesNo, "Eliminar hojas de trabajo en blanco")
        End If

        ' Deletion happens only on a Yes answer. DisplayAlerts is turned off so Excel does not ask
        ' for confirmation on each sheet, and it is turned back on after the loop.
        If l = vbYes Then
            On Error Resume Next
            Globals.ThisAddIn.Application.DisplayAlerts = False
            For Each ws As Excel.Worksheet In Globals.ThisAddIn.Application.Worksheets
                ' CountA over the used range counts non-empty cells, so a worksheet is removed
                ' only when that count is 0. This includes a sheet that holds only formatting. The
                ' loop covers the worksheets reached through Application.Worksheets.
                If Globals.ThisAddIn.Application.WorksheetFunction.CountA(ws.UsedRange) = 0 Then
                    ws.Delete()
                End If
            Next

            Globals.ThisAddIn.Application.DisplayAlerts = True
        End If
    End Sub
    '==============================================================================================  
    Private Sub btnsortsheets_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim frmregister As New frmregister
            frmregister.ShowDialog()
            Exit Sub
        End If

        ' Follows the same pane pattern, using the UCsortsheets width key; an earlier
        ' CTP_sortsheets pane is removed before the new one is added.
        Dim readValue As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCsortsheets", Nothing)

        With Globals.ThisAddIn.Application
            .Cursor = Excel.XlMousePointer.xlWait
            If CTP_sortsheets IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_sortsheets)
            CTP_sortsheets = Globals.ThisAddIn.CustomTaskPanes.Add(New UCsortsheets, " ")
            CTP_sortsheets.Visible = False
            CTP_sortsheets.Width = IIf(readValue > 0, readValue, UCsortsheets.f.Label3.Width + (UCsortsheets.f.Label3.Width / 23))
            CTP_sortsheets.DockPosition = CTP_dock_position
            CTP_sortsheets.Visible = True

            .Cursor = Excel.XlMousePointer.xlDefault
        End With


    End Sub
    '==============================================================================================  
    Private Sub btnnavigation_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim frmregister As New frmregister
            frmregister.ShowDialog()
            Exit Sub
        End If

        ' Follows the same pane pattern, using the UCnavigation width key and the CTP_navigation
        ' pane.
        Dim readValue As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCnavigation", Nothing)

        With Globals.ThisAddIn.Application
            .Cursor = Excel.XlMousePointer.xlWait
            If CTP_navigation IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_navigation)
            CTP_navigation = Globals.ThisAddIn.CustomTaskPanes.Add(New UCnavigation, " ")
            CTP_navigation.Visible = False
            CTP_navigation.Width = IIf(readValue > 0, readValue, UCnavigation.f.Label3.Width + (UCnavigation.f.Label3.Width / 23))
            CTP_navigation.DockPosition = CTP_dock_position
            CTP_navigation.Visible = True

            .Cursor = Excel.XlMousePointer.xlDefault
        End With
    End Sub
    '==============================================================================================  
    Private Sub btnsettings_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim frmregister As New frmregister
            frmregister.ShowDialog()
            Exit Sub
        End If

        ' Opens frmbackup modally, so this handler returns only after that form closes.
        Dim frmbackup As New frmbackup
        frmbackup.ShowDialog()

    End Sub
    '==============================================================================================  
End Class
