Imports Microsoft.Office.Interop.Excel
Imports Excel = Microsoft.Office.Interop.Excel
<Global.Microsoft.VisualStudio.Tools.Applications.Runtime.StartupObject(0), _
 Global.System.Security.Permissions.PermissionSet(Global.System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")> _
Public NotInheritable Class ThisAddIn
    Inherits Global.Microsoft.Office.Tools.AddInBase

    ''' <summary>
    ''' Name of the sheet most recently left. SheetActivate uses it to choose the name for a newly
    ''' inserted sheet.
    ''' </summary>
    Dim MyPrevSheet As String

    Private gates_before_paste As Integer
    Private gates_after_paste As Integer

    Private new_Sheet_flag As Boolean

    ' Settings are prepared only once per session.
    Private Shared _settingsReady As Boolean = False
    ''' <summary>
    ''' The flag is set before any work, so a migration or sync that throws is not retried this
    ''' session. Each step catches its own errors, so a failed migration still lets the sync run.
    ''' </summary>
    Friend Shared Sub EnsureSettings()
        If _settingsReady Then Exit Sub
        _settingsReady = True
        Try
            SettingsMigration.Run()
        Catch
        End Try
        Try
            SettingsGuard.Sync()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' With reading layout on, drops the highlight conditions from readinglayout_prev and re-runs
    ''' the button handler. That handler is called with Nothing for sender and args, so it must
    ''' accept both.
    ''' </summary>
    Private Sub Application_SheetSelectionChange(ByVal Sh As Object, ByVal Target As Microsoft.Office.Interop.Excel.Range) Handles Application.SheetSelectionChange
        ' Any error, including an unset readinglayout_prev, is skipped silently and the handler
        ' still returns normally.
        On Error Resume Next
        Dim oWSdest As Worksheet

        oWSdest = Globals.ThisAddIn.Application.ActiveSheet ' setto qui

        If Globals.Ribbons.Ribbon1.btnreadinglayout.Checked Then
            Dim myfc As Excel.FormatCondition
            Dim fci As Integer

            For fci = mprocedures.readinglayout_prev.FormatConditions.Count To 1 Step -1
                myfc = mprocedures.readinglayout_prev.FormatConditions(fci)
                ' Only expression conditions whose formula is exactly =ROW()>0 or =1 count as
                ' highlighting, and other conditional formats stay. The same texts are tested in
                ' WorkbookBeforeClose, so a change must be made in both.
                If myfc.Type = Excel.XlFormatConditionType.xlExpression And _
                (myfc.Formula1 = "=ROW()>0" Or myfc.Formula1 = "=1") Then
                    myfc.Delete()
                End If
            Next
            Globals.Ribbons.Ribbon1.btnreadinglayout_Click(Nothing, Nothing)
        End If
    End Sub


    ''' <summary>
    ''' Converts a 1-based column number to letters in bijective base 26. For 28, the first pass
    ''' gives (27 Mod 26)=1, "B", div=(28-1)\26=1, and the next gives "A", so the result is "AB".
    ''' Zero or negative input returns an empty string.
    ''' </summary>
    Private Function ColumnIndexToColumnLetter(ByVal colIndex As Integer) As String
        On Error Resume Next
        Dim div As Integer = colIndex
        Dim colLetter As String = String.Empty
        Dim mod0 As Integer = 0

        While div > 0
            mod0 = (div - 1) Mod 26
            colLetter = CStr(Chr(65 + mod0)) & colLetter
            ' Subtracting mod0 before dividing accounts for there being no zero digit. For 26,
            ' mod0 is 25 ("Z") and (26-25)\26=0 ends the loop, giving "Z" rather than "AZ".
            div = (div - mod0) \ 26
        End While
        ColumnIndexToColumnLetter = colLetter
    End Function
    ''' <summary>
    ''' With reading layout on, removes the highlight conditions from every cell of every sheet
    ''' before the workbook closes, then reselects the sheet that was active. It acts on
    ''' ActiveWorkbook.
    ''' </summary>
    Private Sub Application_WorkbookBeforeClose(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook, ByRef Cancel As Boolean) Handles Application.WorkbookBeforeClose
        Dim c, r As Long
        Dim myfc As Microsoft.Office.Interop.Excel.FormatCondition
        Dim str0 As String
        If Globals.Ribbons.Ribbon1.btnreadinglayout.Checked Then
            ' Remembered so the user's sheet can be selected again once the loop has switched
            ' through the others.
            str0 = CType(Globals.ThisAddIn.Application.ActiveSheet(), Worksheet).Name    'blocco foglio attivo

            ' Each sheet is selected in turn because the inner loop's bound is read from
            ' Selection.
            For r = 1 To Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets.Count
                Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets(Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets(r).Name).select() ' selezione foglio per creare formati condizionali e passi per tutte le colonne

                For c = Globals.ThisAddIn.Application.Selection.rows.count To 1 Step -1
                    ' Overwrites the shared readinglayout_prev, which SheetSelectionChange also
                    ' reads.
                    mprocedures.readinglayout_prev = Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets(Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets(r).Name).Cells ' intera selezione
                    For fci As Integer = mprocedures.readinglayout_prev.FormatConditions.Count To 1 Step -1
                        myfc = mprocedures.readinglayout_prev.FormatConditions(fci)
                        If myfc.Type = Excel.XlFormatConditionType.xlExpression And _
                        (myfc.Formula1 = "=ROW()>0" Or myfc.Formula1 = "=1") Then
                            myfc.Delete()
                        End If
                    Next
                Next
            Next
            Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets(str0).select()
        End If
    End Sub

    ''' <summary>
    ''' Backs up the workbook only when the BCK key exists and BKUPALLALWAYS is True. A failed
    ''' backup is reported in a message; any other failure is skipped. The open continues.
    ''' </summary>
    Private Sub Application_WorkbookOpen(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook) Handles Application.WorkbookOpen
        On Error Resume Next
        ' A workbook that was never saved has an empty Path and no file to copy.
        If Globals.ThisAddIn.Application.ActiveWorkbook.Path = "" Then  '////////// AGGIUNTO 11/01/2020
            Exit Sub
        End If
        Dim backupKey As Microsoft.Win32.RegistryKey
        Dim backupfolder, backupfile As String
        backupKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\BCK", True)
        If backupKey IsNot Nothing Then 'Check if the key already exists.
            ' A missing value reads as False, so no backup is made unless the value has been set.
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\BCK", "BKUPALLALWAYS", False) = True Then
                Err.Clear()
                ' The folder comes from a separate key. When it is missing or empty, the backup is
                ' written beside the workbook instead.
                backupfolder = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DSE", "BKD", Nothing)
                If backupfolder <> "" Then
                    ' The name is the base name, a space, then day, abbreviated month, four-digit
                    ' year, a space and HHmmss. Two opens within the same second give the same
                    ' name, and that copy fails.
                    backupfile = CreateObject("scripting.filesystemobject").getbasename(Globals.ThisAddIn.Application.ActiveWorkbook.Name) & " " & Format(Now, "ddMMMyyyy HHmmss")
                    ' The extension is taken from FullName, so the backup keeps the workbook's own
                    ' file type.
                    My.Computer.FileSystem.CopyFile(Globals.ThisAddIn.Application.ActiveWorkbook.FullName, backupfolder & "\" & backupfile & System.IO.Path.GetExtension(Globals.ThisAddIn.Application.ActiveWorkbook.FullName))
                Else
                    backupfile = CreateObject("scripting.filesystemobject").getbasename(Globals.ThisAddIn.Application.ActiveWorkbook.Name) & " " & Format(Now, "ddMMMyyyy HHmmss")
                    My.Computer.FileSystem.CopyFile(Globals.ThisAddIn.Application.ActiveWorkbook.FullName, Globals.ThisAddIn.Application.ActiveWorkbook.Path & "\" & backupfile & System.IO.Path.GetExtension(Globals.ThisAddIn.Application.ActiveWorkbook.FullName))
                End If
                If Err.Number <> 0 Then MsgBox("Backup could not be created: " & Err.Description, MsgBoxStyle.Critical, "Backup")
            End If
            backupKey.Close()
        End If
    End Sub

    Private Sub ThisAddIn_Startup(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Startup
        ' Default timeout for regular expressions that set none.
        Try
            ' Regex objects created later without an explicit timeout read this default and throw
            ' RegexMatchTimeoutException after 5 seconds. Only regexes built after this call are
            ' affected.
            AppDomain.CurrentDomain.SetData("REGEX_DEFAULT_MATCH_TIMEOUT", TimeSpan.FromSeconds(5))
        Catch
        End Try
        ' Settings are prepared before the ribbon is touched. EnsureSettings exits at once on any
        ' later call.
        EnsureSettings()
        ' Built-in Office image ids, assigned here at startup.
        Globals.Ribbons.Ribbon1.mnuinsert.OfficeImageId = "InsertCellMenu"
        Globals.Ribbons.Ribbon1.mnudelete.OfficeImageId = "CellsDelete"
    End Sub

    Private Sub ThisAddIn_Shutdown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shutdown
    End Sub

    Private Sub Application_WorkbookNewSheet(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook, ByVal Sh As Object) Handles Application.WorkbookNewSheet
        ' Consumed by the next SheetActivate, which Excel raises for the sheet just inserted.
        new_Sheet_flag = True
    End Sub

    Private Sub Application_SheetDeactivate(ByVal Sh As Object) Handles Application.SheetDeactivate
        ' Excel raises SheetDeactivate for the sheet being left before SheetActivate for the new
        ' one, so this holds the sheet the user was on.
        MyPrevSheet = Sh.Name
    End Sub

    ''' <summary>
    ''' Renames a newly inserted sheet to the entry that follows the previous sheet's name in a
    ''' custom list. With a list Mon, Tue, Wed, leaving Tue names the new sheet Wed.
    ''' </summary>
    Private Sub Application_SheetActivate(ByVal Sh As Object) Handles Application.SheetActivate
        Dim c As Integer
        Dim i As Integer
        If new_Sheet_flag = True Then
            On Error Resume Next
            ' Lists are searched from the last to the first, and the first match found ends the
            ' search.
            For c = Globals.ThisAddIn.Application.CustomListCount To 1 Step -1
                Dim array0 As Array = Globals.ThisAddIn.Application.GetCustomListContents(c)
                For i = LBound(array0) To UBound(array0)
                    If MyPrevSheet = array0(i) Then
                        ' When the match is the last entry in its list, i + 1 is out of range. The
                        ' error is skipped, and the sheet keeps Excel's default name.
                        Globals.ThisAddIn.Application.ActiveSheet.name = array0(i + 1)
                        new_Sheet_flag = False
                        Exit Sub
                    End If
                Next
            Next
        End If
        ' Cleared whether or not a match was found, so later activations of existing sheets never
        ' rename them.
        new_Sheet_flag = False
    End Sub

    Friend WithEvents CustomTaskPanes As Microsoft.Office.Tools.CustomTaskPaneCollection
    Friend WithEvents VstoSmartTags As Microsoft.Office.Tools.SmartTagCollection
    Friend WithEvents Application As Microsoft.Office.Interop.Excel.Application

    <Global.System.Diagnostics.DebuggerNonUserCode(), _
     Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Public Sub New(ByVal factory As Microsoft.Office.Tools.Excel.ApplicationFactory, ByVal serviceProvider As System.IServiceProvider)
        MyBase.New(factory, serviceProvider, "AddIn", "ThisAddIn")

        Globals.Factory = factory
    End Sub

    'NOTE: The following procedure is required by the Microsoft Office Add-in programming model
    'It can be modified using the Microsoft Office Add-in Designer.
    'Do not modify it using the code editor.
    <Global.System.Diagnostics.DebuggerNonUserCode(), _
     Global.System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "16.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Protected Overrides Sub Initialize()
        MyBase.Initialize()
        ' Assigning Application attaches the WithEvents handlers above. Until this runs, no Excel
        ' event reaches this class.
        Application = MyBase.GetHostItem(Of Microsoft.Office.Interop.Excel.Application)(GetType(Microsoft.Office.Interop.Excel.Application), "Application")
        Globals.ThisAddIn = Me
        Global.System.Windows.Forms.Application.EnableVisualStyles()

        InitializeCachedData()
        InitializeControls()
        InitializeComponents()
        InitializeData()
    End Sub

    'NOTE: The following procedure is required by the Microsoft Office Add-in programming model
    'It can be modified using the Microsoft Office Add-in Designer.
    'Do not modify it using the code editor.
    <Global.System.Diagnostics.DebuggerNonUserCode(), _
     Global.System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "16.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Protected Overrides Sub FinishInitialization()
        ' Raises Startup, which runs ThisAddIn_Startup.
        Me.OnStartup()
    End Sub

    'NOTE: The following procedure is required by the Microsoft Office Add-in programming model
    'It can be modified using the Microsoft Office Add-in Designer.
    'Do not modify it using the code editor.
    <Global.System.Diagnostics.DebuggerNonUserCode(), _
     Global.System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "16.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Protected Overrides Sub InitializeDataBindings()
        Me.BeginInitialization()
        Me.BindToData()
        Me.EndInitialization()
    End Sub

    'NOTE: The following procedure is required by the Microsoft Office Add-in programming model
    'It can be modified using the Microsoft Office Add-in Designer.
    'Do not modify it using the code editor.
    <Global.System.Diagnostics.DebuggerNonUserCode(), _
     Global.System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "16.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub InitializeCachedData()
        If (Not (Me.DataHost) Is Nothing) Then
            If Me.DataHost.IsCacheInitialized Then
                Me.DataHost.FillCachedData(Me)
            End If
        End If
    End Sub

    'NOTE: The following procedure is required by the Microsoft Office Add-in programming model
    'It can be modified using the Microsoft Office Add-in Designer.
    'Do not modify it using the code editor.
    <Global.System.Diagnostics.DebuggerNonUserCode(), _
     Global.System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "16.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub InitializeData()
    End Sub

    'NOTE: The following procedure is required by the Microsoft Office Add-in programming model
    'It can be modified using the Microsoft Office Add-in Designer.
    'Do not modify it using the code editor.
    <Global.System.Diagnostics.DebuggerNonUserCode(), _
     Global.System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "16.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub BindToData()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCode(), _
     Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Sub StartCaching(ByVal MemberName As String)
        Me.DataHost.StartCaching(Me, MemberName)
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCode(), _
     Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Sub StopCaching(ByVal MemberName As String)
        Me.DataHost.StopCaching(Me, MemberName)
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCode(), _
     Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Function IsCached(ByVal MemberName As String) As Boolean
        Return Me.DataHost.IsCached(Me, MemberName)
    End Function

    'NOTE: The following procedure is required by the Microsoft Office Add-in programming model
    'It can be modified using the Microsoft Office Add-in Designer.
    'Do not modify it using the code editor.
    <Global.System.Diagnostics.DebuggerNonUserCode(), _
     Global.System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "16.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub BeginInitialization()
        Me.BeginInit()
        Me.CustomTaskPanes.BeginInit()
        Me.VstoSmartTags.BeginInit()
    End Sub

    'NOTE: The following procedure is required by the Microsoft Office Add-in programming model
    'It can be modified using the Microsoft Office Add-in Designer.
    'Do not modify it using the code editor.
    <Global.System.Diagnostics.DebuggerNonUserCode(), _
     Global.System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "16.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub EndInitialization()
        ' Ends initialization in the reverse order of BeginInitialization.
        Me.VstoSmartTags.EndInit()
        Me.CustomTaskPanes.EndInit()
        Me.EndInit()
    End Sub

    'NOTE: The following procedure is required by the Microsoft Office Add-in programming model
    'It can be modified using the Microsoft Office Add-in Designer.
    'Do not modify it using the code editor.
    <Global.System.Diagnostics.DebuggerNonUserCode(), _
     Global.System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "16.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub InitializeControls()
        Me.CustomTaskPanes = Globals.Factory.CreateCustomTaskPaneCollection(Nothing, Nothing, "CustomTaskPanes", "CustomTaskPanes", Me)
        Me.VstoSmartTags = Globals.Factory.CreateSmartTagCollection(Nothing, Nothing, "VstoSmartTags", "VstoSmartTags", Me)
    End Sub

    'NOTE: The following procedure is required by the Microsoft Office Add-in programming model
    'It can be modified using the Microsoft Office Add-in Designer.
    'Do not modify it using the code editor.
    <Global.System.Diagnostics.DebuggerNonUserCode(), _
     Global.System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "16.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub InitializeComponents()

    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCode(), _
     Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Function NeedsFill(ByVal MemberName As String) As Boolean
        NeedsFill = Me.DataHost.NeedsFill(Me, MemberName)
    End Function

    'NOTE: The following procedure is required by the Microsoft Office Add-in programming model
    'It can be modified using the Microsoft Office Add-in Designer.
    'Do not modify it using the code editor.
    <Global.System.Diagnostics.DebuggerNonUserCode(), _
     Global.System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "16.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Protected Overrides Sub OnShutdown()
        ' The collections are disposed before the base shutdown completes.
        Me.VstoSmartTags.Dispose()
        Me.CustomTaskPanes.Dispose()
        MyBase.OnShutdown()
    End Sub


End Class
