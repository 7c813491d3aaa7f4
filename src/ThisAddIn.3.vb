Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Imports System.ComponentModel
Imports Microsoft.Office.Tools.Excel
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Core

''' <summary>
''' Add-in entry class: holds the Excel Application, the task pane and smart tag collections, and
''' handles Excel events for reading-layout highlighting, delete links and open-time backups.
''' </summary>
<Global.Microsoft.VisualStudio.Tools.Applications.Runtime.StartupObject(0)>
<Global.System.Security.Permissions.PermissionSet(Global.System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")>
Public NotInheritable Class ThisAddIn
    Inherits Global.Microsoft.Office.Tools.AddInBase

    ''' <summary>
    ''' Created in InitializeControls; the ribbon handlers add and remove their panes here.
    ''' </summary>
    Friend WithEvents CustomTaskPanes As Global.Microsoft.Office.Tools.CustomTaskPaneCollection
    Friend WithEvents VstoSmartTags As Global.Microsoft.Office.Tools.SmartTagCollection
    <Global.System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "11.0.0.0")>
    Friend WithEvents Application As Excel.Application

    ''' <summary>
    ''' Stores the factory in Globals.Factory, which InitializeControls needs later to create the
    ''' collections.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New(ByVal factory As Global.Microsoft.Office.Tools.Excel.ApplicationFactory, ByVal serviceProvider As Global.System.IServiceProvider)
        MyBase.New(factory, serviceProvider, "AddIn", "ThisAddIn")
        Globals.Factory = factory
    End Sub

    <EditorBrowsable(EditorBrowsableState.Never)>
    <Global.System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "11.0.0.0")>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Initialize()
        ' Order matters: Application and Globals.ThisAddIn are set before anything else, and
        ' InitializeControls must run before data binding calls BeginInit on the collections it
        ' creates.
        MyBase.Initialize()
        Me.Application = Me.GetHostItem(Of Excel.Application)(GetType(Excel.Application), "Application")
        Globals.ThisAddIn = Me
        Global.System.Windows.Forms.Application.EnableVisualStyles()
        Me.InitializeCachedData()
        Me.InitializeControls()
        Me.InitializeComponents()
        Me.InitializeData()
    End Sub

    <Global.System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "11.0.0.0")>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Protected Overrides Sub FinishInitialization()
        ' Raises the Startup event, which ThisAddIn_Startup handles.
        Me.OnStartup()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <Global.System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "11.0.0.0")>
    Protected Overrides Sub InitializeDataBindings()
        ' Begin and end calls bracket the binding step; EndInitialization undoes them in reverse
        ' order.
        Me.BeginInitialization()
        Me.BindToData()
        Me.EndInitialization()
    End Sub

    <EditorBrowsable(EditorBrowsableState.Never)>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    <Global.System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "11.0.0.0")>
    Private Sub InitializeCachedData()
        ' Without a data host there is nothing to fill; cached members are filled only once the
        ' host's cache is initialized.
        If Me.DataHost Is Nothing Then
            Return
        End If
        If Me.DataHost.IsCacheInitialized Then
            Me.DataHost.FillCachedData(Me)
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <Global.System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "11.0.0.0")>
    Private Sub InitializeData()
    End Sub

    <EditorBrowsable(EditorBrowsableState.Never)>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    <Global.System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "11.0.0.0")>
    Private Sub BindToData()
    End Sub

    ''' <summary>
    ''' StartCaching, StopCaching, IsCached and NeedsFill all pass this instance and the member name
    ''' to DataHost.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Sub StartCaching(ByVal MemberName As String)
        Me.DataHost.StartCaching(Me, MemberName)
    End Sub

    <EditorBrowsable(EditorBrowsableState.Advanced)>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Sub StopCaching(ByVal MemberName As String)
        Me.DataHost.StopCaching(Me, MemberName)
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    <EditorBrowsable(EditorBrowsableState.Advanced)>
    Private Function IsCached(ByVal MemberName As String) As Boolean
        Return Me.DataHost.IsCached(Me, MemberName)
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <Global.System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "11.0.0.0")>
    Private Sub BeginInitialization()
        Me.BeginInit()
        Me.CustomTaskPanes.BeginInit()
        Me.VstoSmartTags.BeginInit()
    End Sub

    <Global.System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "11.0.0.0")>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Private Sub EndInitialization()
        Me.VstoSmartTags.EndInit()
        Me.CustomTaskPanes.EndInit()
        Me.EndInit()
    End Sub

    <Global.System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "11.0.0.0")>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Sub InitializeControls()
        ' Both collections are built through the factory stored by the constructor.
        Me.CustomTaskPanes = Globals.Factory.CreateCustomTaskPaneCollection(Nothing, Nothing, "CustomTaskPanes", "CustomTaskPanes", Me)
        Me.VstoSmartTags = Globals.Factory.CreateSmartTagCollection(Nothing, Nothing, "VstoSmartTags", "VstoSmartTags", Me)
    End Sub

    <EditorBrowsable(EditorBrowsableState.Never)>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    <Global.System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "11.0.0.0")>
    Private Sub InitializeComponents()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    <EditorBrowsable(EditorBrowsableState.Advanced)>
    Private Function NeedsFill(ByVal MemberName As String) As Boolean
        Return Me.DataHost.NeedsFill(Me, MemberName)
    End Function

    <Global.System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "11.0.0.0")>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Protected Overrides Sub OnShutdown()
        ' The collections are disposed before the base shutdown runs.
        Me.VstoSmartTags.Dispose()
        Me.CustomTaskPanes.Dispose()
        MyBase.OnShutdown()
    End Sub

    ''' <summary>
    ''' Two jobs per selection change: with the reading-layout button checked it highlights the
    ''' picked cell's row and column, and for a cell whose text starts with "Delete " it offers to
    ''' delete the named file.
    ''' </summary>
    Private Sub Application_SheetSelectionChange(ByVal Sh As Object, ByVal Target As Excel.Range)
        On Error Resume Next

        Dim rangestr, answer As String, r As Excel.Range
        Dim wsheet As Excel.Worksheet = Globals.ThisAddIn.Application.ActiveSheet

        If Globals.Ribbons.Ribbon1.btnreadinglayout.Checked Then
            ' The address of a single-cell selection is kept in str_reading_layout; multi-cell
            ' selections leave the last one unchanged.
            r = wsheet.Range(Globals.ThisAddIn.Application.ActiveWindow.Selection.address)
            With r
                If .Count = 1 Then
                    str_reading_layout = .Address
                End If
            End With

            ' Selecting the row-and-column range below raises this event again with many cells;
            ' this exit stops that second pass, so it neither re-selects nor reaches the delete
            ' check.
            If Target.Cells.Count > 1 Then
                Exit Sub
            End If

            With Target
                If .Count = 1 Then
                    ' For $C$5, InStr(2, ...) finds the second $ at 3, Left gives $C, and rangestr
                    ' becomes $C$5,5:5,$C:$C, that is the cell, its row and its column.
                    rangestr = .Address & "," & .Row & ":" & .Row & "," & Left(.Address, InStr(2, .Address, "$") - 1) _
                    & ":" & Left(.Address, InStr(2, .Address, "$") - 1)
                End If
            End With
            wsheet.Range(rangestr).Select()

        End If

        ' Only the top-left cell of Target is tested; the text after the 7-character prefix is
        ' taken as a file path.
        If Left(wsheet.Cells(Target.Row, Target.Column).value, 7) = "Delete " Then
            answer = CStr(MsgBox("Are you sure you want to delete the file from your hard disk?", vbYesNo, "Delete"))
            If answer = vbYes Then
                ' E.g. "Delete report.xlsx" has length 18, so Right(..., 11) yields report.xlsx.
                If System.IO.File.Exists(Right(wsheet.Cells(Target.Row, Target.Column).value, _
                                               Len(wsheet.Cells(Target.Row, Target.Column).value) - 7)) = True Then
                    Kill(Right(wsheet.Cells(Target.Row, Target.Column).value, Len(wsheet.Cells(Target.Row, Target.Column).value) - 7))
                    ' The sheet row is removed only after the file is deleted; a missing file
                    ' leaves the row in place and shows an error.
                    Globals.ThisAddIn.Application.ActiveSheet.Rows(Target.Row).EntireRow.Delete()
                Else
                    MsgBox("File not exists", MsgBoxStyle.Critical, "Invalid File Path")
                End If

            End If
        End If

    End Sub
    ''' <summary>
    ''' Converts a 1-based column number to letters by repeated base-26 steps without a zero digit;
    ''' e.g. 28: (27 Mod 26) = 1 gives B, div becomes 1, then 0 gives A, result AB. Zero or negative
    ''' input returns an empty string.
    ''' </summary>
    Private Function ColumnIndexToColumnLetter(ByVal colIndex As Integer) As String
        On Error Resume Next
        Dim div As Integer = colIndex
        Dim colLetter As String = String.Empty
        Dim modnum As Integer = 0
        While div > 0
            modnum = (div - 1) Mod 26
            colLetter = Chr(65 + modnum) & colLetter
            div = (div - modnum) \ 26
        End While
        Return colLetter

    End Function

    Private Sub Application_WorkbookActivate(ByVal Wb As Excel.Workbook)
        On Error Resume Next
        Dim DF As String
        DF = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DSEE", "EM1", Nothing)
        ' Runs once per user: unless EM1 already holds 1, a fixed keystroke sequence is sent to
        ' Excel and EM1 is written as 1 so later activations skip it.
        If DF <> 1 Then
            Globals.ThisAddIn.Application.SendKeys("%CDK{RETURN}")
            My.Computer.Registry.CurrentUser.CreateSubKey("Software\VB and VBA Program Settings\DFE\DSEE")
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DSEE", "EM1", "1")
        End If

    End Sub
    ''' <summary>
    ''' Makes a time-stamped copy of the active workbook's file on open, but only if the workbook
    ''' has a saved path, the BCK key exists and its BKUPALLALWAYS value is True.
    ''' </summary>
    Private Sub Application_WorkbookOpen(ByVal Wb As Excel.Workbook)
        On Error Resume Next
        Dim BF, FN As String

        If Globals.ThisAddIn.Application.ActiveWorkbook.Path <> "" Then
            Dim rkBEFORE As Microsoft.Win32.RegistryKey
            rkBEFORE = Microsoft.Win32.Registry.CurrentUser.OpenSubKey _
             ("Software\VB and VBA Program Settings\DFE\BCK", True)
            ' Opening the key only checks that it exists; the handle is closed at once and the
            ' flag is read through GetValue.
            If rkBEFORE IsNot Nothing Then
                rkBEFORE.Close()
                If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\BCK", "BKUPALLALWAYS", False) = True Then
                Else
                    Exit Sub
                End If

            Else
                Exit Sub
            End If

            ' From here errors are no longer skipped: a failed copy jumps to BackupError and is
            ' reported.
            On Error GoTo BackupError
            BF = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DSE", "BKD", Nothing)
            ' A non-empty BKD value names the backup folder; otherwise the copy goes beside the
            ' original.
            If BF <> "" Then
                ' The copy name is the base name, a space and the time in ddMMMyyyy hhmmss form
                ' (hh is a 12-hour hour), plus the original extension, so Budget.xlsx becomes
                ' "Budget <stamp>.xlsx".
                FN = CreateObject("scripting.filesystemobject").getbasename(Globals.ThisAddIn.Application.ActiveWorkbook.Name) & " " & Format(Now, "ddMMMyyyy hhmmss")
                My.Computer.FileSystem.CopyFile(Globals.ThisAddIn.Application.ActiveWorkbook.FullName, _
                                                                        BF + "\" + FN + System.IO.Path.GetExtension(Globals.ThisAddIn.Application.ActiveWorkbook.FullName))
            Else
                FN = CreateObject("scripting.filesystemobject").getbasename(Globals.ThisAddIn.Application.ActiveWorkbook.Name) & " " & Format(Now, "ddMMMyyyy hhmmss")
                My.Computer.FileSystem.CopyFile(Globals.ThisAddIn.Application.ActiveWorkbook.FullName, _
                                                            Globals.ThisAddIn.Application.ActiveWorkbook.Path + "\" + FN + System.IO.Path.GetExtension _
                                                                (Globals.ThisAddIn.Application.ActiveWorkbook.FullName))
            End If
        End If
        ' Keeps successful runs out of the error handler.
        Exit Sub
BackupError:
        MsgBox("Backup could not be created: " & Err.Description, MsgBoxStyle.Critical, "Backup")
    End Sub
    Private Sub ThisAddIn_Startup(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Startup
        ' Gives the two ribbon menus built-in Office icons at startup.
        Globals.Ribbons.Ribbon1.mnuinsert.OfficeImageId = "InsertCellMenu"
        Globals.Ribbons.Ribbon1.mnudelete.OfficeImageId = "CellsDelete"
    End Sub
End Class
