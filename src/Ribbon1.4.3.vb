' Builds the contents of the mnuFavorites1 menu at run time from the current user's registry. Each
' value name under one key names a tool. A flag read under the same value name from a second path
' decides whether the tool is shown. Each shown entry is a new ribbon control that copies the
' label, image, screen tip and super tip of an existing designer control and is wired to that
' control's click handler, so the favorite looks and acts like the original. One entry is
' different: it becomes a sub-menu, and its extra buttons come from a third registry key whose
' value names and data supply each button's name and label.
Option Strict On
Option Explicit On

Imports System.Threading.Thread
Imports System.Globalization.CultureInfo
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Tools.Ribbon
Imports System.Windows.Forms
Imports System.Management
Imports Microsoft.Win32
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Drawing
Imports System.Drawing.Color

Partial Public Class Ribbon1
    Inherits RibbonBase

    ''' <summary>
    ''' Only appends to mnuFavorites1 and never removes anything from it, so calling this again on a
    ''' menu that is already filled adds every enabled entry a second time. Clear the menu before
    ''' calling it again. Items appear in the order the value names are enumerated, not in the order
    ''' of the checks below, because each item is appended while its own value name is being
    ''' processed.
    ''' </summary>
    Public Sub Favorites1()
        Dim DB_Path1 As RegistryKey
        ' The key is opened under HKEY_CURRENT_USER with write access requested, although the code
        ' here only reads value names from it. OpenSubKey returns Nothing when the key does not
        ' exist, and the check below then leaves the menu untouched.
        DB_Path1 = Registry.CurrentUser.OpenSubKey(Cols.Word(5621), True)
        If DB_Path1 Is Nothing = False Then
            ' Only the names of the values are used to pick entries; the data stored in these
            ' values is never read here. Each name appears once within a registry key, so one pass
            ' does not see the same name twice.
            Dim subkeys As String() = DB_Path1.GetValueNames()
            For Each subkey In subkeys
                Dim arr1() As String = Split(Cols.Word(225012), subkey)
                ' A new button is created for every value name, even one that matches no check or
                ' is disabled. In that case nothing keeps a reference to it and it never reaches
                ' the ribbon.
                Dim button1 As RibbonButton = Factory.CreateRibbonButton()
                ' Label starts out as the raw value name because every check below compares Label
                ' with an expected name. Tag also gets the value name and keeps it for good, since
                ' a matching branch later replaces only the label, image and tips.
                button1.Label = subkey
                button1.Tag = subkey
                ' Each Replace works on the result of the previous one and removes every
                ' occurrence of its substring, not only the first. A value name that contains one
                ' of these pieces twice therefore loses both before it becomes the control name.
                button1.Name = subkey.Replace(Cols.Word(14197), "").Replace(Cols.Word(225151), "").Replace(Cols.Word(14326), "")
                Dim getregvalue As Boolean

                ' Registry.GetValue takes a full key path and returns the supplied default,
                ' Nothing, when the value is missing; CBool(Nothing) is False, so a tool with no
                ' flag stays hidden. A DWORD of 1 converts to True and 0 to False. Stored text
                ' that CBool cannot read as a Boolean raises InvalidCastException out of this
                ' method.
                getregvalue = CBool(My.Computer.Registry.GetValue(Cols.Word(5361), subkey, Nothing))

                ' Every check has the same shape: the current label must equal one expected name
                ' and the flag must be True. A match copies one designer control's appearance onto
                ' the new entry and attaches that control's click handler. Once a branch has
                ' rewritten Label, later checks in the same pass compare against the copied label,
                ' not the value name, so keep that in mind when reordering checks or adding new
                ' ones.
                If (button1.Label = Cols.Word(3230)) = True And getregvalue = True Then
                    ' The appearance is copied from the designer control at the moment this method
                    ' runs. Changes made to btnnavigation later do not carry over to the favorite.
                    button1.Label = btnnavigation.Label
                    button1.Image = btnnavigation.Image
                    button1.ScreenTip = btnnavigation.ScreenTip
                    button1.SuperTip = btnnavigation.SuperTip
                    ' The item is added first and the handler attached straight after. Both happen
                    ' within this pass, so the entry can be clicked as soon as the ribbon shows
                    ' it.
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnnavigation_Click1
                End If
                If (button1.Label = Cols.Word(3251)) = True And getregvalue = True Then
                    button1.Label = btnworkarea.Label
                    button1.Image = btnworkarea.Image
                    button1.ScreenTip = btnworkarea.ScreenTip
                    button1.SuperTip = btnworkarea.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnWorkArea_Click1
                End If
                ' This entry needs a toggle, so a separate RibbonToggleButton is built and button1
                ' is left unused. The toggle gets no Name or Tag. Nothing in this method ties its
                ' pressed state to btnreadinglayout, so the two can show different states.
                If (button1.Label = Cols.Word(1394)) = True And getregvalue = True Then
                    Dim togglebutton1 As RibbonToggleButton = Factory.CreateRibbonToggleButton
                    togglebutton1.Label = btnreadinglayout.Label
                    togglebutton1.Image = btnreadinglayout.Image
                    togglebutton1.ScreenTip = btnreadinglayout.ScreenTip
                    togglebutton1.SuperTip = btnreadinglayout.SuperTip
                    ' do_read handles clicks on this toggle, so any code that tracks the reading
                    ' state has to go through that handler rather than btnreadinglayout's own.
                    mnuFavorites1.Items.Add(togglebutton1)
                    AddHandler togglebutton1.Click, AddressOf do_read
                End If
                ' The checks from here on follow the pattern described at the first check. Each
                ' one pairs an expected value name with the designer control whose look and click
                ' handler the favorite reuses.
                If (button1.Label = Cols.Word(3676)) = True And getregvalue = True Then
                    button1.Label = btnrowtocolumn.Label
                    button1.Image = btnrowtocolumn.Image
                    button1.ScreenTip = btnrowtocolumn.ScreenTip
                    button1.SuperTip = btnrowtocolumn.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnrowtocolumn_Click
                End If
                If (button1.Label = Cols.Word(3342)) = True And getregvalue = True Then
                    button1.Label = btnselectrange.Label
                    button1.Image = btnselectrange.Image
                    button1.ScreenTip = btnselectrange.ScreenTip
                    button1.SuperTip = btnselectrange.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnSelectRange_Click
                End If
                If (button1.Label = Cols.Word(3377)) = True And getregvalue = True Then
                    button1.Label = btnselectlastrow.Label
                    button1.Image = btnselectlastrow.Image
                    button1.ScreenTip = btnselectlastrow.ScreenTip
                    button1.SuperTip = btnselectlastrow.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnSelectLastRow_Click
                End If
                If (button1.Label = Cols.Word(3452)) = True And getregvalue = True Then
                    button1.Label = btnselectlastcolumn.Label
                    button1.Image = btnselectlastcolumn.Image
                    button1.ScreenTip = btnselectlastcolumn.ScreenTip
                    button1.SuperTip = btnselectlastcolumn.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnSelectLastColumn_Click
                End If
                If (button1.Label = Cols.Word(3533)) = True And getregvalue = True Then
                    button1.Label = btnSelectMerge.Label
                    button1.Image = btnSelectMerge.Image
                    button1.ScreenTip = btnSelectMerge.ScreenTip
                    button1.SuperTip = btnSelectMerge.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnSelectMerge_Click
                End If
                If (button1.Label = Cols.Word(3572)) = True And getregvalue = True Then
                    button1.Label = btnSelectInterval.Label
                    button1.Image = btnSelectInterval.Image
                    button1.ScreenTip = btnSelectInterval.ScreenTip
                    button1.SuperTip = btnSelectInterval.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnSelectInterval_Click
                End If
                If (button1.Label = Cols.Word(3633)) = True And getregvalue = True Then
                    button1.Label = btnSelectSpecificCells.Label
                    button1.Image = btnSelectSpecificCells.Image
                    button1.ScreenTip = btnSelectSpecificCells.ScreenTip
                    button1.SuperTip = btnSelectSpecificCells.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnSelectSpecificCells_Click
                End If
                ' When adding a new tool to the favorites, add a matching block that compares with
                ' the tool's expected value name and copies from its designer control. A value
                ' name with no block is simply ignored.
                If (button1.Label = Cols.Word(3993)) = True And getregvalue = True Then
                    button1.Label = btnInsertTitleRows.Label
                    button1.Image = btnInsertTitleRows.Image
                    button1.ScreenTip = btnInsertTitleRows.ScreenTip
                    button1.SuperTip = btnInsertTitleRows.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnInsertTitleRows_Click
                End If
                If (button1.Label = Cols.Word(3880)) = True And getregvalue = True Then
                    button1.Label = btninsertempty.Label
                    button1.Image = btninsertempty.Image
                    button1.ScreenTip = btninsertempty.ScreenTip
                    button1.SuperTip = btninsertempty.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btninsertempty_Click
                End If
                If (button1.Label = Cols.Word(4607)) = True And getregvalue = True Then
                    button1.Label = btnrandomgenerator.Label
                    button1.Image = btnrandomgenerator.Image
                    button1.ScreenTip = btnrandomgenerator.ScreenTip
                    button1.SuperTip = btnrandomgenerator.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnrandomgenerator_Click
                End If
                If (button1.Label = Cols.Word(4101)) = True And getregvalue = True Then
                    button1.Label = btncalendarshow.Label
                    button1.Image = btncalendarshow.Image
                    button1.ScreenTip = btncalendarshow.ScreenTip
                    button1.SuperTip = btncalendarshow.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btncalendarshow_Click
                End If
                If (button1.Label = Cols.Word(4124)) = True And getregvalue = True Then
                    button1.Label = btnFillBlankCells.Label
                    button1.Image = btnFillBlankCells.Image
                    button1.ScreenTip = btnFillBlankCells.ScreenTip
                    button1.SuperTip = btnFillBlankCells.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnFillBlankCells_Click
                End If
                If (button1.Label = Cols.Word(4163)) = True And getregvalue = True Then
                    button1.Label = btnInsertCheckBoxes.Label
                    button1.Image = btnInsertCheckBoxes.Image
                    button1.ScreenTip = btnInsertCheckBoxes.ScreenTip
                    button1.SuperTip = btnInsertCheckBoxes.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnInsertCheckBoxes_Click
                End If
                If (button1.Label = Cols.Word(4212)) = True And getregvalue = True Then
                    button1.Label = btnInsertOptionButtons.Label
                    button1.Image = btnInsertOptionButtons.Image
                    button1.ScreenTip = btnInsertOptionButtons.ScreenTip
                    button1.SuperTip = btnInsertOptionButtons.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnInsertOptionButtons_Click
                End If
                If (button1.Label = Cols.Word(3703)) = True And getregvalue = True Then
                    button1.Label = btndeleterows.Label
                    button1.Image = btndeleterows.Image
                    button1.ScreenTip = btndeleterows.ScreenTip
                    button1.SuperTip = btndeleterows.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btndeleterows_Click
                End If
                If (button1.Label = Cols.Word(3828)) = True And getregvalue = True Then
                    button1.Label = btncolumns.Label
                    button1.Image = btncolumns.Image
                    button1.ScreenTip = btncolumns.ScreenTip
                    button1.SuperTip = btncolumns.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btncolumns_Click
                End If
                If (button1.Label = Cols.Word(4267)) = True And getregvalue = True Then
                    button1.Label = btndeleteillustrations.Label
                    button1.Image = btndeleteillustrations.Image
                    button1.ScreenTip = btndeleteillustrations.ScreenTip
                    button1.SuperTip = btndeleteillustrations.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btndeleteillustrations_Click
                End If
                If (button1.Label = Cols.Word(4332)) = True And getregvalue = True Then
                    button1.Label = btnDeleteCheckBoxes.Label
                    button1.Image = btnDeleteCheckBoxes.Image
                    button1.ScreenTip = btnDeleteCheckBoxes.ScreenTip
                    button1.SuperTip = btnDeleteCheckBoxes.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnDeleteCheckBoxes_Click
                End If
                If (button1.Label = Cols.Word(4381)) = True And getregvalue = True Then
                    button1.Label = btnDeleteOptionButtons.Label
                    button1.Image = btnDeleteOptionButtons.Image
                    button1.ScreenTip = btnDeleteOptionButtons.ScreenTip
                    button1.SuperTip = btnDeleteOptionButtons.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnDeleteOptionButtons_Click
                End If
                If (button1.Label = Cols.Word(4436)) = True And getregvalue = True Then
                    button1.Label = btnRemoveallMacro.Label
                    button1.Image = btnRemoveallMacro.Image
                    button1.ScreenTip = btnRemoveallMacro.ScreenTip
                    button1.SuperTip = btnRemoveallMacro.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnRemoveallMacro_Click
                End If
                If (button1.Label = Cols.Word(3939)) = True And getregvalue = True Then
                    button1.Label = btnfillbeforeafter.Label
                    button1.Image = btnfillbeforeafter.Image
                    button1.ScreenTip = btnfillbeforeafter.ScreenTip
                    button1.SuperTip = btnfillbeforeafter.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnfillbeforeafter_Click
                End If
                If (button1.Label = Cols.Word(3962)) = True And getregvalue = True Then
                    button1.Label = btnExtractText.Label
                    button1.Image = btnExtractText.Image
                    button1.ScreenTip = btnExtractText.ScreenTip
                    button1.SuperTip = btnExtractText.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnExtractNumbers_Click
                End If
                If (button1.Label = Cols.Word(3857)) = True And getregvalue = True Then
                    button1.Label = btnremovespaces.Label
                    button1.Image = btnremovespaces.Image
                    button1.ScreenTip = btnremovespaces.ScreenTip
                    button1.SuperTip = btnremovespaces.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnremovespaces_Click
                End If
                If (button1.Label = Cols.Word(3742)) = True And getregvalue = True Then
                    button1.Label = btnremovebyposition.Label
                    button1.Image = btnremovebyposition.Image
                    button1.ScreenTip = btnremovebyposition.ScreenTip
                    button1.SuperTip = btnremovebyposition.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnremovebyposition_Click
                End If
                If (button1.Label = Cols.Word(4522)) = True And getregvalue = True Then
                    button1.Label = btncharsnumbers.Label
                    button1.Image = btncharsnumbers.Image
                    button1.ScreenTip = btncharsnumbers.ScreenTip
                    button1.SuperTip = btncharsnumbers.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btncharsnumbers_Click
                End If
                If (button1.Label = Cols.Word(4477)) = True And getregvalue = True Then
                    button1.Label = btnchangecase.Label
                    button1.Image = btnchangecase.Image
                    button1.ScreenTip = btnchangecase.ScreenTip
                    button1.SuperTip = btnchangecase.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnchangecase_Click
                End If
                If (button1.Label = Cols.Word(3785)) = True And getregvalue = True Then
                    button1.Label = btnreversetextorder.Label
                    button1.Image = btnreversetextorder.Image
                    button1.ScreenTip = btnreversetextorder.ScreenTip
                    button1.SuperTip = btnreversetextorder.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnreversetextorder_Click
                End If
                If (button1.Label = Cols.Word(4511)) = True And getregvalue = True Then
                    button1.Label = btnsplit.Label
                    button1.Image = btnsplit.Image
                    button1.ScreenTip = btnsplit.ScreenTip
                    button1.SuperTip = btnsplit.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnsplit_Click
                End If
                If (button1.Label = Cols.Word(4500)) = True And getregvalue = True Then
                    button1.Label = btnmerge.Label
                    button1.Image = btnmerge.Image
                    button1.ScreenTip = btnmerge.ScreenTip
                    button1.SuperTip = btnmerge.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnmerge_Click
                End If
                If (button1.Label = Cols.Word(4580)) = True And getregvalue = True Then
                    button1.Label = btnwriteoutamounts.Label
                    button1.Image = btnwriteoutamounts.Image
                    button1.ScreenTip = btnwriteoutamounts.ScreenTip
                    button1.SuperTip = btnwriteoutamounts.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnwriteoutamounts_Click
                End If
                If (button1.Label = Cols.Word(4034)) = True And getregvalue = True Then
                    button1.Label = btnShadeRowColumn.Label
                    button1.Image = btnShadeRowColumn.Image
                    button1.ScreenTip = btnShadeRowColumn.ScreenTip
                    button1.SuperTip = btnShadeRowColumn.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnShadeRowColumn_Click
                End If
                ' The cell colours entry does not go straight into the favorites. button1 becomes
                ' the first item of a new sub-menu, and saved colours read from the registry
                ' follow it.
                If (button1.Label = Cols.Word(4668)) = True And getregvalue = True Then
                    button1.Label = btncellcolorsadd.Label
                    button1.Image = btncellcolorsadd.Image
                    button1.ScreenTip = btncellcolorsadd.ScreenTip
                    button1.SuperTip = btncellcolorsadd.SuperTip
                    ' After the template's tips and image are copied, the label is replaced with
                    ' the text from Cols.Word(16103), so inside the sub-menu this first item shows
                    ' that text instead of btncellcolorsadd's label.
                    button1.Label = Cols.Word(16103)
                    ' The sub-menu takes Menu4's label, image and tips, so in the favorites it
                    ' looks like Menu4. Its items are built fresh here, not copied from Menu4.
                    Dim button3 As RibbonMenu = Factory.CreateRibbonMenu
                    button3.Label = Menu4.Label
                    button3.Image = Menu4.Image
                    button3.ScreenTip = Menu4.ScreenTip
                    button3.SuperTip = Menu4.SuperTip
                    ' button1 goes in before the loop runs, so it always sits above the colour
                    ' buttons, and it is the only item when the colours key is absent or has no
                    ' values.
                    button3.Items.Add(button1)
                    Dim arbuttons As RegistryKey
                    ' This second key lists the saved colours, one value name per colour, and is
                    ' opened with write access requested. If OpenSubKey returns Nothing, the
                    ' sub-menu keeps only button1 and is still added below.
                    arbuttons = Registry.CurrentUser.OpenSubKey(Cols.Word(224923), True)
                    If arbuttons Is Nothing = False Then
                        Dim subkeys1 As String() = arbuttons.GetValueNames()
                        For Each subkey1 In subkeys1
                            Split(Cols.Word(225012), subkey1)
                            ' One button is made for each colour value name. Name and Tag both
                            ' hold the value name, so the shared click handler can tell the
                            ' colours apart through the sender.
                            Dim button2 As RibbonButton = Factory.CreateRibbonButton()
                            button2.Name = subkey1
                            ' The visible label is the data of the value with the same name under
                            ' the full path Cols.Word(225015). When that value is missing,
                            ' GetValue returns Nothing and the button has no label text.
                            button2.Label = CType(My.Computer.Registry.GetValue(Cols.Word(225015), subkey1, Nothing), String)
                            button2.Tag = subkey1
                            ' The menu's appearance is assigned again on each pass with the same
                            ' Menu4 values, so the result matches the assignment made before the
                            ' loop.
                            button3.Label = Menu4.Label
                            button3.Image = Menu4.Image
                            button3.ScreenTip = Menu4.ScreenTip
                            button3.SuperTip = Menu4.SuperTip
                            button3.Items.Add(button2)
                            ' Every colour button shares Colors_Click. The only things that set
                            ' one apart from another are its Name and Tag.
                            AddHandler button2.Click, AddressOf Colors_Click
                        Next subkey1
                        ' Close is called only here, inside the check, because arbuttons is
                        ' Nothing when the key did not open.
                        arbuttons.Close()
                    End If
                    ' The sub-menu is added only after it is filled, so the favorites entry is
                    ' complete when it appears. button1 itself is never added directly to
                    ' mnuFavorites1.
                    mnuFavorites1.Items.Add(button3)
                    ' button1 keeps btnCellColorsAdd_Click as its handler even though it now lives
                    ' inside the sub-menu; being nested does not change how the click event is
                    ' raised.
                    AddHandler button1.Click, AddressOf btnCellColorsAdd_Click
                End If
                If (button1.Label = Cols.Word(4691)) = True And getregvalue = True Then
                    button1.Label = btncolorduplicates.Label
                    button1.Image = btncolorduplicates.Image
                    button1.ScreenTip = btncolorduplicates.ScreenTip
                    button1.SuperTip = btncolorduplicates.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btncolorduplicates_Click
                End If
                If (button1.Label = Cols.Word(4712)) = True And getregvalue = True Then
                    button1.Label = btncountbycolor.Label
                    button1.Image = btncountbycolor.Image
                    button1.ScreenTip = btncountbycolor.ScreenTip
                    button1.SuperTip = btncountbycolor.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btncountbycolor_Click
                End If

                If (button1.Label = Cols.Word(4563)) = True And getregvalue = True Then
                    button1.Label = btncommentsassistant.Label
                    button1.Image = btncommentsassistant.Image
                    button1.ScreenTip = btncommentsassistant.ScreenTip
                    button1.SuperTip = btncommentsassistant.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btncommentsassistant_Click
                End If

                If (button1.Label = Cols.Word(4644)) = True And getregvalue = True Then
                    button1.Label = btnfilter.Label
                    button1.Image = btnfilter.Image
                    button1.ScreenTip = btnfilter.ScreenTip
                    button1.SuperTip = btnfilter.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnfilter_Click
                End If

                If (button1.Label = Cols.Word(4657)) = True And getregvalue = True Then
                    button1.Label = btnclear.Label
                    button1.Image = btnclear.Image
                    button1.ScreenTip = btnclear.ScreenTip
                    button1.SuperTip = btnclear.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnclear_Click
                End If

                ' The blocks from here down cover sheet, count, helper and backup tools. Each one
                ' still adds at most one item for its value name and leaves the item order to the
                ' enumeration order.
                If (button1.Label = Cols.Word(4838)) = True And getregvalue = True Then
                    button1.Label = btnConvertHyperlinks.Label
                    button1.Image = btnConvertHyperlinks.Image
                    button1.ScreenTip = btnConvertHyperlinks.ScreenTip
                    button1.SuperTip = btnConvertHyperlinks.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnConvertHyperlinks_Click
                End If
                If (button1.Label = Cols.Word(4779)) = True And getregvalue = True Then
                    button1.Label = btnsheetsname.Label
                    button1.Image = btnsheetsname.Image
                    button1.ScreenTip = btnsheetsname.ScreenTip
                    button1.SuperTip = btnsheetsname.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnexportsheetsnames_Click
                End If
                If (button1.Label = Cols.Word(4741)) = True And getregvalue = True Then
                    button1.Label = btnexportsheets.Label
                    button1.Image = btnexportsheets.Image
                    button1.ScreenTip = btnexportsheets.ScreenTip
                    button1.SuperTip = btnexportsheets.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnexportsheets_Click
                End If
                If (button1.Label = Cols.Word(4754)) = True And getregvalue = True Then
                    button1.Label = btnimportfilesnames.Label
                    button1.Image = btnimportfilesnames.Image
                    button1.ScreenTip = btnimportfilesnames.ScreenTip
                    button1.SuperTip = btnimportfilesnames.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnimportfilesnames_Click
                End If
                If (button1.Label = Cols.Word(4881)) = True And getregvalue = True Then
                    button1.Label = btndeleteblanksheets.Label
                    button1.Image = btndeleteblanksheets.Image
                    button1.ScreenTip = btndeleteblanksheets.ScreenTip
                    button1.SuperTip = btndeleteblanksheets.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btndeleteblanksheets_Click
                End If
                If (button1.Label = Cols.Word(4908)) = True And getregvalue = True Then
                    button1.Label = btnsortsheets.Label
                    button1.Image = btnsortsheets.Image
                    button1.ScreenTip = btnsortsheets.ScreenTip
                    button1.SuperTip = btnsortsheets.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnsortsheets_Click
                End If
                If (button1.Label = Cols.Word(3066)) = True And getregvalue = True Then
                    button1.Label = btncountsheets.Label
                    button1.Image = btncountsheets.Image
                    button1.ScreenTip = btncountsheets.ScreenTip
                    button1.SuperTip = btncountsheets.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btncountsheets_Click
                End If
                If (button1.Label = Cols.Word(4931)) = True And getregvalue = True Then
                    button1.Label = btncountwords.Label
                    button1.Image = btncountwords.Image
                    button1.ScreenTip = btncountwords.ScreenTip
                    button1.SuperTip = btncountwords.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btncountwords_Click

                End If
                If (button1.Label = Cols.Word(4942)) = True And getregvalue = True Then
                    button1.Label = btncountchars.Label
                    button1.Image = btncountchars.Image
                    button1.ScreenTip = btncountchars.ScreenTip
                    button1.SuperTip = btncountchars.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btncountchars_Click
                End If
                If (button1.Label = Cols.Word(3105)) = True And getregvalue = True Then
                    button1.Label = btnfunctions.Label
                    button1.Image = btnfunctions.Image
                    button1.ScreenTip = btnfunctions.ScreenTip
                    button1.SuperTip = btnfunctions.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnfunctions_Click
                End If
                If (button1.Label = Cols.Word(3124)) = True And getregvalue = True Then
                    button1.Label = btnformulahelper.Label
                    button1.Image = btnformulahelper.Image
                    button1.ScreenTip = btnformulahelper.ScreenTip
                    button1.SuperTip = btnformulahelper.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnformulahelper_Click

                End If
                If (button1.Label = Cols.Word(3153)) = True And getregvalue = True Then
                    button1.Label = btndatacleaning.Label
                    button1.Image = btndatacleaning.Image
                    button1.ScreenTip = btndatacleaning.ScreenTip
                    button1.SuperTip = btndatacleaning.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btndatacleaning_Click
                End If
                If (button1.Label = Cols.Word(3201)) = True And getregvalue = True Then
                    button1.Label = btnworksheetscompare.Label
                    button1.Image = btnworksheetscompare.Image
                    button1.ScreenTip = btnworksheetscompare.ScreenTip
                    button1.SuperTip = btnworksheetscompare.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnworksheetscompare_Click
                End If
                If (button1.Label = Cols.Word(4953)) = True And getregvalue = True Then
                    button1.Label = btnbackup.Label
                    button1.Image = btnbackup.Image
                    button1.ScreenTip = btnbackup.ScreenTip
                    button1.SuperTip = btnbackup.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnbackup_Click
                End If
                ' This is the last check. A value name that reaches this point without a match
                ' leaves button1 unused, and the loop moves on to the next name.
                If (button1.Label = Cols.Word(2199)) = True And getregvalue = True Then
                    button1.Label = btnsettings.Label
                    button1.Image = btnsettings.Image
                    button1.ScreenTip = btnsettings.ScreenTip
                    button1.SuperTip = btnsettings.SuperTip
                    mnuFavorites1.Items.Add(button1)
                    AddHandler button1.Click, AddressOf btnsettings_Click
                End If
            Next subkey
            ' The handle is released only after every value name has been processed. This line is
            ' reached only when the key was opened, which matches the Nothing check above.
            DB_Path1.Close()
        End If
    End Sub

End Class
