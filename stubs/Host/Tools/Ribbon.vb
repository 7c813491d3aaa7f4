' Stand-in for the VSTO ribbon runtime (Microsoft.Office.Tools.Ribbon): the ribbon's controls keep
' their state in memory, and the start program draws them and raises their Click.
Imports System.ComponentModel
Imports System.Drawing

Namespace Microsoft.Office.Tools.Ribbon

    Public Class RibbonControlEventArgs
        Inherits EventArgs
        Public Sub New(ByVal control As RibbonControl)
            Me.Control = control
        End Sub
        Public ReadOnly Property Control As RibbonControl
    End Class

    Public Class RibbonUIEventArgs
        Inherits EventArgs
    End Class

    Public Enum RibbonControlIdType
        Custom = 0
        Office = 1
    End Enum

    Public Class RibbonControlId
        Public Property ControlIdType As RibbonControlIdType
        Public Property OfficeId As String
    End Class

    Public Class RibbonPosition
        Public Property OfficeId As String
    End Class

    Public Class RibbonPositionFactory
        Public Function BeforeOfficeId(ByVal officeId As String) As RibbonPosition
            Return New RibbonPosition With {.OfficeId = officeId}
        End Function
    End Class

    ''' <summary>Base of every ribbon part: a component with a name and a tag.</summary>
    Public Class RibbonComponent
        Inherits Component
        Public Property Name As String
        Public Property Tag As Object
        Public Sub SuspendLayout()
        End Sub
        Public Sub ResumeLayout(ByVal performLayout As Boolean)
        End Sub
        Public Sub PerformLayout()
        End Sub
    End Class

    Public Class RibbonControl
        Inherits RibbonComponent
        Public Property Label As String
        Public Property Enabled As Boolean = True
        Public Property Visible As Boolean = True
        Public Property Image As Image
        Public Property OfficeImageId As String
        Public Property ShowImage As Boolean
        Public Property ShowLabel As Boolean = True
        Public Property ScreenTip As String
        Public Property SuperTip As String
        Public Property KeyTip As String
        Public Property Description As String
        Public Property ControlSize As Microsoft.Office.Core.RibbonControlSize
    End Class

    Public Class RibbonButton
        Inherits RibbonControl
        Public Event Click As EventHandler(Of RibbonControlEventArgs)
        ''' <summary>What Office does when the user clicks the button.</summary>
        Public Sub PerformClick()
            RaiseEvent Click(Me, New RibbonControlEventArgs(Me))
        End Sub
    End Class

    ''' <summary>
    ''' In VSTO a toggle button is not a RibbonButton; because it derives from RibbonButton here, a
    ''' toggle button passes a TypeOf RibbonButton test and raises Click through PerformClick.
    ''' </summary>
    Public Class RibbonToggleButton
        Inherits RibbonButton
        Public Property Checked As Boolean
    End Class

    Public Class RibbonSeparator
        Inherits RibbonControl
    End Class

    Public Class RibbonMenu
        Inherits RibbonControl
        Public Property Dynamic As Boolean
        ''' <summary>
        ''' This stub never checks Dynamic, so items can be added or removed at any time, whereas
        ''' VSTO lets the add-in change a menu's items at run time only when Dynamic is True.
        ''' </summary>
        Public ReadOnly Property Items As IList(Of RibbonControl) = New List(Of RibbonControl)
    End Class

    Public Class RibbonGroup
        Inherits RibbonControl
        Public Property Position As RibbonPosition
        Public ReadOnly Property Items As IList(Of RibbonControl) = New List(Of RibbonControl)
    End Class

    Public Class RibbonTab
        Inherits RibbonControl
        Public ReadOnly Property ControlId As New RibbonControlId
        Public Property Position As RibbonPosition
        Public ReadOnly Property Groups As IList(Of RibbonGroup) = New List(Of RibbonGroup)
    End Class

    ''' <summary>Creates the ribbon controls and keeps the ribbons built with it.</summary>
    Public Class RibbonFactory
        Public ReadOnly Property Ribbons As New List(Of RibbonBase)
        Public ReadOnly Property RibbonPosition As New RibbonPositionFactory
        Public Function CreateRibbonTab() As RibbonTab
            Return New RibbonTab
        End Function
        Public Function CreateRibbonGroup() As RibbonGroup
            Return New RibbonGroup
        End Function
        Public Function CreateRibbonButton() As RibbonButton
            Return New RibbonButton
        End Function
        Public Function CreateRibbonToggleButton() As RibbonToggleButton
            Return New RibbonToggleButton
        End Function
        Public Function CreateRibbonMenu() As RibbonMenu
            Return New RibbonMenu
        End Function
        Public Function CreateRibbonSeparator() As RibbonSeparator
            Return New RibbonSeparator
        End Function
    End Class

    Public Class RibbonBase
        Inherits RibbonComponent
        Public Event Load As EventHandler(Of RibbonUIEventArgs)
        Public Sub New(ByVal factory As RibbonFactory)
            Me.Factory = factory
            factory.Ribbons.Add(Me)
        End Sub
        Public ReadOnly Property Factory As RibbonFactory
        Public Property RibbonType As String
        Public ReadOnly Property Tabs As IList(Of RibbonTab) = New List(Of RibbonTab)
        ''' <summary>What Office does once the ribbon's UI is loaded.</summary>
        Public Sub RaiseLoad()
            RaiseEvent Load(Me, New RibbonUIEventArgs)
        End Sub
    End Class

    Public Class RibbonCollectionBase
        Private ReadOnly _factory As RibbonFactory
        Public Sub New(ByVal factory As RibbonFactory)
            _factory = factory
        End Sub
        Protected Function GetRibbon(Of T As RibbonBase)() As T
            Return _factory.Ribbons.OfType(Of T)().FirstOrDefault()
        End Function
    End Class

End Namespace
