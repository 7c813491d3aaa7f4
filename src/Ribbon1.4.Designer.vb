Partial Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase


    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Ribbon1))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TDH = Me.Factory.CreateRibbonTab
        Me.Group3 = Me.Factory.CreateRibbonGroup
        Me.mnuFavorites = Me.Factory.CreateRibbonMenu
        Me.btnFavorites = Me.Factory.CreateRibbonButton
        Me.Separator15 = Me.Factory.CreateRibbonSeparator
        Me.Group4 = Me.Factory.CreateRibbonGroup
        Me.btnnavigation = Me.Factory.CreateRibbonButton
        Me.Separator1 = Me.Factory.CreateRibbonSeparator
        Me.btnworkarea = Me.Factory.CreateRibbonButton
        Me.btnreadinglayout = Me.Factory.CreateRibbonToggleButton
        Me.btnrowtocolumn = Me.Factory.CreateRibbonButton
        Me.Group1 = Me.Factory.CreateRibbonGroup
        Me.mnuselect = Me.Factory.CreateRibbonMenu
        Me.btnselectrange = Me.Factory.CreateRibbonButton
        Me.btnselectlastrow = Me.Factory.CreateRibbonButton
        Me.btnselectlastcolumn = Me.Factory.CreateRibbonButton
        Me.btnselectmerge = Me.Factory.CreateRibbonButton
        Me.Separator3 = Me.Factory.CreateRibbonSeparator
        Me.btnSelectInterval = Me.Factory.CreateRibbonButton
        Me.btnSelectSpecificCells = Me.Factory.CreateRibbonButton
        Me.mnuinsert = Me.Factory.CreateRibbonMenu
        Me.btnInsertTitleRows = Me.Factory.CreateRibbonButton
        Me.btninsertempty = Me.Factory.CreateRibbonButton
        Me.btnrandomgenerator = Me.Factory.CreateRibbonButton
        Me.Separator4 = Me.Factory.CreateRibbonSeparator
        Me.btncalendarshow = Me.Factory.CreateRibbonButton
        Me.btnFillBlankCells = Me.Factory.CreateRibbonButton
        Me.Separator7 = Me.Factory.CreateRibbonSeparator
        Me.btnInsertCheckBoxes = Me.Factory.CreateRibbonButton
        Me.btnInsertOptionButtons = Me.Factory.CreateRibbonButton
        Me.mnudelete = Me.Factory.CreateRibbonMenu
        Me.btndeleterows = Me.Factory.CreateRibbonButton
        Me.btncolumns = Me.Factory.CreateRibbonButton
        Me.Separator8 = Me.Factory.CreateRibbonSeparator
        Me.btndeleteillustrations = Me.Factory.CreateRibbonButton
        Me.btnDeleteCheckBoxes = Me.Factory.CreateRibbonButton
        Me.btnDeleteOptionButtons = Me.Factory.CreateRibbonButton
        Me.Separator9 = Me.Factory.CreateRibbonSeparator
        Me.btnRemoveallMacro = Me.Factory.CreateRibbonButton
        Me.Separator14 = Me.Factory.CreateRibbonSeparator
        Me.mnutext = Me.Factory.CreateRibbonMenu
        Me.btnfillbeforeafter = Me.Factory.CreateRibbonButton
        Me.btnExtractText = Me.Factory.CreateRibbonButton
        Me.Separator11 = Me.Factory.CreateRibbonSeparator
        Me.btnremovespaces = Me.Factory.CreateRibbonButton
        Me.btnremovebyposition = Me.Factory.CreateRibbonButton
        Me.btncharsnumbers = Me.Factory.CreateRibbonButton
        Me.Separator10 = Me.Factory.CreateRibbonSeparator
        Me.btnchangecase = Me.Factory.CreateRibbonButton
        Me.btnreversetextorder = Me.Factory.CreateRibbonButton
        Me.Separator5 = Me.Factory.CreateRibbonSeparator
        Me.btnsplit = Me.Factory.CreateRibbonButton
        Me.btnmerge = Me.Factory.CreateRibbonButton
        Me.Separator12 = Me.Factory.CreateRibbonSeparator
        Me.btnwriteoutamounts = Me.Factory.CreateRibbonButton
        Me.mnuformat = Me.Factory.CreateRibbonMenu
        Me.btnShadeRowColumn = Me.Factory.CreateRibbonButton
        Me.Menu4 = Me.Factory.CreateRibbonMenu
        Me.btncellcolorsadd = Me.Factory.CreateRibbonButton
        Me.btncolorduplicates = Me.Factory.CreateRibbonButton
        Me.btncountbycolor = Me.Factory.CreateRibbonButton
        Me.btncommentsassistant = Me.Factory.CreateRibbonButton
        Me.btnfilter = Me.Factory.CreateRibbonButton
        Me.btnclear = Me.Factory.CreateRibbonButton
        Me.mnuLinks = Me.Factory.CreateRibbonMenu
        Me.btnConvertHyperlinks = Me.Factory.CreateRibbonButton
        Me.btnsheetsname = Me.Factory.CreateRibbonButton
        Me.Group10 = Me.Factory.CreateRibbonGroup
        Me.btnexportsheets = Me.Factory.CreateRibbonButton
        Me.btnimportfilesnames = Me.Factory.CreateRibbonButton
        Me.btndeleteblanksheets = Me.Factory.CreateRibbonButton
        Me.btnsortsheets = Me.Factory.CreateRibbonButton
        Me.Group9 = Me.Factory.CreateRibbonGroup
        Me.btncountsheets = Me.Factory.CreateRibbonButton
        Me.btncountwords = Me.Factory.CreateRibbonButton
        Me.btncountchars = Me.Factory.CreateRibbonButton
        Me.Group5 = Me.Factory.CreateRibbonGroup
        Me.btnfunctions = Me.Factory.CreateRibbonButton
        Me.Separator6 = Me.Factory.CreateRibbonSeparator
        Me.btnformulahelper = Me.Factory.CreateRibbonButton
        Me.Group7 = Me.Factory.CreateRibbonGroup
        Me.btndatacleaning = Me.Factory.CreateRibbonButton
        Me.Group8 = Me.Factory.CreateRibbonGroup
        Me.btnworksheetscompare = Me.Factory.CreateRibbonButton
        Me.Group6 = Me.Factory.CreateRibbonGroup
        Me.btnbackup = Me.Factory.CreateRibbonButton
        Me.btnsettings = Me.Factory.CreateRibbonButton
        Me.Menu3 = Me.Factory.CreateRibbonMenu
        Me.Menu1 = Me.Factory.CreateRibbonMenu
        Me.btnarabic = Me.Factory.CreateRibbonButton
        Me.btnenglish = Me.Factory.CreateRibbonButton
        Me.btngerman = Me.Factory.CreateRibbonButton
        Me.btnitalian = Me.Factory.CreateRibbonButton
        Me.btnspanish = Me.Factory.CreateRibbonButton
        Me.Separator13 = Me.Factory.CreateRibbonSeparator
        Me.btnonlinehelp = Me.Factory.CreateRibbonButton
        Me.btnYTtutorials = Me.Factory.CreateRibbonButton
        Me.btnshareFB = Me.Factory.CreateRibbonButton
        Me.btnsharetwitter = Me.Factory.CreateRibbonButton
        Me.btnsharegoogle = Me.Factory.CreateRibbonButton
        Me.Separator2 = Me.Factory.CreateRibbonSeparator
        Me.btnregister = Me.Factory.CreateRibbonButton
        Me.btnabout = Me.Factory.CreateRibbonButton
        Me.Tab1 = Me.Factory.CreateRibbonTab
        Me.Group2 = Me.Factory.CreateRibbonGroup
        Me.mnuFavorites1 = Me.Factory.CreateRibbonMenu
        Me.btnFavorites1 = Me.Factory.CreateRibbonButton
        Me.Separator16 = Me.Factory.CreateRibbonSeparator
        Me.btnexportsheets5 = Me.Factory.CreateRibbonButton
        Me.TDH.SuspendLayout()
        Me.Group3.SuspendLayout()
        Me.Group4.SuspendLayout()
        Me.Group1.SuspendLayout()
        Me.Group10.SuspendLayout()
        Me.Group9.SuspendLayout()
        Me.Group5.SuspendLayout()
        Me.Group7.SuspendLayout()
        Me.Group8.SuspendLayout()
        Me.Group6.SuspendLayout()
        Me.Tab1.SuspendLayout()
        Me.Group2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 25000
        '
        'TDH
        '
        Me.TDH.Groups.Add(Me.Group3)
        Me.TDH.Groups.Add(Me.Group4)
        Me.TDH.Groups.Add(Me.Group1)
        Me.TDH.Groups.Add(Me.Group10)
        Me.TDH.Groups.Add(Me.Group9)
        Me.TDH.Groups.Add(Me.Group5)
        Me.TDH.Groups.Add(Me.Group7)
        Me.TDH.Groups.Add(Me.Group8)
        Me.TDH.Groups.Add(Me.Group6)
        Me.TDH.KeyTip = Global.Resources.My_Resources.Language_Translator.get_values_2024
        Me.TDH.Label = Global.Resources.My_Resources.Language_Translator.get_values_32
        Me.TDH.Name = Global.Resources.My_Resources.Language_Translator.get_values_2031
        '
        'Group3
        '
        Me.Group3.Items.Add(Me.mnuFavorites)
        Me.Group3.Label = Global.Resources.My_Resources.Language_Translator.get_values_247
        Me.Group3.Name = Global.Resources.My_Resources.Language_Translator.get_values_2038
        '
        'mnuFavorites
        '
        Me.mnuFavorites.ControlSize = Global.Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.mnuFavorites.Dynamic = True
        Me.mnuFavorites.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_2051), System.Drawing.Image)
        Me.mnuFavorites.Items.Add(Me.btnFavorites)
        Me.mnuFavorites.Items.Add(Me.Separator15)
        Me.mnuFavorites.Label = Global.Resources.My_Resources.Language_Translator.get_values_222
        Me.mnuFavorites.Name = Global.Resources.My_Resources.Language_Translator.get_values_2088
        Me.mnuFavorites.ShowImage = True
        '
        'btnFavorites
        '
        Me.btnFavorites.Label = Global.Resources.My_Resources.Language_Translator.get_values_1946
        Me.btnFavorites.Name = Global.Resources.My_Resources.Language_Translator.get_values_1977
        Me.btnFavorites.ShowImage = True
        '
        'Separator15
        '
        Me.Separator15.Name = Global.Resources.My_Resources.Language_Translator.get_values_2003
        '
        'Group4
        '
        Me.Group4.Items.Add(Me.btnnavigation)
        Me.Group4.Items.Add(Me.Separator1)
        Me.Group4.Items.Add(Me.btnworkarea)
        Me.Group4.Items.Add(Me.btnreadinglayout)
        Me.Group4.Items.Add(Me.btnrowtocolumn)
        Me.Group4.Label = Global.Resources.My_Resources.Language_Translator.get_values_865
        Me.Group4.Name = Global.Resources.My_Resources.Language_Translator.get_values_2113
        '
        'btnnavigation
        '
        Me.btnnavigation.ControlSize = Global.Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnnavigation.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_2126), System.Drawing.Image)
        Me.btnnavigation.KeyTip = Global.Resources.My_Resources.Language_Translator.get_values_2165
        Me.btnnavigation.Label = Global.Resources.My_Resources.Language_Translator.get_values_954
        Me.btnnavigation.Name = Global.Resources.My_Resources.Language_Translator.get_values_2170
        Me.btnnavigation.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_954
        Me.btnnavigation.ShowImage = True
        Me.btnnavigation.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_2197
        '
        'Separator1
        '
        Me.Separator1.Name = Global.Resources.My_Resources.Language_Translator.get_values_2471
        '
        'btnworkarea
        '
        Me.btnworkarea.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_2492), System.Drawing.Image)
        Me.btnworkarea.Label = Global.Resources.My_Resources.Language_Translator.get_values_961
        Me.btnworkarea.Name = Global.Resources.My_Resources.Language_Translator.get_values_2521
        Me.btnworkarea.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_961
        Me.btnworkarea.ShowImage = True
        Me.btnworkarea.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_2546
        '
        'btnreadinglayout
        '
        Me.btnreadinglayout.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_3038), System.Drawing.Image)
        Me.btnreadinglayout.Label = Global.Resources.My_Resources.Language_Translator.get_values_790
        Me.btnreadinglayout.Name = Global.Resources.My_Resources.Language_Translator.get_values_3083
        Me.btnreadinglayout.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_790
        Me.btnreadinglayout.ShowImage = True
        Me.btnreadinglayout.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_3116
        '
        'btnrowtocolumn
        '
        Me.btnrowtocolumn.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_180), System.Drawing.Image)
        Me.btnrowtocolumn.Label = Global.Resources.My_Resources.Language_Translator.get_values_979
        Me.btnrowtocolumn.Name = Global.Resources.My_Resources.Language_Translator.get_values_3148
        Me.btnrowtocolumn.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_979
        Me.btnrowtocolumn.ShowImage = True
        Me.btnrowtocolumn.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_3177
        '
        'Group1
        '
        Me.Group1.Items.Add(Me.mnuselect)
        Me.Group1.Items.Add(Me.mnuinsert)
        Me.Group1.Items.Add(Me.mnudelete)
        Me.Group1.Items.Add(Me.Separator14)
        Me.Group1.Items.Add(Me.mnutext)
        Me.Group1.Items.Add(Me.mnuformat)
        Me.Group1.Items.Add(Me.btncommentsassistant)
        Me.Group1.Items.Add(Me.btnfilter)
        Me.Group1.Items.Add(Me.btnclear)
        Me.Group1.Items.Add(Me.mnuLinks)
        Me.Group1.KeyTip = Global.Resources.My_Resources.Language_Translator.get_values_3462
        Me.Group1.Label = Global.Resources.My_Resources.Language_Translator.get_values_104
        Me.Group1.Name = Global.Resources.My_Resources.Language_Translator.get_values_3465
        '
        'mnuselect
        '
        Me.mnuselect.ControlSize = Global.Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.mnuselect.Dynamic = True
        Me.mnuselect.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_3478), System.Drawing.Image)
        Me.mnuselect.Items.Add(Me.btnselectrange)
        Me.mnuselect.Items.Add(Me.btnselectlastrow)
        Me.mnuselect.Items.Add(Me.btnselectlastcolumn)
        Me.mnuselect.Items.Add(Me.btnselectmerge)
        Me.mnuselect.Items.Add(Me.Separator3)
        Me.mnuselect.Items.Add(Me.btnSelectInterval)
        Me.mnuselect.Items.Add(Me.btnSelectSpecificCells)
        Me.mnuselect.Label = Global.Resources.My_Resources.Language_Translator.get_values_858
        Me.mnuselect.Name = Global.Resources.My_Resources.Language_Translator.get_values_3505
        Me.mnuselect.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_858
        Me.mnuselect.ShowImage = True
        Me.mnuselect.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_3532
        '
        'btnselectrange
        '
        Me.btnselectrange.Label = Global.Resources.My_Resources.Language_Translator.get_values_936
        Me.btnselectrange.Name = Global.Resources.My_Resources.Language_Translator.get_values_3680
        Me.btnselectrange.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_936
        Me.btnselectrange.ShowImage = True
        Me.btnselectrange.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_3713
        '
        'btnselectlastrow
        '
        Me.btnselectlastrow.Label = Global.Resources.My_Resources.Language_Translator.get_values_1318
        Me.btnselectlastrow.Name = Global.Resources.My_Resources.Language_Translator.get_values_3750
        Me.btnselectlastrow.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_1318
        Me.btnselectlastrow.ShowImage = True
        Me.btnselectlastrow.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_3789
        '
        'btnselectlastcolumn
        '
        Me.btnselectlastcolumn.Label = Global.Resources.My_Resources.Language_Translator.get_values_1279
        Me.btnselectlastcolumn.Name = Global.Resources.My_Resources.Language_Translator.get_values_3876
        Me.btnselectlastcolumn.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_1279
        Me.btnselectlastcolumn.ShowImage = True
        Me.btnselectlastcolumn.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_3911
        '
        'btnselectmerge
        '
        Me.btnselectmerge.Label = Global.Resources.My_Resources.Language_Translator.get_values_761
        Me.btnselectmerge.Name = Global.Resources.My_Resources.Language_Translator.get_values_4097
        Me.btnselectmerge.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_761
        Me.btnselectmerge.ShowImage = True
        Me.btnselectmerge.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_4134
        '
        'Separator3
        '
        Me.Separator3.Name = Global.Resources.My_Resources.Language_Translator.get_values_4456
        '
        'btnSelectInterval
        '
        Me.btnSelectInterval.Label = Global.Resources.My_Resources.Language_Translator.get_values_2132
        Me.btnSelectInterval.Name = Global.Resources.My_Resources.Language_Translator.get_values_4477
        Me.btnSelectInterval.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_2132
        Me.btnSelectInterval.ShowImage = True
        Me.btnSelectInterval.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_4512
        '
        'btnSelectSpecificCells
        '
        Me.btnSelectSpecificCells.Label = Global.Resources.My_Resources.Language_Translator.get_values_2915
        Me.btnSelectSpecificCells.Name = Global.Resources.My_Resources.Language_Translator.get_values_4716
        Me.btnSelectSpecificCells.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_2915
        Me.btnSelectSpecificCells.ShowImage = True
        Me.btnSelectSpecificCells.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_4761
        '
        'mnuinsert
        '
        Me.mnuinsert.ControlSize = Global.Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.mnuinsert.Dynamic = True
        Me.mnuinsert.Items.Add(Me.btnInsertTitleRows)
        Me.mnuinsert.Items.Add(Me.btninsertempty)
        Me.mnuinsert.Items.Add(Me.btnrandomgenerator)
        Me.mnuinsert.Items.Add(Me.Separator4)
        Me.mnuinsert.Items.Add(Me.btncalendarshow)
        Me.mnuinsert.Items.Add(Me.btnFillBlankCells)
        Me.mnuinsert.Items.Add(Me.Separator7)
        Me.mnuinsert.Items.Add(Me.btnInsertCheckBoxes)
        Me.mnuinsert.Items.Add(Me.btnInsertOptionButtons)
        Me.mnuinsert.Label = Global.Resources.My_Resources.Language_Translator.get_values_2144
        Me.mnuinsert.Name = Global.Resources.My_Resources.Language_Translator.get_values_5151
        Me.mnuinsert.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_2144
        Me.mnuinsert.ShowImage = True
        Me.mnuinsert.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_4522
        '
        'btnInsertTitleRows
        '
        Me.btnInsertTitleRows.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_5170), System.Drawing.Image)
        Me.btnInsertTitleRows.Label = Global.Resources.My_Resources.Language_Translator.get_values_554
        Me.btnInsertTitleRows.Name = Global.Resources.My_Resources.Language_Translator.get_values_5219
        Me.btnInsertTitleRows.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_5288
        Me.btnInsertTitleRows.ShowImage = True
        Me.btnInsertTitleRows.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_5256
        '
        'btninsertempty
        '
        Me.btninsertempty.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_5496), System.Drawing.Image)
        Me.btninsertempty.Label = Global.Resources.My_Resources.Language_Translator.get_values_3028
        Me.btninsertempty.Name = Global.Resources.My_Resources.Language_Translator.get_values_5538
        Me.btninsertempty.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_3028
        Me.btninsertempty.ShowImage = True
        Me.btninsertempty.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_5567
        '
        'btnrandomgenerator
        '
        Me.btnrandomgenerator.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_5685), System.Drawing.Image)
        Me.btnrandomgenerator.Label = Global.Resources.My_Resources.Language_Translator.get_values_5718
        Me.btnrandomgenerator.Name = Global.Resources.My_Resources.Language_Translator.get_values_5769
        Me.btnrandomgenerator.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_5718
        Me.btnrandomgenerator.ShowImage = True
        Me.btnrandomgenerator.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_5806
        '
        'Separator4
        '
        Me.Separator4.Name = Global.Resources.My_Resources.Language_Translator.get_values_5998
        '
        'btncalendarshow
        '
        Me.btncalendarshow.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_6031), System.Drawing.Image)
        Me.btncalendarshow.Label = Global.Resources.My_Resources.Language_Translator.get_values_6064
        Me.btncalendarshow.Name = Global.Resources.My_Resources.Language_Translator.get_values_6117
        Me.btncalendarshow.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_6064
        Me.btncalendarshow.ShowImage = True
        Me.btncalendarshow.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_6153
        '
        'btnFillBlankCells
        '
        Me.btnFillBlankCells.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_6319), System.Drawing.Image)
        Me.btnFillBlankCells.Label = Global.Resources.My_Resources.Language_Translator.get_values_6345
        Me.btnFillBlankCells.Name = Global.Resources.My_Resources.Language_Translator.get_values_6394
        Me.btnFillBlankCells.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_4527
        Me.btnFillBlankCells.ShowImage = True
        Me.btnFillBlankCells.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_6431
        '
        'Separator7
        '
        Me.Separator7.Name = Global.Resources.My_Resources.Language_Translator.get_values_6541
        '
        'btnInsertCheckBoxes
        '
        Me.btnInsertCheckBoxes.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_6574), System.Drawing.Image)
        Me.btnInsertCheckBoxes.Label = Global.Resources.My_Resources.Language_Translator.get_values_6613
        Me.btnInsertCheckBoxes.Name = Global.Resources.My_Resources.Language_Translator.get_values_6682
        Me.btnInsertCheckBoxes.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_6613
        Me.btnInsertCheckBoxes.ShowImage = True
        Me.btnInsertCheckBoxes.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_6724
        '
        'btnInsertOptionButtons
        '
        Me.btnInsertOptionButtons.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_6833), System.Drawing.Image)
        Me.btnInsertOptionButtons.Label = Global.Resources.My_Resources.Language_Translator.get_values_6866
        Me.btnInsertOptionButtons.Name = Global.Resources.My_Resources.Language_Translator.get_values_6912
        Me.btnInsertOptionButtons.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_6866
        Me.btnInsertOptionButtons.ShowImage = True
        Me.btnInsertOptionButtons.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_6961
        '
        'mnudelete
        '
        Me.mnudelete.ControlSize = Global.Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.mnudelete.Dynamic = True
        Me.mnudelete.Items.Add(Me.btndeleterows)
        Me.mnudelete.Items.Add(Me.btncolumns)
        Me.mnudelete.Items.Add(Me.Separator8)
        Me.mnudelete.Items.Add(Me.btndeleteillustrations)
        Me.mnudelete.Items.Add(Me.btnDeleteCheckBoxes)
        Me.mnudelete.Items.Add(Me.btnDeleteOptionButtons)
        Me.mnudelete.Items.Add(Me.Separator9)
        Me.mnudelete.Items.Add(Me.btnRemoveallMacro)
        Me.mnudelete.Label = Global.Resources.My_Resources.Language_Translator.get_values_63
        Me.mnudelete.Name = Global.Resources.My_Resources.Language_Translator.get_values_7306
        Me.mnudelete.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_63
        Me.mnudelete.ShowImage = True
        Me.mnudelete.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_4541
        '
        'btndeleterows
        '
        Me.btndeleterows.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_7325), System.Drawing.Image)
        Me.btndeleterows.KeyTip = Global.Resources.My_Resources.Language_Translator.get_values_7364
        Me.btndeleterows.Label = Global.Resources.My_Resources.Language_Translator.get_values_1307
        Me.btndeleterows.Name = Global.Resources.My_Resources.Language_Translator.get_values_7369
        Me.btndeleterows.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_1307
        Me.btndeleterows.ShowImage = True
        Me.btndeleterows.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_7396
        '
        'btncolumns
        '
        Me.btncolumns.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_7716), System.Drawing.Image)
        Me.btncolumns.Label = Global.Resources.My_Resources.Language_Translator.get_values_1281
        Me.btncolumns.Name = Global.Resources.My_Resources.Language_Translator.get_values_7749
        Me.btncolumns.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_1281
        Me.btncolumns.ShowImage = True
        Me.btncolumns.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_7770
        '
        'Separator8
        '
        Me.Separator8.Name = Global.Resources.My_Resources.Language_Translator.get_values_8102
        '
        'btndeleteillustrations
        '
        Me.btndeleteillustrations.Label = Global.Resources.My_Resources.Language_Translator.get_values_2720
        Me.btndeleteillustrations.Name = Global.Resources.My_Resources.Language_Translator.get_values_8123
        Me.btndeleteillustrations.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_2720
        Me.btndeleteillustrations.ShowImage = True
        Me.btndeleteillustrations.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_8168
        '
        'btnDeleteCheckBoxes
        '
        Me.btnDeleteCheckBoxes.Label = Global.Resources.My_Resources.Language_Translator.get_values_6754
        Me.btnDeleteCheckBoxes.Name = Global.Resources.My_Resources.Language_Translator.get_values_8201
        Me.btnDeleteCheckBoxes.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_6754
        Me.btnDeleteCheckBoxes.ShowImage = True
        Me.btnDeleteCheckBoxes.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_8240
        '
        'btnDeleteOptionButtons
        '
        Me.btnDeleteOptionButtons.Label = Global.Resources.My_Resources.Language_Translator.get_values_6997
        Me.btnDeleteOptionButtons.Name = Global.Resources.My_Resources.Language_Translator.get_values_8345
        Me.btnDeleteOptionButtons.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_6997
        Me.btnDeleteOptionButtons.ShowImage = True
        Me.btnDeleteOptionButtons.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_8390
        '
        'Separator9
        '
        Me.Separator9.Name = Global.Resources.My_Resources.Language_Translator.get_values_8501
        '
        'btnRemoveallMacro
        '
        Me.btnRemoveallMacro.Label = Global.Resources.My_Resources.Language_Translator.get_values_4502
        Me.btnRemoveallMacro.Name = Global.Resources.My_Resources.Language_Translator.get_values_8522
        Me.btnRemoveallMacro.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_4969
        Me.btnRemoveallMacro.ShowImage = True
        Me.btnRemoveallMacro.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_8168
        '
        'Separator14
        '
        Me.Separator14.Name = Global.Resources.My_Resources.Language_Translator.get_values_8557
        '
        'mnutext
        '
        Me.mnutext.Dynamic = True
        Me.mnutext.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_8580), System.Drawing.Image)
        Me.mnutext.Items.Add(Me.btnfillbeforeafter)
        Me.mnutext.Items.Add(Me.btnExtractText)
        Me.mnutext.Items.Add(Me.Separator11)
        Me.mnutext.Items.Add(Me.btnremovespaces)
        Me.mnutext.Items.Add(Me.btnremovebyposition)
        Me.mnutext.Items.Add(Me.btncharsnumbers)
        Me.mnutext.Items.Add(Me.Separator10)
        Me.mnutext.Items.Add(Me.btnchangecase)
        Me.mnutext.Items.Add(Me.btnreversetextorder)
        Me.mnutext.Items.Add(Me.Separator5)
        Me.mnutext.Items.Add(Me.btnsplit)
        Me.mnutext.Items.Add(Me.btnmerge)
        Me.mnutext.Items.Add(Me.Separator12)
        Me.mnutext.Items.Add(Me.btnwriteoutamounts)
        Me.mnutext.Label = Global.Resources.My_Resources.Language_Translator.get_values_117
        Me.mnutext.Name = Global.Resources.My_Resources.Language_Translator.get_values_8607
        Me.mnutext.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_117
        Me.mnutext.ShowImage = True
        Me.mnutext.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_4564
        '
        'btnfillbeforeafter
        '
        Me.btnfillbeforeafter.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_8622), System.Drawing.Image)
        Me.btnfillbeforeafter.Label = Global.Resources.My_Resources.Language_Translator.get_values_6513
        Me.btnfillbeforeafter.Name = Global.Resources.My_Resources.Language_Translator.get_values_8671
        Me.btnfillbeforeafter.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_6513
        Me.btnfillbeforeafter.ShowImage = True
        Me.btnfillbeforeafter.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_8708
        '
        'btnExtractText
        '
        Me.btnExtractText.Label = Global.Resources.My_Resources.Language_Translator.get_values_8758
        Me.btnExtractText.Name = Global.Resources.My_Resources.Language_Translator.get_values_8792
        Me.btnExtractText.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_6513
        Me.btnExtractText.ShowImage = True
        Me.btnExtractText.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_8708
        '
        'Separator11
        '
        Me.Separator11.Name = Global.Resources.My_Resources.Language_Translator.get_values_8829
        '
        'btnremovespaces
        '
        Me.btnremovespaces.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_8852), System.Drawing.Image)
        Me.btnremovespaces.Label = Global.Resources.My_Resources.Language_Translator.get_values_6881
        Me.btnremovespaces.Name = Global.Resources.My_Resources.Language_Translator.get_values_8895
        Me.btnremovespaces.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_6881
        Me.btnremovespaces.ShowImage = True
        Me.btnremovespaces.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_8924
        '
        'btnremovebyposition
        '
        Me.btnremovebyposition.Label = Global.Resources.My_Resources.Language_Translator.get_values_6162
        Me.btnremovebyposition.Name = Global.Resources.My_Resources.Language_Translator.get_values_9251
        Me.btnremovebyposition.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_202
        Me.btnremovebyposition.ShowImage = True
        '
        'btncharsnumbers
        '
        Me.btncharsnumbers.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_9280), System.Drawing.Image)
        Me.btncharsnumbers.Label = Global.Resources.My_Resources.Language_Translator.get_values_5291
        Me.btncharsnumbers.Name = Global.Resources.My_Resources.Language_Translator.get_values_9320
        Me.btncharsnumbers.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_9330
        Me.btncharsnumbers.ShowImage = True
        Me.btncharsnumbers.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_9347
        '
        'Separator10
        '
        Me.Separator10.Name = Global.Resources.My_Resources.Language_Translator.get_values_9554
        '
        'btnchangecase
        '
        Me.btnchangecase.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_9577), System.Drawing.Image)
        Me.btnchangecase.Label = Global.Resources.My_Resources.Language_Translator.get_values_5242
        Me.btnchangecase.Name = Global.Resources.My_Resources.Language_Translator.get_values_9616
        Me.btnchangecase.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_5242
        Me.btnchangecase.ShowImage = True
        Me.btnchangecase.SuperTip = resources.GetString(Global.Resources.My_Resources.Language_Translator.get_values_9655)
        '
        'btnreversetextorder
        '
        Me.btnreversetextorder.Label = Global.Resources.My_Resources.Language_Translator.get_values_5730
        Me.btnreversetextorder.Name = Global.Resources.My_Resources.Language_Translator.get_values_9720
        Me.btnreversetextorder.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_205
        Me.btnreversetextorder.ShowImage = True
        '
        'Separator5
        '
        Me.Separator5.Name = Global.Resources.My_Resources.Language_Translator.get_values_9751
        '
        'btnsplit
        '
        Me.btnsplit.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_9772), System.Drawing.Image)
        Me.btnsplit.Label = Global.Resources.My_Resources.Language_Translator.get_values_5281
        Me.btnsplit.Name = Global.Resources.My_Resources.Language_Translator.get_values_9801
        Me.btnsplit.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_5281
        Me.btnsplit.ShowImage = True
        Me.btnsplit.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_9818
        '
        'btnmerge
        '
        Me.btnmerge.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_9982), System.Drawing.Image)
        Me.btnmerge.Label = Global.Resources.My_Resources.Language_Translator.get_values_5278
        Me.btnmerge.Name = Global.Resources.My_Resources.Language_Translator.get_values_10011
        Me.btnmerge.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_5278
        Me.btnmerge.ShowImage = True
        Me.btnmerge.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_10028
        '
        'Separator12
        '
        Me.Separator12.Name = Global.Resources.My_Resources.Language_Translator.get_values_10310
        '
        'btnwriteoutamounts
        '
        Me.btnwriteoutamounts.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_10333), System.Drawing.Image)
        Me.btnwriteoutamounts.Label = Global.Resources.My_Resources.Language_Translator.get_values_5352
        Me.btnwriteoutamounts.Name = Global.Resources.My_Resources.Language_Translator.get_values_10382
        Me.btnwriteoutamounts.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_5352
        Me.btnwriteoutamounts.ShowImage = True
        Me.btnwriteoutamounts.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_10419
        '
        'mnuformat
        '
        Me.mnuformat.Dynamic = True
        Me.mnuformat.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_10444), System.Drawing.Image)
        Me.mnuformat.Items.Add(Me.btnShadeRowColumn)
        Me.mnuformat.Items.Add(Me.Menu4)
        Me.mnuformat.Items.Add(Me.btncolorduplicates)
        Me.mnuformat.Items.Add(Me.btncountbycolor)
        Me.mnuformat.Label = Global.Resources.My_Resources.Language_Translator.get_values_67
        Me.mnuformat.Name = Global.Resources.My_Resources.Language_Translator.get_values_20630
        Me.mnuformat.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_117
        Me.mnuformat.ShowImage = True
        Me.mnuformat.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_8663
        '
        'btnShadeRowColumn
        '
        Me.btnShadeRowColumn.Label = Global.Resources.My_Resources.Language_Translator.get_values_6488
        Me.btnShadeRowColumn.Name = Global.Resources.My_Resources.Language_Translator.get_values_10474
        Me.btnShadeRowColumn.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_20150
        Me.btnShadeRowColumn.ShowImage = True
        Me.btnShadeRowColumn.SuperTip = resources.GetString(Global.Resources.My_Resources.Language_Translator.get_values_10507)
        '
        'Menu4
        '
        Me.Menu4.Dynamic = True
        Me.Menu4.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_10530), System.Drawing.Image)
        Me.Menu4.Items.Add(Me.btncellcolorsadd)
        Me.Menu4.Label = Global.Resources.My_Resources.Language_Translator.get_values_7159
        Me.Menu4.Name = Global.Resources.My_Resources.Language_Translator.get_values_10553
        Me.Menu4.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_7159
        Me.Menu4.ShowImage = True
        Me.Menu4.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_10564
        '
        'btncellcolorsadd
        '
        Me.btncellcolorsadd.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_10908), System.Drawing.Image)
        Me.btncellcolorsadd.Label = Global.Resources.My_Resources.Language_Translator.get_values_1979
        Me.btncellcolorsadd.Name = Global.Resources.My_Resources.Language_Translator.get_values_10952
        Me.btncellcolorsadd.ShowImage = True
        Me.btncellcolorsadd.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_10985
        Me.btncellcolorsadd.Tag = Global.Resources.My_Resources.Language_Translator.get_values_11043
        '
        'btncolorduplicates
        '
        Me.btncolorduplicates.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_11069), System.Drawing.Image)
        Me.btncolorduplicates.Label = Global.Resources.My_Resources.Language_Translator.get_values_7224
        Me.btncolorduplicates.Name = Global.Resources.My_Resources.Language_Translator.get_values_11118
        Me.btncolorduplicates.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_7224
        Me.btncolorduplicates.ShowImage = True
        Me.btncolorduplicates.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_11155
        Me.btncolorduplicates.Tag = Global.Resources.My_Resources.Language_Translator.get_values_11043
        '
        'btncountbycolor
        '
        Me.btncountbycolor.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_11516), System.Drawing.Image)
        Me.btncountbycolor.Label = Global.Resources.My_Resources.Language_Translator.get_values_7293
        Me.btncountbycolor.Name = Global.Resources.My_Resources.Language_Translator.get_values_11563
        Me.btncountbycolor.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_7293
        Me.btncountbycolor.ShowImage = True
        Me.btncountbycolor.SuperTip = resources.GetString(Global.Resources.My_Resources.Language_Translator.get_values_11598)
        Me.btncountbycolor.Tag = Global.Resources.My_Resources.Language_Translator.get_values_11043
        '
        'btncommentsassistant
        '
        Me.btncommentsassistant.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_11651), System.Drawing.Image)
        Me.btncommentsassistant.Label = Global.Resources.My_Resources.Language_Translator.get_values_3562
        Me.btncommentsassistant.Name = Global.Resources.My_Resources.Language_Translator.get_values_11696
        Me.btncommentsassistant.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_3562
        Me.btncommentsassistant.ShowImage = True
        Me.btncommentsassistant.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_11733
        '
        'btnfilter
        '
        Me.btnfilter.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_11966), System.Drawing.Image)
        Me.btnfilter.Label = Global.Resources.My_Resources.Language_Translator.get_values_7075
        Me.btnfilter.Name = Global.Resources.My_Resources.Language_Translator.get_values_12005
        Me.btnfilter.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_7075
        Me.btnfilter.ShowImage = True
        Me.btnfilter.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_12022
        '
        'btnclear
        '
        Me.btnclear.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_12208), System.Drawing.Image)
        Me.btnclear.Label = Global.Resources.My_Resources.Language_Translator.get_values_7115
        Me.btnclear.Name = Global.Resources.My_Resources.Language_Translator.get_values_12241
        Me.btnclear.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_7115
        Me.btnclear.ShowImage = True
        Me.btnclear.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_12264
        '
        'mnuLinks
        '
        Me.mnuLinks.Dynamic = True
        Me.mnuLinks.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_12293), System.Drawing.Image)
        Me.mnuLinks.Items.Add(Me.btnConvertHyperlinks)
        Me.mnuLinks.Items.Add(Me.btnsheetsname)
        Me.mnuLinks.Label = Global.Resources.My_Resources.Language_Translator.get_values_5385
        Me.mnuLinks.Name = Global.Resources.My_Resources.Language_Translator.get_values_12318
        Me.mnuLinks.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_117
        Me.mnuLinks.ShowImage = True
        Me.mnuLinks.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_8663
        '
        'btnConvertHyperlinks
        '
        Me.btnConvertHyperlinks.Label = Global.Resources.My_Resources.Language_Translator.get_values_7322
        Me.btnConvertHyperlinks.Name = Global.Resources.My_Resources.Language_Translator.get_values_12335
        Me.btnConvertHyperlinks.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_20403
        Me.btnConvertHyperlinks.ShowImage = True
        Me.btnConvertHyperlinks.SuperTip = resources.GetString(Global.Resources.My_Resources.Language_Translator.get_values_12368)
        '
        'btnsheetsname
        '
        Me.btnsheetsname.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_12465), System.Drawing.Image)
        Me.btnsheetsname.Label = Global.Resources.My_Resources.Language_Translator.get_values_7585
        Me.btnsheetsname.Name = Global.Resources.My_Resources.Language_Translator.get_values_12486
        Me.btnsheetsname.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_12513
        Me.btnsheetsname.ShowImage = True
        Me.btnsheetsname.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_12534
        '
        'Group10
        '
        Me.Group10.Items.Add(Me.btnexportsheets)
        Me.Group10.Items.Add(Me.btnimportfilesnames)
        Me.Group10.Items.Add(Me.btndeleteblanksheets)
        Me.Group10.Items.Add(Me.btnsortsheets)
        Me.Group10.Label = Global.Resources.My_Resources.Language_Translator.get_values_5504
        Me.Group10.Name = Global.Resources.My_Resources.Language_Translator.get_values_12600
        '
        'btnexportsheets
        '
        Me.btnexportsheets.ControlSize = Global.Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnexportsheets.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_12633), System.Drawing.Image)
        Me.btnexportsheets.Label = Global.Resources.My_Resources.Language_Translator.get_values_7624
        Me.btnexportsheets.Name = Global.Resources.My_Resources.Language_Translator.get_values_12678
        Me.btnexportsheets.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_7624
        Me.btnexportsheets.ShowImage = True
        Me.btnexportsheets.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_12707
        '
        'btnimportfilesnames
        '
        Me.btnimportfilesnames.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_12870), System.Drawing.Image)
        Me.btnimportfilesnames.Label = Global.Resources.My_Resources.Language_Translator.get_values_7646
        Me.btnimportfilesnames.Name = Global.Resources.My_Resources.Language_Translator.get_values_12916
        Me.btnimportfilesnames.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_7646
        Me.btnimportfilesnames.ShowImage = True
        Me.btnimportfilesnames.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_12949
        '
        'btndeleteblanksheets
        '
        Me.btndeleteblanksheets.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_13261), System.Drawing.Image)
        Me.btndeleteblanksheets.Label = Global.Resources.My_Resources.Language_Translator.get_values_7856
        Me.btndeleteblanksheets.Name = Global.Resources.My_Resources.Language_Translator.get_values_13300
        Me.btndeleteblanksheets.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_63
        Me.btndeleteblanksheets.ShowImage = True
        Me.btndeleteblanksheets.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_13333
        '
        'btnsortsheets
        '
        Me.btnsortsheets.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_13522), System.Drawing.Image)
        Me.btnsortsheets.Label = Global.Resources.My_Resources.Language_Translator.get_values_7895
        Me.btnsortsheets.Name = Global.Resources.My_Resources.Language_Translator.get_values_13563
        Me.btnsortsheets.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_13590
        Me.btnsortsheets.ShowImage = True
        Me.btnsortsheets.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_13603
        '
        'Group9
        '
        Me.Group9.Items.Add(Me.btncountsheets)
        Me.Group9.Items.Add(Me.btncountwords)
        Me.Group9.Items.Add(Me.btncountchars)
        Me.Group9.Label = Global.Resources.My_Resources.Language_Translator.get_values_5427
        Me.Group9.Name = Global.Resources.My_Resources.Language_Translator.get_values_13661
        '
        'btncountsheets
        '
        Me.btncountsheets.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_13678), System.Drawing.Image)
        Me.btncountsheets.Label = Global.Resources.My_Resources.Language_Translator.get_values_5504
        Me.btncountsheets.Name = Global.Resources.My_Resources.Language_Translator.get_values_13705
        Me.btncountsheets.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_5504
        Me.btncountsheets.ShowImage = True
        Me.btncountsheets.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_13726
        '
        'btncountwords
        '
        Me.btncountwords.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_13804), System.Drawing.Image)
        Me.btncountwords.Label = Global.Resources.My_Resources.Language_Translator.get_values_7935
        Me.btncountwords.Name = Global.Resources.My_Resources.Language_Translator.get_values_13839
        Me.btncountwords.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_7935
        Me.btncountwords.ShowImage = True
        Me.btncountwords.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_13860
        '
        'btncountchars
        '
        Me.btncountchars.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_13934), System.Drawing.Image)
        Me.btncountchars.Label = Global.Resources.My_Resources.Language_Translator.get_values_7946
        Me.btncountchars.Name = Global.Resources.My_Resources.Language_Translator.get_values_13969
        Me.btncountchars.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_7946
        Me.btncountchars.ShowImage = True
        Me.btncountchars.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_13990
        '
        'Group5
        '
        Me.Group5.Items.Add(Me.btnfunctions)
        Me.Group5.Items.Add(Me.Separator6)
        Me.Group5.Items.Add(Me.btnformulahelper)
        Me.Group5.Label = Global.Resources.My_Resources.Language_Translator.get_values_5089
        Me.Group5.Name = Global.Resources.My_Resources.Language_Translator.get_values_14038
        '
        'btnfunctions
        '
        Me.btnfunctions.ControlSize = Global.Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnfunctions.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_14051), System.Drawing.Image)
        Me.btnfunctions.Label = Global.Resources.My_Resources.Language_Translator.get_values_12536
        Me.btnfunctions.Name = Global.Resources.My_Resources.Language_Translator.get_values_14084
        Me.btnfunctions.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_12536
        Me.btnfunctions.ShowImage = True
        Me.btnfunctions.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_14111
        '
        'Separator6
        '
        Me.Separator6.Name = Global.Resources.My_Resources.Language_Translator.get_values_14445
        '
        'btnformulahelper
        '
        Me.btnformulahelper.ControlSize = Global.Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnformulahelper.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_14466), System.Drawing.Image)
        Me.btnformulahelper.Label = Global.Resources.My_Resources.Language_Translator.get_values_5118
        Me.btnformulahelper.Name = Global.Resources.My_Resources.Language_Translator.get_values_14511
        Me.btnformulahelper.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_5118
        Me.btnformulahelper.ShowImage = True
        Me.btnformulahelper.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_14544
        '
        'Group7
        '
        Me.Group7.Items.Add(Me.btndatacleaning)
        Me.Group7.Label = Global.Resources.My_Resources.Language_Translator.get_values_4029
        Me.Group7.Name = Global.Resources.My_Resources.Language_Translator.get_values_14930
        '
        'btndatacleaning
        '
        Me.btndatacleaning.ControlSize = Global.Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btndatacleaning.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_14943), System.Drawing.Image)
        Me.btndatacleaning.Label = Global.Resources.My_Resources.Language_Translator.get_values_4029
        Me.btndatacleaning.Name = Global.Resources.My_Resources.Language_Translator.get_values_14986
        Me.btndatacleaning.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_4029
        Me.btndatacleaning.ShowImage = True
        Me.btndatacleaning.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_15017
        '
        'Group8
        '
        Me.Group8.Items.Add(Me.btnworksheetscompare)
        Me.Group8.Label = Global.Resources.My_Resources.Language_Translator.get_values_5062
        Me.Group8.Name = Global.Resources.My_Resources.Language_Translator.get_values_15325
        '
        'btnworksheetscompare
        '
        Me.btnworksheetscompare.ControlSize = Global.Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnworksheetscompare.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_15338), System.Drawing.Image)
        Me.btnworksheetscompare.Label = Global.Resources.My_Resources.Language_Translator.get_values_3037
        Me.btnworksheetscompare.Name = Global.Resources.My_Resources.Language_Translator.get_values_15391
        Me.btnworksheetscompare.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_3037
        Me.btnworksheetscompare.ShowImage = True
        Me.btnworksheetscompare.SuperTip = resources.GetString(Global.Resources.My_Resources.Language_Translator.get_values_15420)
        '
        'Group6
        '
        Me.Group6.Items.Add(Me.btnbackup)
        Me.Group6.Items.Add(Me.btnsettings)
        Me.Group6.Items.Add(Me.Menu3)
        Me.Group6.Label = Global.Resources.My_Resources.Language_Translator.get_values_2123
        Me.Group6.Name = Global.Resources.My_Resources.Language_Translator.get_values_15517
        '
        'btnbackup
        '
        Me.btnbackup.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_15530), System.Drawing.Image)
        Me.btnbackup.Label = Global.Resources.My_Resources.Language_Translator.get_values_6266
        Me.btnbackup.Name = Global.Resources.My_Resources.Language_Translator.get_values_15561
        Me.btnbackup.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_6266
        Me.btnbackup.ShowImage = True
        Me.btnbackup.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_15580
        '
        'btnsettings
        '
        Me.btnsettings.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_15778), System.Drawing.Image)
        Me.btnsettings.Label = Global.Resources.My_Resources.Language_Translator.get_values_2123
        Me.btnsettings.Name = Global.Resources.My_Resources.Language_Translator.get_values_15813
        Me.btnsettings.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_2123
        Me.btnsettings.ShowImage = True
        Me.btnsettings.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_15836
        '
        'Menu3
        '
        Me.Menu3.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_15945), System.Drawing.Image)
        Me.Menu3.Items.Add(Me.Menu1)
        Me.Menu3.Items.Add(Me.Separator13)
        Me.Menu3.Items.Add(Me.btnonlinehelp)
        Me.Menu3.Items.Add(Me.btnYTtutorials)
        Me.Menu3.Items.Add(Me.btnshareFB)
        Me.Menu3.Items.Add(Me.btnsharetwitter)
        Me.Menu3.Items.Add(Me.btnsharegoogle)
        Me.Menu3.Items.Add(Me.Separator2)
        Me.Menu3.Items.Add(Me.btnregister)
        Me.Menu3.Items.Add(Me.btnabout)
        Me.Menu3.Label = Global.Resources.My_Resources.Language_Translator.get_values_6618
        Me.Menu3.Name = Global.Resources.My_Resources.Language_Translator.get_values_15968
        Me.Menu3.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_6618
        Me.Menu3.ShowImage = True
        Me.Menu3.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_15979
        '
        'Menu1
        '
        Me.Menu1.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_16094), System.Drawing.Image)
        Me.Menu1.Items.Add(Me.btnarabic)
        Me.Menu1.Items.Add(Me.btnenglish)
        Me.Menu1.Items.Add(Me.btngerman)
        Me.Menu1.Items.Add(Me.btnitalian)
        Me.Menu1.Items.Add(Me.btnspanish)
        Me.Menu1.Label = Global.Resources.My_Resources.Language_Translator.get_values_4079
        Me.Menu1.Name = Global.Resources.My_Resources.Language_Translator.get_values_16117
        Me.Menu1.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_4079
        Me.Menu1.ShowImage = True
        Me.Menu1.SuperTip = Global.Resources.My_Resources.Language_Translator.get_values_16128
        '
        'btnarabic
        '
        Me.btnarabic.Label = Global.Resources.My_Resources.Language_Translator.get_values_16193
        Me.btnarabic.Name = Global.Resources.My_Resources.Language_Translator.get_values_16222
        Me.btnarabic.ShowImage = True
        '
        'btnenglish
        '
        Me.btnenglish.Label = Global.Resources.My_Resources.Language_Translator.get_values_16241
        Me.btnenglish.Name = Global.Resources.My_Resources.Language_Translator.get_values_16256
        Me.btnenglish.ShowImage = True
        '
        'btngerman
        '
        Me.btngerman.Label = Global.Resources.My_Resources.Language_Translator.get_values_16277
        Me.btngerman.Name = Global.Resources.My_Resources.Language_Translator.get_values_16310
        Me.btngerman.ShowImage = True
        '
        'btnitalian
        '
        Me.btnitalian.Label = Global.Resources.My_Resources.Language_Translator.get_values_16329
        Me.btnitalian.Name = Global.Resources.My_Resources.Language_Translator.get_values_16344
        Me.btnitalian.ShowImage = True
        '
        'btnspanish
        '
        Me.btnspanish.Label = Global.Resources.My_Resources.Language_Translator.get_values_16365
        Me.btnspanish.Name = Global.Resources.My_Resources.Language_Translator.get_values_16380
        Me.btnspanish.ShowImage = True
        '
        'Separator13
        '
        Me.Separator13.Name = Global.Resources.My_Resources.Language_Translator.get_values_16401
        '
        'btnonlinehelp
        '
        Me.btnonlinehelp.Label = Global.Resources.My_Resources.Language_Translator.get_values_5394
        Me.btnonlinehelp.Name = Global.Resources.My_Resources.Language_Translator.get_values_16424
        Me.btnonlinehelp.ShowImage = True
        '
        'btnYTtutorials
        '
        Me.btnYTtutorials.Label = Global.Resources.My_Resources.Language_Translator.get_values_16451
        Me.btnYTtutorials.Name = Global.Resources.My_Resources.Language_Translator.get_values_16480
        Me.btnYTtutorials.ShowImage = True
        '
        'btnshareFB
        '
        Me.btnshareFB.Label = Global.Resources.My_Resources.Language_Translator.get_values_2021
        Me.btnshareFB.Name = Global.Resources.My_Resources.Language_Translator.get_values_16513
        Me.btnshareFB.ShowImage = True
        '
        'btnsharetwitter
        '
        Me.btnsharetwitter.Label = Global.Resources.My_Resources.Language_Translator.get_values_2036
        Me.btnsharetwitter.Name = Global.Resources.My_Resources.Language_Translator.get_values_16542
        Me.btnsharetwitter.ShowImage = True
        '
        'btnsharegoogle
        '
        Me.btnsharegoogle.Label = Global.Resources.My_Resources.Language_Translator.get_values_2045
        Me.btnsharegoogle.Name = Global.Resources.My_Resources.Language_Translator.get_values_16573
        Me.btnsharegoogle.ShowImage = True
        '
        'Separator2
        '
        Me.Separator2.Name = Global.Resources.My_Resources.Language_Translator.get_values_16598
        '
        'btnregister
        '
        Me.btnregister.Label = Global.Resources.My_Resources.Language_Translator.get_values_6459
        Me.btnregister.Name = Global.Resources.My_Resources.Language_Translator.get_values_8574
        Me.btnregister.ShowImage = True
        '
        'btnabout
        '
        Me.btnabout.Label = Global.Resources.My_Resources.Language_Translator.get_values_6538
        Me.btnabout.Name = Global.Resources.My_Resources.Language_Translator.get_values_16621
        Me.btnabout.ShowImage = True
        '
        'Tab1
        '
        Me.Tab1.ControlId.ControlIdType = Global.Microsoft.Office.Tools.Ribbon.RibbonControlIdType.Office
        Me.Tab1.ControlId.OfficeId = Global.Resources.My_Resources.Language_Translator.get_values_16638
        Me.Tab1.Groups.Add(Me.Group2)
        Me.Tab1.Label = Global.Resources.My_Resources.Language_Translator.get_values_16638
        Me.Tab1.Name = Global.Resources.My_Resources.Language_Translator.get_values_16653
        '
        'Group2
        '
        Me.Group2.Items.Add(Me.mnuFavorites1)
        Me.Group2.Label = Global.Resources.My_Resources.Language_Translator.get_values_247
        Me.Group2.Name = Global.Resources.My_Resources.Language_Translator.get_values_16662
        Me.Group2.Position = Me.Factory.RibbonPosition.BeforeOfficeId(Global.Resources.My_Resources.Language_Translator.get_values_16675)
        '
        'mnuFavorites1
        '
        Me.mnuFavorites1.ControlSize = Global.Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.mnuFavorites1.Dynamic = True
        Me.mnuFavorites1.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_16704), System.Drawing.Image)
        Me.mnuFavorites1.Items.Add(Me.btnFavorites1)
        Me.mnuFavorites1.Items.Add(Me.Separator16)
        Me.mnuFavorites1.Label = Global.Resources.My_Resources.Language_Translator.get_values_222
        Me.mnuFavorites1.Name = Global.Resources.My_Resources.Language_Translator.get_values_16743
        Me.mnuFavorites1.ShowImage = True
        '
        'btnFavorites1
        '
        Me.btnFavorites1.Label = Global.Resources.My_Resources.Language_Translator.get_values_1946
        Me.btnFavorites1.Name = Global.Resources.My_Resources.Language_Translator.get_values_16772
        Me.btnFavorites1.ShowImage = True
        '
        'Separator16
        '
        Me.Separator16.Name = Global.Resources.My_Resources.Language_Translator.get_values_16816
        '
        'btnexportsheets5
        '
        Me.btnexportsheets5.Image = CType(resources.GetObject(Global.Resources.My_Resources.Language_Translator.get_values_16839), System.Drawing.Image)
        Me.btnexportsheets5.Label = Global.Resources.My_Resources.Language_Translator.get_values_16857
        Me.btnexportsheets5.Name = Global.Resources.My_Resources.Language_Translator.get_values_16876
        Me.btnexportsheets5.ScreenTip = Global.Resources.My_Resources.Language_Translator.get_values_16899
        Me.btnexportsheets5.ShowImage = True
        '
        'Ribbon1
        '
        Me.Name = Global.Resources.My_Resources.Language_Translator.get_values_16040
        Me.RibbonType = Global.Resources.My_Resources.Language_Translator.get_values_16922
        Me.Tabs.Add(Me.TDH)
        Me.Tabs.Add(Me.Tab1)
        Me.TDH.ResumeLayout(False)
        Me.TDH.PerformLayout()
        Me.Group3.ResumeLayout(False)
        Me.Group3.PerformLayout()
        Me.Group4.ResumeLayout(False)
        Me.Group4.PerformLayout()
        Me.Group1.ResumeLayout(False)
        Me.Group1.PerformLayout()
        Me.Group10.ResumeLayout(False)
        Me.Group10.PerformLayout()
        Me.Group9.ResumeLayout(False)
        Me.Group9.PerformLayout()
        Me.Group5.ResumeLayout(False)
        Me.Group5.PerformLayout()
        Me.Group7.ResumeLayout(False)
        Me.Group7.PerformLayout()
        Me.Group8.ResumeLayout(False)
        Me.Group8.PerformLayout()
        Me.Group6.ResumeLayout(False)
        Me.Group6.PerformLayout()
        Me.Tab1.ResumeLayout(False)
        Me.Tab1.PerformLayout()
        Me.Group2.ResumeLayout(False)
        Me.Group2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
