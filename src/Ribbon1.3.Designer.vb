Partial Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

End Class
Partial Class ThisRibbonCollection

    <System.Diagnostics.DebuggerNonUserCode()> _
    Friend ReadOnly Property Ribbon1() As Ribbon1
        Get
            Return Me.GetRibbon(Of Ribbon1)()
        End Get
    End Property
End Class
