Public Partial Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    Friend WithEvents btnInsertOptionButtons As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Separator7 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
    Friend WithEvents btnBarcode As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents mnudelete As Microsoft.Office.Tools.Ribbon.RibbonMenu
    Friend WithEvents btndeleterows As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btncolumns As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Separator8 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
    Friend WithEvents btndeleteillustrations As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Separator9 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
    Friend WithEvents btnRemoveallMacro As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents mnutext As Microsoft.Office.Tools.Ribbon.RibbonMenu
    Friend WithEvents btnremovespaces As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnchangecase As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btncharsnumbers As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnsplit As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Separator10 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
    Friend WithEvents btnfillbeforeafter As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Separator11 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
    Friend WithEvents btnremovebyposition As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnreversetextorder As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents mnuformat As Microsoft.Office.Tools.Ribbon.RibbonMenu
    Friend WithEvents btnShadeRowColumn As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btncolorduplicates As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btncountbycolor As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Menu4 As Microsoft.Office.Tools.Ribbon.RibbonMenu
    Friend WithEvents btncellcolorsadd As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnwriteoutamounts As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Separator5 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
    Friend WithEvents btnmerge As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Separator12 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
    Friend WithEvents Menu3 As Microsoft.Office.Tools.Ribbon.RibbonMenu
    Friend WithEvents btnonlinehelp As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnYTtutorials As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnshareFB As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnsharetwitter As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnCheckUpdate As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Separator2 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
    Friend WithEvents btnregister As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnabout As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Menu1 As Microsoft.Office.Tools.Ribbon.RibbonMenu
    Friend WithEvents btnarabic As Microsoft.Office.Tools.Ribbon.RibbonButton
End Class
