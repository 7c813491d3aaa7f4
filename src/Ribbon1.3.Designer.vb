Partial Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    Friend WithEvents btnenglish As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btngerman As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnitalian As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnspanish As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnfrench As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnportuguese As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnchinese As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnjapanese As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnrussian As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Separator13 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
    Friend WithEvents Separator14 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
    Friend WithEvents Group5 As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents btnfunctions As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Separator6 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
    Friend WithEvents btnformulahelper As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Group7 As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents btndatacleaning As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Group8 As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents btnworksheetscompare As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents mnuLinks As Microsoft.Office.Tools.Ribbon.RibbonMenu
    Friend WithEvents btnConvertHyperlinks As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnsheetsname As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Tab1 As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents Group2 As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents mnuFavorites1 As Microsoft.Office.Tools.Ribbon.RibbonMenu
    Friend WithEvents btnFavorites1 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Separator16 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
    Friend WithEvents Group3 As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents mnuFavorites As Microsoft.Office.Tools.Ribbon.RibbonMenu
    Friend WithEvents btnFavorites As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Separator15 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
    Friend WithEvents btnExtractText As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnlistscompare As Microsoft.Office.Tools.Ribbon.RibbonButton
End Class
Partial Class ThisRibbonCollection

    <System.Diagnostics.DebuggerNonUserCode()> _
    Friend ReadOnly Property Ribbon1() As Ribbon1
        Get
            Return Me.GetRibbon(Of Ribbon1)()
        End Get
    End Property
End Class
