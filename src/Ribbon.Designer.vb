Partial Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New(Globals.Factory.GetRibbonFactory())

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso (components IsNot Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub


    'Required by the Component Designer.
    'NOTE: The following procedure is required by the Component Designer.
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub InitializeComponent()
        Me.PELRITO = Me.Factory.CreateRibbonTab
        Me.Group9 = Me.Factory.CreateRibbonGroup
        Me.btncalendarshow = Me.Factory.CreateRibbonButton
        Me.Separator4 = Me.Factory.CreateRibbonSeparator
        Me.btnrandomgenerator = Me.Factory.CreateRibbonButton
        Me.Group4 = Me.Factory.CreateRibbonGroup
        Me.btnexportsheets = Me.Factory.CreateRibbonButton
        Me.btnexportsheets5 = Me.Factory.CreateRibbonButton
        Me.btnimportfilesnames = Me.Factory.CreateRibbonButton
        Me.btncommentsassistant = Me.Factory.CreateRibbonButton
        Me.btnsortsheets = Me.Factory.CreateRibbonButton
        Me.btndeleteblanksheets = Me.Factory.CreateRibbonButton
        Me.btnbackup = Me.Factory.CreateRibbonButton
        Me.btnrowtocolumn = Me.Factory.CreateRibbonButton
        Me.Group6 = Me.Factory.CreateRibbonGroup
        Me.btnreadinglayout = Me.Factory.CreateRibbonToggleButton
        Me.btnnavigation = Me.Factory.CreateRibbonButton
        Me.btnworkarea = Me.Factory.CreateRibbonButton
        Me.btncountsheets = Me.Factory.CreateRibbonButton
        Me.btncountwords = Me.Factory.CreateRibbonButton
        Me.btncountchars = Me.Factory.CreateRibbonButton
        Me.btnsettings = Me.Factory.CreateRibbonButton
        Me.Group1 = Me.Factory.CreateRibbonGroup
        Me.btnfilter = Me.Factory.CreateRibbonButton
        Me.btnclear = Me.Factory.CreateRibbonButton
        Me.btnselectrange = Me.Factory.CreateRibbonButton
        Me.Separator3 = Me.Factory.CreateRibbonSeparator
        Me.btnselectlastrow = Me.Factory.CreateRibbonButton
        Me.btnselectlastcolumn = Me.Factory.CreateRibbonButton
        Me.mnuselect = Me.Factory.CreateRibbonMenu
        Me.btnselectmerge = Me.Factory.CreateRibbonButton
        Me.btnSelectInterval = Me.Factory.CreateRibbonButton
        Me.btnSelectSpecificCells = Me.Factory.CreateRibbonButton
        Me.mnuinsert = Me.Factory.CreateRibbonMenu
        Me.btninsertempty = Me.Factory.CreateRibbonButton
        Me.btnInsertTitleRows = Me.Factory.CreateRibbonButton
        Me.btnFillBlankCells = Me.Factory.CreateRibbonButton
        Me.btnInsertCheckBoxes = Me.Factory.CreateRibbonButton
        Me.Group10 = Me.Factory.CreateRibbonGroup
        Me.PELRITO.SuspendLayout()
        Me.Group9.SuspendLayout()
        Me.Group4.SuspendLayout()
        Me.Group6.SuspendLayout()
        Me.Group1.SuspendLayout()
        Me.Group10.SuspendLayout()
        '
        'PELRITO
        '
        Me.PELRITO.Groups.Add(Me.Group9)
        Me.PELRITO.Groups.Add(Me.Group4)
        Me.PELRITO.Groups.Add(Me.Group6)
        Me.PELRITO.Groups.Add(Me.Group1)
        Me.PELRITO.Groups.Add(Me.Group10)
        Me.PELRITO.Label = "PELRITO"
        Me.PELRITO.Name = "PELRITO"
        '
        'Group9
        '
        Me.Group9.Items.Add(Me.btncalendarshow)
        Me.Group9.Items.Add(Me.Separator4)
        Me.Group9.Items.Add(Me.btnrandomgenerator)
        Me.Group9.Label = "Useful tools"
        Me.Group9.Name = "Group9"
        '
        'btncalendarshow
        '
        Me.btncalendarshow.Label = "Calendar"
        Me.btncalendarshow.Name = "btncalendarshow"
        Me.btncalendarshow.OfficeImageId = "DailyTaskAgendaDay"
        Me.btncalendarshow.ShowImage = True
        '
        'Separator4
        '
        Me.Separator4.Name = "Separator4"
        '
        'btnrandomgenerator
        '
        Me.btnrandomgenerator.Label = "Random generator"
        Me.btnrandomgenerator.Name = "btnrandomgenerator"
        Me.btnrandomgenerator.OfficeImageId = "RecurrenceEdit"
        Me.btnrandomgenerator.ShowImage = True
        '
        'Group4
        '
        Me.Group4.Items.Add(Me.btnexportsheets)
        Me.Group4.Items.Add(Me.btnexportsheets5)
        Me.Group4.Items.Add(Me.btnimportfilesnames)
        Me.Group4.Items.Add(Me.btncommentsassistant)
        Me.Group4.Items.Add(Me.btnsortsheets)
        Me.Group4.Items.Add(Me.btndeleteblanksheets)
        Me.Group4.Items.Add(Me.btnbackup)
        Me.Group4.Items.Add(Me.btnrowtocolumn)
        Me.Group4.Label = "Manage sheets"
        Me.Group4.Name = "Group4"
        '
        'btnexportsheets
        '
        Me.btnexportsheets.Label = "  Export as pdf  "
        Me.btnexportsheets.Name = "btnexportsheets"
        Me.btnexportsheets.OfficeImageId = "FileSaveAsPdfOrXps"
        Me.btnexportsheets.ShowImage = True
        '
        'btnexportsheets5
        '
        Me.btnexportsheets5.Label = " Export as csv "
        Me.btnexportsheets5.Name = "btnexportsheets5"
        Me.btnexportsheets5.OfficeImageId = "FilePackage"
        Me.btnexportsheets5.ShowImage = True
        '
        'btnimportfilesnames
        '
        Me.btnimportfilesnames.Label = "Import files name"
        Me.btnimportfilesnames.Name = "btnimportfilesnames"
        Me.btnimportfilesnames.OfficeImageId = "FilePackage"
        Me.btnimportfilesnames.ShowImage = True
        '
        'btncommentsassistant
        '
        Me.btncommentsassistant.Label = "Comments Extractor"
        Me.btncommentsassistant.Name = "btncommentsassistant"
        Me.btncommentsassistant.OfficeImageId = "Comment"
        Me.btncommentsassistant.ShowImage = True
        '
        'btnsortsheets
        '
        Me.btnsortsheets.Label = "Sort sheets"
        Me.btnsortsheets.Name = "btnsortsheets"
        Me.btnsortsheets.OfficeImageId = "FileSortAscendingBy"
        Me.btnsortsheets.ShowImage = True
        '
        'btndeleteblanksheets
        '
        Me.btndeleteblanksheets.Label = "Delete empty sheets"
        Me.btndeleteblanksheets.Name = "btndeleteblanksheets"
        Me.btndeleteblanksheets.OfficeImageId = "FileDelete"
        Me.btndeleteblanksheets.ShowImage = True
        '
        'btnbackup
        '
        Me.btnbackup.Label = "Backup"
        Me.btnbackup.Name = "btnbackup"
        Me.btnbackup.OfficeImageId = "BackupRestore"
        Me.btnbackup.ShowImage = True
        '
        'btnrowtocolumn
        '
        Me.btnrowtocolumn.Label = "       Row to column       "
        Me.btnrowtocolumn.Name = "btnrowtocolumn"
        Me.btnrowtocolumn.OfficeImageId = "TransitionUncoverLeftDown"
        Me.btnrowtocolumn.ShowImage = True
        '
        'Group6
        '
        Me.Group6.Items.Add(Me.btnreadinglayout)
        Me.Group6.Items.Add(Me.btnnavigation)
        Me.Group6.Items.Add(Me.btnworkarea)
        Me.Group6.Items.Add(Me.btncountsheets)
        Me.Group6.Items.Add(Me.btncountwords)
        Me.Group6.Items.Add(Me.btncountchars)
        Me.Group6.Items.Add(Me.btnsettings)
        Me.Group6.Label = "Document stats"
        Me.Group6.Name = "Group6"
        '
        'btnreadinglayout
        '
        Me.btnreadinglayout.Label = "Reading layout"
        Me.btnreadinglayout.Name = "btnreadinglayout"
        Me.btnreadinglayout.OfficeImageId = "LayoutReadingView"
        Me.btnreadinglayout.ShowImage = True
        '
        'btnnavigation
        '
        Me.btnnavigation.Label = "Quick pane"
        Me.btnnavigation.Name = "btnnavigation"
        Me.btnnavigation.OfficeImageId = "WindowListMenu"
        Me.btnnavigation.ShowImage = True
        '
        'btnworkarea
        '
        Me.btnworkarea.Label = "Work area"
        Me.btnworkarea.Name = "btnworkarea"
        Me.btnworkarea.OfficeImageId = "Dock"
        Me.btnworkarea.ShowImage = True
        '
        'btncountsheets
        '
        Me.btncountsheets.Label = "Number of sheets"
        Me.btncountsheets.Name = "btncountsheets"
        Me.btncountsheets.OfficeImageId = "TextToColumns"
        Me.btncountsheets.ShowImage = True
        '
        'btncountwords
        '
        Me.btncountwords.Label = "Number of words"
        Me.btncountwords.Name = "btncountwords"
        Me.btncountwords.OfficeImageId = "TextToColumns"
        Me.btncountwords.ShowImage = True
        '
        'btncountchars
        '
        Me.btncountchars.Label = "Number of chars"
        Me.btncountchars.Name = "btncountchars"
        Me.btncountchars.OfficeImageId = "TextToColumns"
        Me.btncountchars.ShowImage = True
        '
        'btnsettings
        '
        Me.btnsettings.Label = "Settings"
        Me.btnsettings.Name = "btnsettings"
        Me.btnsettings.OfficeImageId = "ControlsGallery"
        Me.btnsettings.ShowImage = True
        '
        'Group1
        '
        Me.Group1.Items.Add(Me.btnfilter)
        Me.Group1.Items.Add(Me.btnclear)
        Me.Group1.Items.Add(Me.btnselectrange)
        Me.Group1.Items.Add(Me.Separator3)
        Me.Group1.Items.Add(Me.btnselectlastrow)
        Me.Group1.Items.Add(Me.btnselectlastcolumn)
        Me.Group1.Items.Add(Me.mnuselect)
        Me.Group1.Label = "Navigation"
        Me.Group1.Name = "Group1"
        '
        'btnfilter
        '
        Me.btnfilter.Label = "Filter Toggle"
        Me.btnfilter.Name = "btnfilter"
        Me.btnfilter.OfficeImageId = "FilterContextMenu"
        Me.btnfilter.ShowImage = True
        '
        'btnclear
        '
        Me.btnclear.Label = "Clear"
        Me.btnclear.Name = "btnclear"
        Me.btnclear.OfficeImageId = "Cancel"
        Me.btnclear.ShowImage = True
        '
        'btnselectrange
        '
        Me.btnselectrange.Label = "Select range"
        Me.btnselectrange.Name = "btnselectrange"
        Me.btnselectrange.OfficeImageId = "CloseSelection"
        Me.btnselectrange.ShowImage = True
        '
        'Separator3
        '
        Me.Separator3.Name = "Separator3"
        '
        'btnselectlastrow
        '
        Me.btnselectlastrow.Label = "Last row"
        Me.btnselectlastrow.Name = "btnselectlastrow"
        Me.btnselectlastrow.OfficeImageId = "CursorDown"
        Me.btnselectlastrow.ShowImage = True
        '
        'btnselectlastcolumn
        '
        Me.btnselectlastcolumn.Label = "Last column"
        Me.btnselectlastcolumn.Name = "btnselectlastcolumn"
        Me.btnselectlastcolumn.OfficeImageId = "CursorRight"
        Me.btnselectlastcolumn.ShowImage = True
        '
        'mnuselect
        '
        Me.mnuselect.Items.Add(Me.btnselectmerge)
        Me.mnuselect.Items.Add(Me.btnSelectInterval)
        Me.mnuselect.Items.Add(Me.btnSelectSpecificCells)
        Me.mnuselect.Label = "Selection Assistant"
        Me.mnuselect.Name = "mnuselect"
        '
        'btnselectmerge
        '
        Me.btnselectmerge.Label = "Select merge"
        Me.btnselectmerge.Name = "btnselectmerge"
        '
        'btnSelectInterval
        '
        Me.btnSelectInterval.Label = "Select interval"
        Me.btnSelectInterval.Name = "btnSelectInterval"
        '
        'btnSelectSpecificCells
        '
        Me.btnSelectSpecificCells.Label = "Select specific cells"
        Me.btnSelectSpecificCells.Name = "btnSelectSpecificCells"
        '
        'mnuinsert
        '
        Me.mnuinsert.Items.Add(Me.btninsertempty)
        Me.mnuinsert.Items.Add(Me.btnInsertTitleRows)
        Me.mnuinsert.Items.Add(Me.btnFillBlankCells)
        Me.mnuinsert.Items.Add(Me.btnInsertCheckBoxes)
        Me.mnuinsert.Label = "Insert Assistant"
        Me.mnuinsert.Name = "mnuinsert"
        '
        'btninsertempty
        '
        Me.btninsertempty.Label = "Insert empty lines"
        Me.btninsertempty.Name = "btninsertempty"
        '
        'btnInsertTitleRows
        '
        Me.btnInsertTitleRows.Label = "Insert super titles "
        Me.btnInsertTitleRows.Name = "btnInsertTitleRows"
        '
        'btnFillBlankCells
        '
        Me.btnFillBlankCells.Label = "Fill blank cells"
        Me.btnFillBlankCells.Name = "btnFillBlankCells"
        '
        'btnInsertCheckBoxes
        '
        Me.btnInsertCheckBoxes.Label = "Insert check boxes"
        Me.btnInsertCheckBoxes.Name = "btnInsertCheckBoxes"
        '
        'Group10
        '
        Me.Group10.Items.Add(Me.mnuinsert)
        Me.Group10.Label = "Easy insertion"
        Me.Group10.Name = "Group10"
        '
        'Ribbon1
        '
        Me.Name = "Ribbon1"
        Me.RibbonType = "Microsoft.Excel.Workbook"
        Me.Tabs.Add(Me.PELRITO)
        Me.PELRITO.ResumeLayout(False)
        Me.PELRITO.PerformLayout()
        Me.Group9.ResumeLayout(False)
        Me.Group9.PerformLayout()
        Me.Group4.ResumeLayout(False)
        Me.Group4.PerformLayout()
        Me.Group6.ResumeLayout(False)
        Me.Group6.PerformLayout()
        Me.Group1.ResumeLayout(False)
        Me.Group1.PerformLayout()
        Me.Group10.ResumeLayout(False)
        Me.Group10.PerformLayout()

    End Sub

End Class

Partial Class ThisRibbonCollection

    <System.Diagnostics.DebuggerNonUserCode()>
    Friend ReadOnly Property Ribbon1() As Ribbon1
        Get
            Return Me.GetRibbon(Of Ribbon1)()
        End Get
    End Property
End Class
