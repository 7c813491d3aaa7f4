''' <summary>
''' Gives typed access to the add-in's ribbons; the base collection, built from the ribbon factory
''' passed to the constructor, supplies each ribbon on request.
''' </summary>
<Global.System.Diagnostics.DebuggerNonUserCode(), _
 Global.System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "16.0.0.0")> _
Friend NotInheritable Class ThisRibbonCollection
    Inherits Global.Microsoft.Office.Tools.Ribbon.RibbonCollectionBase

    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Friend ReadOnly Property Ribbon1() As Ribbon1
        Get
            ' Each read asks the base collection for its Ribbon1 instance again; this class keeps
            ' no field of its own.
            Return Me.GetRibbon(Of Ribbon1)()
        End Get
    End Property

    Friend Sub New(ByVal factory As Global.Microsoft.Office.Tools.Ribbon.RibbonFactory)
        MyBase.New(factory)
    End Sub
End Class
