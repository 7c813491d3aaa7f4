' The start's loader: does what Excel and the VSTO runtime do when they load the add-in, and no more.
Imports System.Reflection
Imports Microsoft.Office.Tools
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.VisualStudio.Tools.Applications.Runtime
Imports Excel = Microsoft.Office.Interop.Excel

Public Class AddInHost
    Private ReadOnly factory As Microsoft.Office.Tools.Excel.ApplicationFactory
    Public ReadOnly Property Application As Excel.Application
    Public ReadOnly Property AddIn As AddInBase
    Public ReadOnly Property Ribbons As New List(Of RibbonBase)

    ''' <summary>Opens the workbook (a CSV file, or a new blank one), then loads the add-in.</summary>
    Public Sub New(ByVal csvPath As String)
        Application = New Excel.Application
        If String.IsNullOrEmpty(csvPath) Then
            Application.Workbooks.Add()
        Else
            ' Opened by the user, so it joins Excel's recent files.
            Application.Workbooks.Open(IO.Path.GetFullPath(csvPath), AddToMru:=True)
        End If
        Dim asm = Assembly.Load("DoseforExcel")
        Dim addInType = asm.GetTypes().First(Function(t) t.GetCustomAttributes(GetType(StartupObjectAttribute), False).Any())
        factory = New Microsoft.Office.Tools.Excel.ApplicationFactory(Application)
        ' VSTO: constructor, Initialize, data bindings, the ribbons, then Startup.
        AddIn = CType(Activator.CreateInstance(addInType, factory, Nothing), AddInBase)
        Dim entry = CType(AddIn, IEntryPoint)
        entry.Initialize()
        entry.InitializeDataBindings()
        Ribbons.AddRange(AddIn.CreateRibbons())
        entry.FinishInitialization()
        ' Office loads the ribbon UI once the add-in has started.
        For Each r In Ribbons
            r.RaiseLoad()
        Next
    End Sub

    ''' <summary>The add-in's custom task panes.</summary>
    Public ReadOnly Property TaskPanes As CustomTaskPaneCollection
        Get
            Return factory.CustomTaskPanes
        End Get
    End Property

    ''' <summary>Shuts the add-in down as Excel does on exit.</summary>
    Public Sub Close()
        CType(AddIn, IEntryPoint).OnShutdown()
    End Sub
End Class
