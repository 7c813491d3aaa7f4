Imports System
Imports Microsoft.Office.Core
Imports Microsoft.Office.Tools.Ribbon

<System.Diagnostics.DebuggerNonUserCodeAttribute()> _
<System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "11.0.0.0")> _
Friend NotInheritable Class ThisRibbonCollection
    Inherits Microsoft.Office.Tools.Ribbon.RibbonCollectionBase

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend ReadOnly Property Ribbon1() As Dose_for_Excel.Ribbon1
        Get
            Return Me.GetRibbon(Of Dose_for_Excel.Ribbon1)()
        End Get
    End Property

    Friend Sub New(ByVal factory As Microsoft.Office.Tools.Ribbon.RibbonFactory)
        MyBase.New(factory)
    End Sub
End Class
