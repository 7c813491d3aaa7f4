Partial Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

End Class
