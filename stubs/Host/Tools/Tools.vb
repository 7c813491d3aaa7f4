' Stand-in for the VSTO add-in runtime (Microsoft.Office.Tools and Microsoft.Office.Tools.Excel):
' the add-in base class, custom task panes and the factory the host hands to the add-in.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace Microsoft.VisualStudio.Tools.Applications.Runtime
    ''' <summary>The calls the host makes on an add-in while it loads and unloads it.</summary>
    Public Interface IEntryPoint
        Sub Initialize()
        Sub InitializeDataBindings()
        Sub FinishInitialization()
        Sub OnShutdown()
    End Interface
End Namespace

Namespace Microsoft.Office.Tools

    ''' <summary>Cached-data host; this host keeps no cached data, so AddInBase.DataHost is Nothing.</summary>
    Public Class CachedDataHost
        Public ReadOnly Property IsCacheInitialized As Boolean
        Public Sub FillCachedData(ByVal owner As Object)
        End Sub
        Public Sub StartCaching(ByVal owner As Object, ByVal memberName As String)
        End Sub
        Public Sub StopCaching(ByVal owner As Object, ByVal memberName As String)
        End Sub
        Public Function IsCached(ByVal owner As Object, ByVal memberName As String) As Boolean
            Return False
        End Function
        Public Function NeedsFill(ByVal owner As Object, ByVal memberName As String) As Boolean
            Return False
        End Function
    End Class

    Public MustInherit Class AddInBase
        Inherits Component
        Implements ISupportInitialize, Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint

        Private ReadOnly _factory As Microsoft.Office.Tools.Excel.ApplicationFactory
        Public Event Startup As EventHandler
        Public Event Shutdown As EventHandler

        ''' <summary>
        ''' Only the factory is kept; the service provider, cookie and identifier are ignored.
        ''' </summary>
        Protected Sub New(ByVal factory As Microsoft.Office.Tools.Excel.ApplicationFactory, ByVal serviceProvider As IServiceProvider, ByVal primaryCookie As String, ByVal identifier As String)
            _factory = factory
        End Sub

        Protected ReadOnly Property DataHost As CachedDataHost

        Protected Function GetHostItem(Of T)(ByVal type As Type, ByVal name As String) As T
            ' Type and name are ignored: every call returns the host application cast to T, where
            ' VSTO looks up the host item by them.
            Return CType(_factory.HostApplication, T)
        End Function

        ''' <summary>VSTO's default: every ribbon class of the add-in's assembly, built through the factory.</summary>
        Protected Overridable Function CreateRibbonObjects() As RibbonBaseList
            Dim list As New RibbonBaseList
            For Each t In Me.GetType().Assembly.GetTypes()
                If GetType(Microsoft.Office.Tools.Ribbon.RibbonBase).IsAssignableFrom(t) AndAlso Not t.IsAbstract AndAlso t.GetConstructor(Type.EmptyTypes) IsNot Nothing Then
                    list.Add(CType(Activator.CreateInstance(t), Microsoft.Office.Tools.Ribbon.RibbonBase))
                End If
            Next
            Return list
        End Function

        Public Function CreateRibbons() As RibbonBaseList
            Return CreateRibbonObjects()
        End Function

        Protected Overridable Sub Initialize()
        End Sub
        Protected Overridable Sub InitializeDataBindings()
        End Sub
        Protected Overridable Sub FinishInitialization()
        End Sub
        Protected Overridable Sub OnStartup()
            RaiseEvent Startup(Me, EventArgs.Empty)
        End Sub
        Protected Overridable Sub OnShutdown()
            RaiseEvent Shutdown(Me, EventArgs.Empty)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Private Sub EntryInitialize() Implements Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint.Initialize
            Initialize()
        End Sub
        Private Sub EntryInitializeDataBindings() Implements Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint.InitializeDataBindings
            InitializeDataBindings()
        End Sub
        Private Sub EntryFinishInitialization() Implements Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint.FinishInitialization
            FinishInitialization()
        End Sub
        Private Sub EntryOnShutdown() Implements Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint.OnShutdown
            OnShutdown()
        End Sub
    End Class

    Public Class RibbonBaseList
        Inherits List(Of Microsoft.Office.Tools.Ribbon.RibbonBase)
    End Class

    Public Class CustomTaskPane
        Implements IDisposable
        Public Event VisibleChanged As EventHandler
        Public Event DockPositionChanged As EventHandler
        Private _visible As Boolean
        Private _dock As Microsoft.Office.Core.MsoCTPDockPosition = Microsoft.Office.Core.MsoCTPDockPosition.msoCTPDockPositionRight
        Friend Sub New(ByVal control As UserControl, ByVal title As String)
            Me.Control = control
            Me.Title = title
        End Sub
        Public ReadOnly Property Control As UserControl
        Public ReadOnly Property Title As String
        ''' <summary>
        ''' Width and Height here just size the user control at any dock position, whereas VSTO's
        ''' task pane refuses Width when docked top or bottom and Height when docked left or right.
        ''' </summary>
        Public Property Width As Integer
            Get
                Return Control.Width
            End Get
            Set(ByVal value As Integer)
                Control.Width = value
            End Set
        End Property
        Public Property Height As Integer
            Get
                Return Control.Height
            End Get
            Set(ByVal value As Integer)
                Control.Height = value
            End Set
        End Property
        Public Property DockPosition As Microsoft.Office.Core.MsoCTPDockPosition
            Get
                Return _dock
            End Get
            Set(ByVal value As Microsoft.Office.Core.MsoCTPDockPosition)
                _dock = value
                RaiseEvent DockPositionChanged(Me, EventArgs.Empty)
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                If _visible = value Then Return
                _visible = value
                RaiseEvent VisibleChanged(Me, EventArgs.Empty)
            End Set
        End Property
        Public Sub Dispose() Implements IDisposable.Dispose
            Visible = False
            Control.Dispose()
        End Sub
    End Class

    Public Class CustomTaskPaneCollection
        Implements IEnumerable(Of CustomTaskPane), IDisposable
        Private ReadOnly _panes As New List(Of CustomTaskPane)
        ''' <summary>Raised for each pane the add-in adds, so the host can show it.</summary>
        Public Event PaneAdded As EventHandler
        Public Function Add(ByVal control As UserControl, ByVal title As String) As CustomTaskPane
            Dim pane As New CustomTaskPane(control, title)
            _panes.Add(pane)
            RaiseEvent PaneAdded(pane, EventArgs.Empty)
            Return pane
        End Function
        Public Function Remove(ByVal customTaskPane As CustomTaskPane) As Boolean
            customTaskPane.Visible = False
            Return _panes.Remove(customTaskPane)
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return _panes.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal index As Integer) As CustomTaskPane
            Get
                Return _panes(index)
            End Get
        End Property
        Public Sub BeginInit()
        End Sub
        Public Sub EndInit()
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            For Each p In _panes.ToArray()
                p.Dispose()
            Next
            _panes.Clear()
        End Sub
        Public Function GetEnumerator() As IEnumerator(Of CustomTaskPane) Implements IEnumerable(Of CustomTaskPane).GetEnumerator
            Return _panes.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As Collections.IEnumerator Implements Collections.IEnumerable.GetEnumerator
            Return _panes.GetEnumerator()
        End Function
    End Class

    ''' <summary>
    ''' Holds nothing: no smart tags can be added, and BeginInit, EndInit and Dispose do nothing.
    ''' </summary>
    Public Class SmartTagCollection
        Implements IDisposable
        Public Sub BeginInit()
        End Sub
        Public Sub EndInit()
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace

