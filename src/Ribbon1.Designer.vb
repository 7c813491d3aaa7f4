Partial Public Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Ribbon1))
        Me.TDH = Me.Factory.CreateRibbonTab()
        Me.Group3 = Me.Factory.CreateRibbonGroup()
        Me.mnuFavorites = Me.Factory.CreateRibbonMenu()
        Me.btnFavorites = Me.Factory.CreateRibbonButton()
        Me.Separator15 = Me.Factory.CreateRibbonSeparator()
        Me.Group4 = Me.Factory.CreateRibbonGroup()
        Me.btnnavigation = Me.Factory.CreateRibbonButton()
        Me.Separator1 = Me.Factory.CreateRibbonSeparator()
        Me.btnworkarea = Me.Factory.CreateRibbonButton()
        Me.btnreadinglayout = Me.Factory.CreateRibbonToggleButton()
        Me.btnrowtocolumn = Me.Factory.CreateRibbonButton()
        Me.Group1 = Me.Factory.CreateRibbonGroup()
        Me.mnuselect = Me.Factory.CreateRibbonMenu()
        Me.btnselectrange = Me.Factory.CreateRibbonButton()
        Me.btnselectlastrow = Me.Factory.CreateRibbonButton()
        Me.btnselectlastcolumn = Me.Factory.CreateRibbonButton()
        Me.btnselectmerge = Me.Factory.CreateRibbonButton()
        Me.Separator3 = Me.Factory.CreateRibbonSeparator()
        Me.btnSelectInterval = Me.Factory.CreateRibbonButton()
        Me.btnSelectSpecificCells = Me.Factory.CreateRibbonButton()
        Me.mnuinsert = Me.Factory.CreateRibbonMenu()
        Me.btnInsertTitleRows = Me.Factory.CreateRibbonButton()
        Me.btninsertempty = Me.Factory.CreateRibbonButton()
        Me.btnrandomgenerator = Me.Factory.CreateRibbonButton()
        Me.Separator4 = Me.Factory.CreateRibbonSeparator()
        Me.btncalendarshow = Me.Factory.CreateRibbonButton()
        Me.btnFillBlankCells = Me.Factory.CreateRibbonButton()
        Me.Separator7 = Me.Factory.CreateRibbonSeparator()
        Me.btnInsertCheckBoxes = Me.Factory.CreateRibbonButton()
        Me.btnInsertOptionButtons = Me.Factory.CreateRibbonButton()
        Me.btnBarcode = Me.Factory.CreateRibbonButton()
        Me.mnudelete = Me.Factory.CreateRibbonMenu()
        Me.btndeleterows = Me.Factory.CreateRibbonButton()
        Me.btncolumns = Me.Factory.CreateRibbonButton()
        Me.Separator8 = Me.Factory.CreateRibbonSeparator()
        Me.btndeleteillustrations = Me.Factory.CreateRibbonButton()
        Me.btnDeleteCheckBoxes = Me.Factory.CreateRibbonButton()
        Me.btnDeleteOptionButtons = Me.Factory.CreateRibbonButton()
        Me.Separator9 = Me.Factory.CreateRibbonSeparator()
        Me.btnRemoveallMacro = Me.Factory.CreateRibbonButton()
        Me.Separator14 = Me.Factory.CreateRibbonSeparator()
        Me.mnutext = Me.Factory.CreateRibbonMenu()
        Me.btnfillbeforeafter = Me.Factory.CreateRibbonButton()
        Me.btnExtractText = Me.Factory.CreateRibbonButton()
        Me.Separator11 = Me.Factory.CreateRibbonSeparator()
        Me.btnremovespaces = Me.Factory.CreateRibbonButton()
        Me.btnremovebyposition = Me.Factory.CreateRibbonButton()
        Me.btncharsnumbers = Me.Factory.CreateRibbonButton()
        Me.Separator10 = Me.Factory.CreateRibbonSeparator()
        Me.btnchangecase = Me.Factory.CreateRibbonButton()
        Me.btnreversetextorder = Me.Factory.CreateRibbonButton()
        Me.Separator5 = Me.Factory.CreateRibbonSeparator()
        Me.btnsplit = Me.Factory.CreateRibbonButton()
        Me.btnmerge = Me.Factory.CreateRibbonButton()
        Me.Separator12 = Me.Factory.CreateRibbonSeparator()
        Me.btnwriteoutamounts = Me.Factory.CreateRibbonButton()
        Me.mnuformat = Me.Factory.CreateRibbonMenu()
        Me.btnShadeRowColumn = Me.Factory.CreateRibbonButton()
        Me.Menu4 = Me.Factory.CreateRibbonMenu()
        Me.btncellcolorsadd = Me.Factory.CreateRibbonButton()
        Me.btncolorduplicates = Me.Factory.CreateRibbonButton()
        Me.btncountbycolor = Me.Factory.CreateRibbonButton()
        Me.btncommentsassistant = Me.Factory.CreateRibbonButton()
        Me.btnfilter = Me.Factory.CreateRibbonButton()
        Me.btnclear = Me.Factory.CreateRibbonButton()
        Me.mnuLinks = Me.Factory.CreateRibbonMenu()
        Me.btnConvertHyperlinks = Me.Factory.CreateRibbonButton()
        Me.btnsheetsname = Me.Factory.CreateRibbonButton()
        Me.Group10 = Me.Factory.CreateRibbonGroup()
        Me.btnexportsheets = Me.Factory.CreateRibbonButton()
        Me.btnimportfilesnames = Me.Factory.CreateRibbonButton()
        Me.btndeleteblanksheets = Me.Factory.CreateRibbonButton()
        Me.btnsortsheets = Me.Factory.CreateRibbonButton()
        Me.Group9 = Me.Factory.CreateRibbonGroup()
        Me.btncountsheets = Me.Factory.CreateRibbonButton()
        Me.btncountwords = Me.Factory.CreateRibbonButton()
        Me.btncountchars = Me.Factory.CreateRibbonButton()
        Me.Group5 = Me.Factory.CreateRibbonGroup()
        Me.btnfunctions = Me.Factory.CreateRibbonButton()
        Me.Separator6 = Me.Factory.CreateRibbonSeparator()
        Me.btnformulahelper = Me.Factory.CreateRibbonButton()
        Me.Group7 = Me.Factory.CreateRibbonGroup()
        Me.btndatacleaning = Me.Factory.CreateRibbonButton()
        Me.Group8 = Me.Factory.CreateRibbonGroup()
        Me.btnworksheetscompare = Me.Factory.CreateRibbonButton()
        Me.btnlistscompare = Me.Factory.CreateRibbonButton()
        Me.Group6 = Me.Factory.CreateRibbonGroup()
        Me.btnbackup = Me.Factory.CreateRibbonButton()
        Me.btnsettings = Me.Factory.CreateRibbonButton()
        Me.Menu3 = Me.Factory.CreateRibbonMenu()
        Me.Menu1 = Me.Factory.CreateRibbonMenu()
        Me.btnarabic = Me.Factory.CreateRibbonButton()
        Me.btnenglish = Me.Factory.CreateRibbonButton()
        Me.btngerman = Me.Factory.CreateRibbonButton()
        Me.btnitalian = Me.Factory.CreateRibbonButton()
        Me.btnspanish = Me.Factory.CreateRibbonButton()
        Me.btnfrench = Me.Factory.CreateRibbonButton()
        Me.btnportuguese = Me.Factory.CreateRibbonButton()
        Me.btnchinese = Me.Factory.CreateRibbonButton()
        Me.btnjapanese = Me.Factory.CreateRibbonButton()
        Me.btnrussian = Me.Factory.CreateRibbonButton()
        Me.Separator13 = Me.Factory.CreateRibbonSeparator()
        Me.btnonlinehelp = Me.Factory.CreateRibbonButton()
        Me.btnYTtutorials = Me.Factory.CreateRibbonButton()
        Me.btnshareFB = Me.Factory.CreateRibbonButton()
        Me.btnsharetwitter = Me.Factory.CreateRibbonButton()
        Me.btnsharegoogle = Me.Factory.CreateRibbonButton()
        Me.Separator2 = Me.Factory.CreateRibbonSeparator()
        Me.btnCheckUpdate = Me.Factory.CreateRibbonButton()
        Me.btnregister = Me.Factory.CreateRibbonButton()
        Me.btnabout = Me.Factory.CreateRibbonButton()
        Me.Tab1 = Me.Factory.CreateRibbonTab()
        Me.Group2 = Me.Factory.CreateRibbonGroup()
        Me.mnuFavorites1 = Me.Factory.CreateRibbonMenu()
        Me.btnFavorites1 = Me.Factory.CreateRibbonButton()
        Me.Separator16 = Me.Factory.CreateRibbonSeparator()
        Me.btnexportsheets5 = Me.Factory.CreateRibbonButton()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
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
        Me.TDH.KeyTip = "CDK"
        Me.TDH.Label = "DOSE"
        Me.TDH.Name = "TDH"
        '
        'Group3
        '
        Me.Group3.Items.Add(Me.mnuFavorites)
        Me.Group3.Label = "Dose Favorites"
        Me.Group3.Name = "Group3"
        '
        'mnuFavorites
        '
        Me.mnuFavorites.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.mnuFavorites.Dynamic = True
        Me.mnuFavorites.Image = CType(resources.GetObject("mnuFavorites.Image"), System.Drawing.Image)
        Me.mnuFavorites.Items.Add(Me.btnFavorites)
        Me.mnuFavorites.Items.Add(Me.Separator15)
        Me.mnuFavorites.Label = "Favorites"
        Me.mnuFavorites.Name = "mnuFavorites"
        Me.mnuFavorites.ShowImage = True
        '
        'btnFavorites
        '
        Me.btnFavorites.Label = "Add Favorites..."
        Me.btnFavorites.Name = "btnFavorites"
        Me.btnFavorites.ShowImage = True
        '
        'Separator15
        '
        Me.Separator15.Name = "Separator15"
        '
        'Group4
        '
        Me.Group4.Items.Add(Me.btnnavigation)
        Me.Group4.Items.Add(Me.Separator1)
        Me.Group4.Items.Add(Me.btnworkarea)
        Me.Group4.Items.Add(Me.btnreadinglayout)
        Me.Group4.Items.Add(Me.btnrowtocolumn)
        Me.Group4.Label = "View"
        Me.Group4.Name = "Group4"
        '
        'btnnavigation
        '
        Me.btnnavigation.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnnavigation.Image = CType(resources.GetObject("btnnavigation.Image"), System.Drawing.Image)
        Me.btnnavigation.KeyTip = "Y3"
        Me.btnnavigation.Label = "Navigation"
        Me.btnnavigation.Name = "btnnavigation"
        Me.btnnavigation.ScreenTip = "Navigation"
        Me.btnnavigation.ShowImage = True
        Me.btnnavigation.SuperTip = resources.GetString("btnnavigation.SuperTip")
        '
        'Separator1
        '
        Me.Separator1.Name = "Separator1"
        '
        'btnworkarea
        '
        Me.btnworkarea.Image = CType(resources.GetObject("btnworkarea.Image"), System.Drawing.Image)
        Me.btnworkarea.Label = "Work Area"
        Me.btnworkarea.Name = "btnworkarea"
        Me.btnworkarea.ScreenTip = "Work Area"
        Me.btnworkarea.ShowImage = True
        Me.btnworkarea.SuperTip = "View your sheet as:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "1- Full screen." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2-" & _
    " Show or hide ribbon." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3- Show or hide formula bar." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "4- Show o" & _
    "r hide Status bar." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "5- Return to original view." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'btnreadinglayout
        '
        Me.btnreadinglayout.Image = CType(resources.GetObject("btnreadinglayout.Image"), System.Drawing.Image)
        Me.btnreadinglayout.Label = "Reading Layout"
        Me.btnreadinglayout.Name = "btnreadinglayout"
        Me.btnreadinglayout.ScreenTip = "Reading Layout"
        Me.btnreadinglayout.ShowImage = True
        Me.btnreadinglayout.SuperTip = "Reading layout helps you to highlight selected cell to be easily viewed , it will" & _
    " highlights the cell column and row and target the selected cell" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'btnrowtocolumn
        '
        Me.btnrowtocolumn.Image = CType(resources.GetObject("btnrowtocolumn.Image"), System.Drawing.Image)
        Me.btnrowtocolumn.Label = "Row to Column"
        Me.btnrowtocolumn.Name = "btnrowtocolumn"
        Me.btnrowtocolumn.ScreenTip = "Row to Column"
        Me.btnrowtocolumn.ShowImage = True
        Me.btnrowtocolumn.SuperTip = "- View your row in 2 elegant columns to be easy to view and read." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- 1st colu" & _
    "mn shows the headers, 2nd column shows the row values." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Ability to pr" & _
    "int and save to text file" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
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
        Me.Group1.KeyTip = "C"
        Me.Group1.Label = "Editing"
        Me.Group1.Name = "Group1"
        '
        'mnuselect
        '
        Me.mnuselect.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.mnuselect.Dynamic = True
        Me.mnuselect.Image = CType(resources.GetObject("mnuselect.Image"), System.Drawing.Image)
        Me.mnuselect.Items.Add(Me.btnselectrange)
        Me.mnuselect.Items.Add(Me.btnselectlastrow)
        Me.mnuselect.Items.Add(Me.btnselectlastcolumn)
        Me.mnuselect.Items.Add(Me.btnselectmerge)
        Me.mnuselect.Items.Add(Me.Separator3)
        Me.mnuselect.Items.Add(Me.btnSelectInterval)
        Me.mnuselect.Items.Add(Me.btnSelectSpecificCells)
        Me.mnuselect.Label = "Select"
        Me.mnuselect.Name = "mnuselect"
        Me.mnuselect.ScreenTip = "Select"
        Me.mnuselect.ShowImage = True
        Me.mnuselect.SuperTip = "A collection of tools make the selection of various items easier."
        '
        'btnselectrange
        '
        Me.btnselectrange.Label = "Select Used Range"
        Me.btnselectrange.Name = "btnselectrange"
        Me.btnselectrange.ScreenTip = "Select Used Range"
        Me.btnselectrange.ShowImage = True
        Me.btnselectrange.SuperTip = "Select used range starting from selected cell easily with one click" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'btnselectlastrow
        '
        Me.btnselectlastrow.Label = "Extend selection to the last used row"
        Me.btnselectlastrow.Name = "btnselectlastrow"
        Me.btnselectlastrow.ScreenTip = "Extend selection to the last used row"
        Me.btnselectlastrow.ShowImage = True
        Me.btnselectlastrow.SuperTip = "This utility will extend your selected range to the last used row on your workshe" & _
    "et. This way you can easily extend your selection without having to scroll down."
        '
        'btnselectlastcolumn
        '
        Me.btnselectlastcolumn.Label = "Extend selection to the last used column"
        Me.btnselectlastcolumn.Name = "btnselectlastcolumn"
        Me.btnselectlastcolumn.ScreenTip = "Extend selection to the last used column"
        Me.btnselectlastcolumn.ShowImage = True
        Me.btnselectlastcolumn.SuperTip = "This utility will extend your selected range to the last used column on your work" & _
    "sheet. This way you can easily extend your selection without having to scroll rig" & _
    "ht."
        '
        'btnselectmerge
        '
        Me.btnselectmerge.Label = "Select Merged Cells"
        Me.btnselectmerge.Name = "btnselectmerge"
        Me.btnselectmerge.ScreenTip = "Select Merged Cells"
        Me.btnselectmerge.ShowImage = True
        Me.btnselectmerge.SuperTip = "Select all merged cells in a range with one click. Please just select a range and" & _
    " click ""Select Merged Cells"", then all merged cells in this range will be select" & _
    "ed."
        '
        'Separator3
        '
        Me.Separator3.Name = "Separator3"
        '
        'btnSelectInterval
        '
        Me.btnSelectInterval.Label = "Select Interval Rows / Columns"
        Me.btnSelectInterval.Name = "btnSelectInterval"
        Me.btnSelectInterval.ScreenTip = "Select Interval Rows / Columns"
        Me.btnSelectInterval.ShowImage = True
        Me.btnSelectInterval.SuperTip = "This utility allows you to quickly select specific number of rows or columns at " & _
    "a specified interval."
        '
        'btnSelectSpecificCells
        '
        Me.btnSelectSpecificCells.Label = "Select Specific Cells"
        Me.btnSelectSpecificCells.Name = "btnSelectSpecificCells"
        Me.btnSelectSpecificCells.ScreenTip = "Select Specific Cells"
        Me.btnSelectSpecificCells.ShowImage = True
        Me.btnSelectSpecificCells.SuperTip = "This tool selects cells or entire row from a specified range that meet certain cr" & _
    "iteria. Once selected, you can apply other operations (such as, formatting or del" & _
    "ete) to the cells or entire row."
        '
        'mnuinsert
        '
        Me.mnuinsert.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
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
        Me.mnuinsert.Items.Add(Me.btnBarcode)
        Me.mnuinsert.Label = "Insert"
        Me.mnuinsert.Name = "mnuinsert"
        Me.mnuinsert.ScreenTip = "Insert"
        Me.mnuinsert.ShowImage = True
        Me.mnuinsert.SuperTip = "Insertion Tools"
        '
        'btnInsertTitleRows
        '
        Me.btnInsertTitleRows.Image = CType(resources.GetObject("btnInsertTitleRows.Image"), System.Drawing.Image)
        Me.btnInsertTitleRows.Label = "Insert Title Rows..."
        Me.btnInsertTitleRows.Name = "btnInsertTitleRows"
        Me.btnInsertTitleRows.ScreenTip = "Insert Title Rows"
        Me.btnInsertTitleRows.ShowImage = True
        Me.btnInsertTitleRows.SuperTip = "Sometime we may need to add a title for each row, such as Salary bill. This util" & _
    "ity can quickly insert titles for rows."
        '
        'btninsertempty
        '
        Me.btninsertempty.Image = CType(resources.GetObject("btninsertempty.Image"), System.Drawing.Image)
        Me.btninsertempty.Label = "Insert Blank Rows and Columns"
        Me.btninsertempty.Name = "btninsertempty"
        Me.btninsertempty.ScreenTip = "Insert Blank Rows and Columns"
        Me.btninsertempty.ShowImage = True
        Me.btninsertempty.SuperTip = "Insert:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Multi empty rows." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Multi empty columns" & _
    "." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'btnrandomgenerator
        '
        Me.btnrandomgenerator.Image = CType(resources.GetObject("btnrandomgenerator.Image"), System.Drawing.Image)
        Me.btnrandomgenerator.Label = "Insert Random Data"
        Me.btnrandomgenerator.Name = "btnrandomgenerator"
        Me.btnrandomgenerator.ScreenTip = "Insert Random Data"
        Me.btnrandomgenerator.ShowImage = True
        Me.btnrandomgenerator.SuperTip = "Randomly generate numbers, string, date, boolean, custom list, ability to generat" & _
    "e unique values and much more." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Separator4
        '
        Me.Separator4.Name = "Separator4"
        '
        'btncalendarshow
        '
        Me.btncalendarshow.Image = CType(resources.GetObject("btncalendarshow.Image"), System.Drawing.Image)
        Me.btncalendarshow.Label = "Date Picker"
        Me.btncalendarshow.Name = "btncalendarshow"
        Me.btncalendarshow.ScreenTip = "Date Picker"
        Me.btncalendarshow.ShowImage = True
        Me.btncalendarshow.SuperTip = "Insert date easily to selected cells with ability to choose your own date time f" & _
    "ormat." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'btnFillBlankCells
        '
        Me.btnFillBlankCells.Image = CType(resources.GetObject("btnFillBlankCells.Image"), System.Drawing.Image)
        Me.btnFillBlankCells.Label = "Fill Blank Cells..."
        Me.btnFillBlankCells.Name = "btnFillBlankCells"
        Me.btnFillBlankCells.ScreenTip = "Fill Blank Cells"
        Me.btnFillBlankCells.ShowImage = True
        Me.btnFillBlankCells.SuperTip = "This utility can quickly fill the blank cells as follows:"
        '
        'Separator7
        '
        Me.Separator7.Name = "Separator7"
        '
        'btnInsertCheckBoxes
        '
        Me.btnInsertCheckBoxes.Image = CType(resources.GetObject("btnInsertCheckBoxes.Image"), System.Drawing.Image)
        Me.btnInsertCheckBoxes.Label = "Batch Insert Or Delete Check Boxes"
        Me.btnInsertCheckBoxes.Name = "btnInsertCheckBoxes"
        Me.btnInsertCheckBoxes.ScreenTip = "Batch Insert Or Delete Check Boxes"
        Me.btnInsertCheckBoxes.ShowImage = True
        Me.btnInsertCheckBoxes.SuperTip = "Batch insert or delete check boxes of each cell of the selected range with one cl" & _
    "ick, at the meanwhile, it will convert the cell contents of check boxes."
        '
        'btnInsertOptionButtons
        '
        Me.btnInsertOptionButtons.Image = CType(resources.GetObject("btnInsertOptionButtons.Image"), System.Drawing.Image)
        Me.btnInsertOptionButtons.Label = "Batch Insert Or Delete Option Buttons"
        Me.btnInsertOptionButtons.Name = "btnInsertOptionButtons"
        Me.btnInsertOptionButtons.ScreenTip = "Batch Insert Or Delete Option Buttons"
        Me.btnInsertOptionButtons.ShowImage = True
        Me.btnInsertOptionButtons.SuperTip = "Batch insert or delete option buttons of each cell of the selected range with one" & _
    " click, at the meanwhile, it will convert the cell contents of option buttons."
        '
        'btnBarcode
        '
        Me.btnBarcode.Image = My.Resources.Resources.barcode1
        Me.btnBarcode.Label = "Insert Barcode"
        Me.btnBarcode.Name = "btnBarcode"
        Me.btnBarcode.ScreenTip = "Insert Barcode"
        Me.btnBarcode.ShowImage = True
        Me.btnBarcode.SuperTip = "Generate and insert various types of barcodes (Code128, EAN, UPC, QR Code) from se" & _
    "lected data ranges."
        '
        'mnudelete
        '
        Me.mnudelete.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.mnudelete.Dynamic = True
        Me.mnudelete.Items.Add(Me.btndeleterows)
        Me.mnudelete.Items.Add(Me.btncolumns)
        Me.mnudelete.Items.Add(Me.Separator8)
        Me.mnudelete.Items.Add(Me.btndeleteillustrations)
        Me.mnudelete.Items.Add(Me.btnDeleteCheckBoxes)
        Me.mnudelete.Items.Add(Me.btnDeleteOptionButtons)
        Me.mnudelete.Items.Add(Me.Separator9)
        Me.mnudelete.Items.Add(Me.btnRemoveallMacro)
        Me.mnudelete.Label = "Delete"
        Me.mnudelete.Name = "mnudelete"
        Me.mnudelete.ScreenTip = "Delete"
        Me.mnudelete.ShowImage = True
        Me.mnudelete.SuperTip = "Deletion Tools"
        '
        'btndeleterows
        '
        Me.btndeleterows.Image = CType(resources.GetObject("btndeleterows.Image"), System.Drawing.Image)
        Me.btndeleterows.KeyTip = "Y8"
        Me.btndeleterows.Label = "Color / Delete Rows"
        Me.btndeleterows.Name = "btndeleterows"
        Me.btndeleterows.ScreenTip = "Color / Delete Rows"
        Me.btndeleterows.ShowImage = True
        Me.btndeleterows.SuperTip = "Color or delete:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Entire blank rows." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Rows of at least one blank cell." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- " & _
    "Rows with specific value you pick." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Exactly identical rows." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Hidden rows." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'btncolumns
        '
        Me.btncolumns.Image = CType(resources.GetObject("btncolumns.Image"), System.Drawing.Image)
        Me.btncolumns.Label = "Delete Columns"
        Me.btncolumns.Name = "btncolumns"
        Me.btncolumns.ScreenTip = "Delete Columns"
        Me.btncolumns.ShowImage = True
        Me.btncolumns.SuperTip = "Delete:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Entire blank columns." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Columns of at least one blank cell." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- " & _
    "Columns with specific value you pick." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Exactly identical columns." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Hidden columns." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Separator8
        '
        Me.Separator8.Name = "Separator8"
        '
        'btndeleteillustrations
        '
        Me.btndeleteillustrations.Label = "Delete Illustrations and Objects"
        Me.btndeleteillustrations.Name = "btndeleteillustrations"
        Me.btndeleteillustrations.ScreenTip = "Delete Illustrations and Objects"
        Me.btndeleteillustrations.ShowImage = True
        Me.btndeleteillustrations.SuperTip = "1. Delete Charts"
        '
        'btnDeleteCheckBoxes
        '
        Me.btnDeleteCheckBoxes.Label = "Batch Delete Check Boxes"
        Me.btnDeleteCheckBoxes.Name = "btnDeleteCheckBoxes"
        Me.btnDeleteCheckBoxes.ScreenTip = "Batch Delete Check Boxes"
        Me.btnDeleteCheckBoxes.ShowImage = True
        Me.btnDeleteCheckBoxes.SuperTip = "Delete all check boxes in a selection with one click"
        '
        'btnDeleteOptionButtons
        '
        Me.btnDeleteOptionButtons.Label = "Batch Delete Option Buttons"
        Me.btnDeleteOptionButtons.Name = "btnDeleteOptionButtons"
        Me.btnDeleteOptionButtons.ScreenTip = "Batch Delete Option Buttons"
        Me.btnDeleteOptionButtons.ShowImage = True
        Me.btnDeleteOptionButtons.SuperTip = "Delete all option buttons in a selection with one click"
        '
        'Separator9
        '
        Me.Separator9.Name = "Separator9"
        '
        'btnRemoveallMacro
        '
        Me.btnRemoveallMacro.Label = "Remove All Macros..."
        Me.btnRemoveallMacro.Name = "btnRemoveallMacro"
        Me.btnRemoveallMacro.ScreenTip = "Remove All Macros"
        Me.btnRemoveallMacro.ShowImage = True
        Me.btnRemoveallMacro.SuperTip = "1. Delete Charts"
        '
        'Separator14
        '
        Me.Separator14.Name = "Separator14"
        '
        'mnutext
        '
        Me.mnutext.Dynamic = True
        Me.mnutext.Image = CType(resources.GetObject("mnutext.Image"), System.Drawing.Image)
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
        Me.mnutext.Label = "Text"
        Me.mnutext.Name = "mnutext"
        Me.mnutext.ScreenTip = "Text"
        Me.mnutext.ShowImage = True
        Me.mnutext.SuperTip = "Text Tools"
        '
        'btnfillbeforeafter
        '
        Me.btnfillbeforeafter.Image = CType(resources.GetObject("btnfillbeforeafter.Image"), System.Drawing.Image)
        Me.btnfillbeforeafter.Label = "Add Text..."
        Me.btnfillbeforeafter.Name = "btnfillbeforeafter"
        Me.btnfillbeforeafter.ScreenTip = "Add Text..."
        Me.btnfillbeforeafter.ShowImage = True
        Me.btnfillbeforeafter.SuperTip = "With this utility, you can quickly add specified text before first character, aft" & _
    "er last character or at specified position of text string in a cell."
        '
        'btnExtractText
        '
        Me.btnExtractText.Label = "Extract Text..."
        Me.btnExtractText.Name = "btnExtractText"
        Me.btnExtractText.ScreenTip = "Add Text..."
        Me.btnExtractText.ShowImage = True
        Me.btnExtractText.SuperTip = "With this utility, you can quickly add specified text before first character, aft" & _
    "er last character or at specified position of text string in a cell."
        '
        'Separator11
        '
        Me.Separator11.Name = "Separator11"
        '
        'btnremovespaces
        '
        Me.btnremovespaces.Image = CType(resources.GetObject("btnremovespaces.Image"), System.Drawing.Image)
        Me.btnremovespaces.Label = "Trim Spaces"
        Me.btnremovespaces.Name = "btnremovespaces"
        Me.btnremovespaces.ScreenTip = "Trim Spaces"
        Me.btnremovespaces.ShowImage = True
        Me.btnremovespaces.SuperTip = "Trim spaces from:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Leading (spaces at the begining of cell value)." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Trailing (spaces at the end of cell value)." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Extra (Convert 2 or " & _
    "more spaces into 1 space)." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- All spaces." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'btnremovebyposition
        '
        Me.btnremovebyposition.Label = "Remove by Position..."
        Me.btnremovebyposition.Name = "btnremovebyposition"
        Me.btnremovebyposition.ScreenTip = "Remove by Position"
        Me.btnremovebyposition.ShowImage = True
        '
        'btncharsnumbers
        '
        Me.btncharsnumbers.Image = CType(resources.GetObject("btncharsnumbers.Image"), System.Drawing.Image)
        Me.btncharsnumbers.Label = "Remove Characters..."
        Me.btncharsnumbers.Name = "btncharsnumbers"
        Me.btncharsnumbers.ScreenTip = "Remove Text / Numbers"
        Me.btncharsnumbers.ShowImage = True
        Me.btncharsnumbers.SuperTip = "Remove from selected cells:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Only characters." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "-" & _
    " Only numbers." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Only symbols." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Separator10
        '
        Me.Separator10.Name = "Separator10"
        '
        'btnchangecase
        '
        Me.btnchangecase.Image = CType(resources.GetObject("btnchangecase.Image"), System.Drawing.Image)
        Me.btnchangecase.Label = "Change Case"
        Me.btnchangecase.Name = "btnchangecase"
        Me.btnchangecase.ScreenTip = "Change Case"
        Me.btnchangecase.ShowImage = True
        Me.btnchangecase.SuperTip = resources.GetString("btnchangecase.SuperTip")
        '
        'btnreversetextorder
        '
        Me.btnreversetextorder.Label = "Reverse Text Order..."
        Me.btnreversetextorder.Name = "btnreversetextorder"
        Me.btnreversetextorder.ScreenTip = "Reverse Text Order"
        Me.btnreversetextorder.ShowImage = True
        '
        'Separator5
        '
        Me.Separator5.Name = "Separator5"
        '
        'btnsplit
        '
        Me.btnsplit.Image = CType(resources.GetObject("btnsplit.Image"), System.Drawing.Image)
        Me.btnsplit.Label = "Split"
        Me.btnsplit.Name = "btnsplit"
        Me.btnsplit.ScreenTip = "Split"
        Me.btnsplit.ShowImage = True
        Me.btnsplit.SuperTip = "Split:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Cell value into first and last words." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- With specific " & _
    "separator." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'btnmerge
        '
        Me.btnmerge.Image = CType(resources.GetObject("btnmerge.Image"), System.Drawing.Image)
        Me.btnmerge.Label = "Merge"
        Me.btnmerge.Name = "btnmerge"
        Me.btnmerge.ScreenTip = "Merge"
        Me.btnmerge.ShowImage = True
        Me.btnmerge.SuperTip = "Merge:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Cells values into one." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Rows values into " & _
    "one." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Columns values into one." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Wi" & _
    "th ability to set separator between them." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Separator12
        '
        Me.Separator12.Name = "Separator12"
        '
        'btnwriteoutamounts
        '
        Me.btnwriteoutamounts.Image = CType(resources.GetObject("btnwriteoutamounts.Image"), System.Drawing.Image)
        Me.btnwriteoutamounts.Label = "Write Amounts"
        Me.btnwriteoutamounts.Name = "btnwriteoutamounts"
        Me.btnwriteoutamounts.ScreenTip = "Write Amounts"
        Me.btnwriteoutamounts.ShowImage = True
        Me.btnwriteoutamounts.SuperTip = "Spell numbers into words." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'mnuformat
        '
        Me.mnuformat.Dynamic = True
        Me.mnuformat.Image = CType(resources.GetObject("mnuformat.Image"), System.Drawing.Image)
        Me.mnuformat.Items.Add(Me.btnShadeRowColumn)
        Me.mnuformat.Items.Add(Me.Menu4)
        Me.mnuformat.Items.Add(Me.btncolorduplicates)
        Me.mnuformat.Items.Add(Me.btncountbycolor)
        Me.mnuformat.Label = "Format"
        Me.mnuformat.Name = "mnuformat"
        Me.mnuformat.ScreenTip = "Text"
        Me.mnuformat.ShowImage = True
        Me.mnuformat.SuperTip = "Format Tools"
        '
        'btnShadeRowColumn
        '
        Me.btnShadeRowColumn.Label = "Alternate Row / Column Shading..."
        Me.btnShadeRowColumn.Name = "btnShadeRowColumn"
        Me.btnShadeRowColumn.ScreenTip = "Alternate Row / Column Shading"
        Me.btnShadeRowColumn.ShowImage = True
        Me.btnShadeRowColumn.SuperTip = resources.GetString("btnShadeRowColumn.SuperTip")
        '
        'Menu4
        '
        Me.Menu4.Dynamic = True
        Me.Menu4.Image = CType(resources.GetObject("Menu4.Image"), System.Drawing.Image)
        Me.Menu4.Items.Add(Me.btncellcolorsadd)
        Me.Menu4.Label = "Cell Format"
        Me.Menu4.Name = "Menu4"
        Me.Menu4.ScreenTip = "Cell Format"
        Me.Menu4.ShowImage = True
        Me.Menu4.SuperTip = "Create your own cells color and font up to nth button, ability to add , edit and de" & _
    "lete buttons, you can find your custom cell format buttons each time you open exc" & _
    "el file." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'btncellcolorsadd
        '
        Me.btncellcolorsadd.Image = CType(resources.GetObject("btncellcolorsadd.Image"), System.Drawing.Image)
        Me.btncellcolorsadd.Label = "Add, Edit or Remove Buttons"
        Me.btncellcolorsadd.Name = "btncellcolorsadd"
        Me.btncellcolorsadd.ShowImage = True
        Me.btncellcolorsadd.SuperTip = "Add, Edit or Delete Buttons." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.btncellcolorsadd.Tag = "donotdelete"
        '
        'btncolorduplicates
        '
        Me.btncolorduplicates.Image = CType(resources.GetObject("btncolorduplicates.Image"), System.Drawing.Image)
        Me.btncolorduplicates.Label = "Duplicates"
        Me.btncolorduplicates.Name = "btncolorduplicates"
        Me.btncolorduplicates.ScreenTip = "Duplicates"
        Me.btncolorduplicates.ShowImage = True
        Me.btncolorduplicates.SuperTip = "Color duplicated values each group of matched cells values colored by its own co" & _
    "lor." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.btncolorduplicates.Tag = "donotdelete"
        '
        'btncountbycolor
        '
        Me.btncountbycolor.Image = CType(resources.GetObject("btncountbycolor.Image"), System.Drawing.Image)
        Me.btncountbycolor.Label = "Count by Color"
        Me.btncountbycolor.Name = "btncountbycolor"
        Me.btncountbycolor.ScreenTip = "Count by Color"
        Me.btncountbycolor.ShowImage = True
        Me.btncountbycolor.SuperTip = resources.GetString("btncountbycolor.SuperTip")
        Me.btncountbycolor.Tag = "donotdelete"
        '
        'btncommentsassistant
        '
        Me.btncommentsassistant.Image = CType(resources.GetObject("btncommentsassistant.Image"), System.Drawing.Image)
        Me.btncommentsassistant.Label = "Comments"
        Me.btncommentsassistant.Name = "btncommentsassistant"
        Me.btncommentsassistant.ScreenTip = "Comments"
        Me.btncommentsassistant.ShowImage = True
        Me.btncommentsassistant.SuperTip = "Comments assistant contains alot of features like show or hide all comments or in" & _
    "dicators, convert comments into cells and vice versa , replace comments, etc..." & _
    Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'btnfilter
        '
        Me.btnfilter.Image = CType(resources.GetObject("btnfilter.Image"), System.Drawing.Image)
        Me.btnfilter.Label = "Filter"
        Me.btnfilter.Name = "btnfilter"
        Me.btnfilter.ScreenTip = "Filter"
        Me.btnfilter.ShowImage = True
        Me.btnfilter.SuperTip = "Filter the column by just selecting a cell and click on 'Filter' and it will be fi" & _
    "ltered according to that cell value."
        '
        'btnclear
        '
        Me.btnclear.Image = CType(resources.GetObject("btnclear.Image"), System.Drawing.Image)
        Me.btnclear.Label = "Clear"
        Me.btnclear.Name = "btnclear"
        Me.btnclear.ScreenTip = "Clear"
        Me.btnclear.ShowImage = True
        Me.btnclear.SuperTip = "Clear filters from all columns." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'mnuLinks
        '
        Me.mnuLinks.Dynamic = True
        Me.mnuLinks.Image = CType(resources.GetObject("mnuLinks.Image"), System.Drawing.Image)
        Me.mnuLinks.Items.Add(Me.btnConvertHyperlinks)
        Me.mnuLinks.Items.Add(Me.btnsheetsname)
        Me.mnuLinks.Label = "Links"
        Me.mnuLinks.Name = "mnuLinks"
        Me.mnuLinks.ScreenTip = "Text"
        Me.mnuLinks.ShowImage = True
        Me.mnuLinks.SuperTip = "Format Tools"
        '
        'btnConvertHyperlinks
        '
        Me.btnConvertHyperlinks.Label = "Convert Hyperlinks..."
        Me.btnConvertHyperlinks.Name = "btnConvertHyperlinks"
        Me.btnConvertHyperlinks.ScreenTip = "Convert Hyperlinks"
        Me.btnConvertHyperlinks.ShowImage = True
        Me.btnConvertHyperlinks.SuperTip = resources.GetString("btnConvertHyperlinks.SuperTip")
        '
        'btnsheetsname
        '
        Me.btnsheetsname.Image = CType(resources.GetObject("btnsheetsname.Image"), System.Drawing.Image)
        Me.btnsheetsname.Label = "Sheets Names to Hyperlinks..."
        Me.btnsheetsname.Name = "btnsheetsname"
        Me.btnsheetsname.ScreenTip = "Hyperlinks"
        Me.btnsheetsname.ShowImage = True
        Me.btnsheetsname.SuperTip = "Extract sheets names into one sheet with hyperlinks to easily navigate into the s" & _
    "heet you want or to copy sheets name for some other purpose."
        '
        'Group10
        '
        Me.Group10.Items.Add(Me.btnexportsheets)
        Me.Group10.Items.Add(Me.btnimportfilesnames)
        Me.Group10.Items.Add(Me.btndeleteblanksheets)
        Me.Group10.Items.Add(Me.btnsortsheets)
        Me.Group10.Label = "Sheets"
        Me.Group10.Name = "Group10"
        '
        'btnexportsheets
        '
        Me.btnexportsheets.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnexportsheets.Image = CType(resources.GetObject("btnexportsheets.Image"), System.Drawing.Image)
        Me.btnexportsheets.Label = "Export"
        Me.btnexportsheets.Name = "btnexportsheets"
        Me.btnexportsheets.ScreenTip = "Export"
        Me.btnexportsheets.ShowImage = True
        Me.btnexportsheets.SuperTip = "Export sheets each in a separate workbook to your local disk." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'btnimportfilesnames
        '
        Me.btnimportfilesnames.Image = CType(resources.GetObject("btnimportfilesnames.Image"), System.Drawing.Image)
        Me.btnimportfilesnames.Label = "Files Lister"
        Me.btnimportfilesnames.Name = "btnimportfilesnames"
        Me.btnimportfilesnames.ScreenTip = "Files Lister"
        Me.btnimportfilesnames.ShowImage = True
        Me.btnimportfilesnames.SuperTip = "Import files names from folder to excel worksheet with ability to navigate and de" & _
    "lete them with one click." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "You can import files names depending on their type using" & _
    " filter box." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'btndeleteblanksheets
        '
        Me.btndeleteblanksheets.Image = CType(resources.GetObject("btndeleteblanksheets.Image"), System.Drawing.Image)
        Me.btndeleteblanksheets.Label = "Delete Sheets"
        Me.btndeleteblanksheets.Name = "btndeleteblanksheets"
        Me.btndeleteblanksheets.ScreenTip = "Delete"
        Me.btndeleteblanksheets.ShowImage = True
        Me.btndeleteblanksheets.SuperTip = "Delete all blank worksheets from workbook." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'btnsortsheets
        '
        Me.btnsortsheets.Image = CType(resources.GetObject("btnsortsheets.Image"), System.Drawing.Image)
        Me.btnsortsheets.Label = "Sort Sheets"
        Me.btnsortsheets.Name = "btnsortsheets"
        Me.btnsortsheets.ScreenTip = "Sort"
        Me.btnsortsheets.ShowImage = True
        Me.btnsortsheets.SuperTip = "Sort worksheets either ascending or descending for alphanumeric and date workshee" & _
    "ts names." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Group9
        '
        Me.Group9.Items.Add(Me.btncountsheets)
        Me.Group9.Items.Add(Me.btncountwords)
        Me.Group9.Items.Add(Me.btncountchars)
        Me.Group9.Label = "Info."
        Me.Group9.Name = "Group9"
        '
        'btncountsheets
        '
        Me.btncountsheets.Image = CType(resources.GetObject("btncountsheets.Image"), System.Drawing.Image)
        Me.btncountsheets.Label = "Sheets"
        Me.btncountsheets.Name = "btncountsheets"
        Me.btncountsheets.ScreenTip = "Sheets"
        Me.btncountsheets.ShowImage = True
        Me.btncountsheets.SuperTip = "Count worksheets of active workbook." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'btncountwords
        '
        Me.btncountwords.Image = CType(resources.GetObject("btncountwords.Image"), System.Drawing.Image)
        Me.btncountwords.Label = "Words"
        Me.btncountwords.Name = "btncountwords"
        Me.btncountwords.ScreenTip = "Words"
        Me.btncountwords.ShowImage = True
        Me.btncountwords.SuperTip = "Count words of selected cells." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'btncountchars
        '
        Me.btncountchars.Image = CType(resources.GetObject("btncountchars.Image"), System.Drawing.Image)
        Me.btncountchars.Label = "Chars"
        Me.btncountchars.Name = "btncountchars"
        Me.btncountchars.ScreenTip = "Chars"
        Me.btncountchars.ShowImage = True
        Me.btncountchars.SuperTip = "Count characters of selected cells." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Group5
        '
        Me.Group5.Items.Add(Me.btnfunctions)
        Me.Group5.Items.Add(Me.Separator6)
        Me.Group5.Items.Add(Me.btnformulahelper)
        Me.Group5.Label = "Formula"
        Me.Group5.Name = "Group5"
        '
        'btnfunctions
        '
        Me.btnfunctions.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnfunctions.Image = CType(resources.GetObject("btnfunctions.Image"), System.Drawing.Image)
        Me.btnfunctions.Label = "Functions"
        Me.btnfunctions.Name = "btnfunctions"
        Me.btnfunctions.ScreenTip = "Functions"
        Me.btnfunctions.ShowImage = True
        Me.btnfunctions.SuperTip = "Using the built-in Excel functions to create some frequently-used functions which" & _
    " can save you time when you need to apply it, and you don't need write a code for" & _
    " it."
        '
        'Separator6
        '
        Me.Separator6.Name = "Separator6"
        '
        'btnformulahelper
        '
        Me.btnformulahelper.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnformulahelper.Image = CType(resources.GetObject("btnformulahelper.Image"), System.Drawing.Image)
        Me.btnformulahelper.Label = "Formula Helper"
        Me.btnformulahelper.Name = "btnformulahelper"
        Me.btnformulahelper.ScreenTip = "Formula Helper"
        Me.btnformulahelper.ShowImage = True
        Me.btnformulahelper.SuperTip = "Using the built-in Excel functions to create some frequently-used formulas which " & _
    "can save you time when you need to apply the formula, and you don't need to remem" & _
    "ber how to create the formula."
        '
        'Group7
        '
        Me.Group7.Items.Add(Me.btndatacleaning)
        Me.Group7.Label = "Data Cleaning"
        Me.Group7.Name = "Group7"
        '
        'btndatacleaning
        '
        Me.btndatacleaning.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btndatacleaning.Image = CType(resources.GetObject("btndatacleaning.Image"), System.Drawing.Image)
        Me.btndatacleaning.Label = "Data Cleaning"
        Me.btndatacleaning.Name = "btndatacleaning"
        Me.btndatacleaning.ScreenTip = "Data Cleaning"
        Me.btndatacleaning.ShowImage = True
        Me.btndatacleaning.SuperTip = "Clean data in bulk: trim extra spaces, remove non-printing characters, change te" & _
    "xt case, convert cell format from number to text and from text to number."
        '
        'Group8
        '
        Me.Group8.Items.Add(Me.btnworksheetscompare)
        Me.Group8.Items.Add(Me.btnlistscompare)
        Me.Group8.Label = "Comparison"
        Me.Group8.Name = "Group8"
        '
        'btnworksheetscompare
        '
        Me.btnworksheetscompare.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnworksheetscompare.Image = CType(resources.GetObject("btnworksheetscompare.Image"), System.Drawing.Image)
        Me.btnworksheetscompare.Label = "Compare Sheets"
        Me.btnworksheetscompare.Name = "btnworksheetscompare"
        Me.btnworksheetscompare.ScreenTip = "Compare Sheets"
        Me.btnworksheetscompare.ShowImage = True
        Me.btnworksheetscompare.SuperTip = resources.GetString("btnworksheetscompare.SuperTip")
        '
        'btnlistscompare
        '
        Me.btnlistscompare.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnlistscompare.Image = CType(resources.GetObject("btnlistscompare.Image"), System.Drawing.Image)
        Me.btnlistscompare.Label = "Compare Lists"
        Me.btnlistscompare.Name = "btnlistscompare"
        Me.btnlistscompare.ScreenTip = "Compare Lists"
        Me.btnlistscompare.ShowImage = True
        Me.btnlistscompare.SuperTip = "Compare lists: You can compare lists within the same or other workbooks to detect" & _
    " differences or matched values, and you can even alter the results' colors."
        '
        'Group6
        '
        Me.Group6.Items.Add(Me.btnbackup)
        Me.Group6.Items.Add(Me.btnsettings)
        Me.Group6.Items.Add(Me.Menu3)
        Me.Group6.Label = "Settings"
        Me.Group6.Name = "Group6"
        '
        'btnbackup
        '
        Me.btnbackup.Image = CType(resources.GetObject("btnbackup.Image"), System.Drawing.Image)
        Me.btnbackup.Label = "Backup"
        Me.btnbackup.Name = "btnbackup"
        Me.btnbackup.ScreenTip = "Backup"
        Me.btnbackup.ShowImage = True
        Me.btnbackup.SuperTip = "- Auto backup your workbooks on open or on demand." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Set destination for y" & _
    "our backup directory." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'btnsettings
        '
        Me.btnsettings.Image = CType(resources.GetObject("btnsettings.Image"), System.Drawing.Image)
        Me.btnsettings.Label = "Settings"
        Me.btnsettings.Name = "btnsettings"
        Me.btnsettings.ScreenTip = "Settings"
        Me.btnsettings.ShowImage = True
        Me.btnsettings.SuperTip = "Change settings and configuration of Dose for Excel." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Menu3
        '
        Me.Menu3.Image = CType(resources.GetObject("Menu3.Image"), System.Drawing.Image)
        Me.Menu3.Items.Add(Me.Menu1)
        Me.Menu3.Items.Add(Me.Separator13)
        Me.Menu3.Items.Add(Me.btnonlinehelp)
        Me.Menu3.Items.Add(Me.btnYTtutorials)
        Me.Menu3.Items.Add(Me.btnshareFB)
        Me.Menu3.Items.Add(Me.btnsharetwitter)
        Me.Menu3.Items.Add(Me.btnsharegoogle)
        Me.Menu3.Items.Add(Me.Separator2)
        Me.Menu3.Items.Add(Me.btnCheckUpdate)
        Me.Menu3.Items.Add(Me.btnregister)
        Me.Menu3.Items.Add(Me.btnabout)
        Me.Menu3.Label = "Help"
        Me.Menu3.Name = "Menu3"
        Me.Menu3.ScreenTip = "Help"
        Me.Menu3.ShowImage = True
        Me.Menu3.SuperTip = "Help, online help, video tutorials, register and about." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Menu1
        '
        Me.Menu1.Image = CType(resources.GetObject("Menu1.Image"), System.Drawing.Image)
        Me.Menu1.Items.Add(Me.btnarabic)
        Me.Menu1.Items.Add(Me.btnenglish)
        Me.Menu1.Items.Add(Me.btngerman)
        Me.Menu1.Items.Add(Me.btnitalian)
        Me.Menu1.Items.Add(Me.btnspanish)
        Me.Menu1.Items.Add(Me.btnfrench)
        Me.Menu1.Items.Add(Me.btnportuguese)
        Me.Menu1.Items.Add(Me.btnchinese)
        Me.Menu1.Items.Add(Me.btnjapanese)
        Me.Menu1.Items.Add(Me.btnrussian)
        Me.Menu1.Label = "Languages"
        Me.Menu1.Name = "Menu1"
        Me.Menu1.ScreenTip = "Languages"
        Me.Menu1.ShowImage = True
        Me.Menu1.SuperTip = "Change Dose for Excel languages."
        '
        'btnarabic
        '
        Me.btnarabic.Label = "العربية Arabic"
        Me.btnarabic.Name = "btnarabic"
        Me.btnarabic.ShowImage = True
        '
        'btnenglish
        '
        Me.btnenglish.Label = "English"
        Me.btnenglish.Name = "btnenglish"
        Me.btnenglish.ShowImage = True
        '
        'btngerman
        '
        Me.btngerman.Label = "Deutsch (German)"
        Me.btngerman.Name = "btngerman"
        Me.btngerman.ShowImage = True
        '
        'btnitalian
        '
        Me.btnitalian.Label = "Italian"
        Me.btnitalian.Name = "btnitalian"
        Me.btnitalian.ShowImage = True
        '
        'btnspanish
        '
        Me.btnspanish.Label = "Spanish"
        Me.btnspanish.Name = "btnspanish"
        Me.btnspanish.ShowImage = True
        '
        'btnfrench
        '
        Me.btnfrench.Label = "Français (French)"
        Me.btnfrench.Name = "btnfrench"
        Me.btnfrench.ShowImage = True
        '
        'btnportuguese
        '
        Me.btnportuguese.Label = "Português (Portuguese)"
        Me.btnportuguese.Name = "btnportuguese"
        Me.btnportuguese.ShowImage = True
        '
        'btnchinese
        '
        Me.btnchinese.Label = "中文 (Chinese Simplified)"
        Me.btnchinese.Name = "btnchinese"
        Me.btnchinese.ShowImage = True
        '
        'btnjapanese
        '
        Me.btnjapanese.Label = "日本語 (Japanese)"
        Me.btnjapanese.Name = "btnjapanese"
        Me.btnjapanese.ShowImage = True
        '
        'btnrussian
        '
        Me.btnrussian.Label = "Русский (Russian)"
        Me.btnrussian.Name = "btnrussian"
        Me.btnrussian.ShowImage = True
        '
        'Separator13
        '
        Me.Separator13.Name = "Separator13"
        '
        'btnonlinehelp
        '
        Me.btnonlinehelp.Label = "Online Help"
        Me.btnonlinehelp.Name = "btnonlinehelp"
        Me.btnonlinehelp.ShowImage = True
        '
        'btnYTtutorials
        '
        Me.btnYTtutorials.Label = "Video Tutorials"
        Me.btnYTtutorials.Name = "btnYTtutorials"
        Me.btnYTtutorials.ShowImage = True
        '
        'btnshareFB
        '
        Me.btnshareFB.Label = "Share on Facebook"
        Me.btnshareFB.Name = "btnshareFB"
        Me.btnshareFB.ShowImage = True
        '
        'btnsharetwitter
        '
        Me.btnsharetwitter.Label = "Share on Twitter"
        Me.btnsharetwitter.Name = "btnsharetwitter"
        Me.btnsharetwitter.ShowImage = True
        '
        'btnsharegoogle
        '
        Me.btnsharegoogle.Label = "Share on Google+"
        Me.btnsharegoogle.Name = "btnsharegoogle"
        Me.btnsharegoogle.ShowImage = True
        '
        'Separator2
        '
        Me.Separator2.Name = "Separator2"
        '
        'btnCheckUpdate
        '
        Me.btnCheckUpdate.Label = "Check for Update"
        Me.btnCheckUpdate.Name = "btnCheckUpdate"
        Me.btnCheckUpdate.ShowImage = True
        '
        'btnregister
        '
        Me.btnregister.Label = "Register..."
        Me.btnregister.Name = "btnregister"
        Me.btnregister.ShowImage = True
        '
        'btnabout
        '
        Me.btnabout.Label = "About..."
        Me.btnabout.Name = "btnabout"
        Me.btnabout.ShowImage = True
        '
        'Tab1
        '
        Me.Tab1.ControlId.ControlIdType = Microsoft.Office.Tools.Ribbon.RibbonControlIdType.Office
        Me.Tab1.ControlId.OfficeId = "TabHome"
        Me.Tab1.Groups.Add(Me.Group2)
        Me.Tab1.Label = "TabHome"
        Me.Tab1.Name = "Tab1"
        '
        'Group2
        '
        Me.Group2.Items.Add(Me.mnuFavorites1)
        Me.Group2.Label = "Dose Favorites"
        Me.Group2.Name = "Group2"
        Me.Group2.Position = Me.Factory.RibbonPosition.BeforeOfficeId("GroupClipboard")
        '
        'mnuFavorites1
        '
        Me.mnuFavorites1.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.mnuFavorites1.Dynamic = True
        Me.mnuFavorites1.Image = CType(resources.GetObject("mnuFavorites1.Image"), System.Drawing.Image)
        Me.mnuFavorites1.Items.Add(Me.btnFavorites1)
        Me.mnuFavorites1.Items.Add(Me.Separator16)
        Me.mnuFavorites1.Label = "Favorites"
        Me.mnuFavorites1.Name = "mnuFavorites1"
        Me.mnuFavorites1.ShowImage = True
        '
        'btnFavorites1
        '
        Me.btnFavorites1.Label = "Add Favorites..."
        Me.btnFavorites1.Name = "btnFavorites1"
        Me.btnFavorites1.ShowImage = True
        '
        'Separator16
        '
        Me.Separator16.Name = "Separator16"
        '
        'btnexportsheets5
        '
        Me.btnexportsheets5.Image = CType(resources.GetObject("btnexportsheets5.Image"), System.Drawing.Image)
        Me.btnexportsheets5.Label = "Export Sheets"
        Me.btnexportsheets5.Name = "btnexportsheets5"
        Me.btnexportsheets5.ScreenTip = "Export sheets each in separate workbook to your local disk"
        Me.btnexportsheets5.ShowImage = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Ribbon1
        '
        Me.Name = "Ribbon1"
        Me.RibbonType = "Microsoft.Excel.Workbook"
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