Namespace Microsoft.Office.Tools.Excel

    ''' <summary>What the host hands to the add-in: the Excel application and the VSTO object factories.</summary>
    Public Class ApplicationFactory
        Private ReadOnly _ribbonFactory As New Microsoft.Office.Tools.Ribbon.RibbonFactory
        Public Sub New(ByVal application As Object)
            HostApplication = application
        End Sub
        Public ReadOnly Property HostApplication As Object
        Public Function GetRibbonFactory() As Microsoft.Office.Tools.Ribbon.RibbonFactory
            Return _ribbonFactory
        End Function
        Public Function CreateCustomTaskPaneCollection(ByVal host As Object, ByVal container As Object, ByVal primaryCookie As String, ByVal identifier As String, ByVal owner As Object) As Microsoft.Office.Tools.CustomTaskPaneCollection
            ' All arguments are ignored, and each call replaces the collection kept in
            ' CustomTaskPanes, so the host sees only the last one made.
            CustomTaskPanes = New Microsoft.Office.Tools.CustomTaskPaneCollection
            Return CustomTaskPanes
        End Function
        ''' <summary>The add-in's task panes, which the host shows.</summary>
        Public Property CustomTaskPanes As Microsoft.Office.Tools.CustomTaskPaneCollection
        Public Function CreateSmartTagCollection(ByVal host As Object, ByVal container As Object, ByVal primaryCookie As String, ByVal identifier As String, ByVal owner As Object) As Microsoft.Office.Tools.SmartTagCollection
            ' All arguments are ignored, and the collection returned is not kept.
            Return New Microsoft.Office.Tools.SmartTagCollection
        End Function
    End Class

End Namespace
