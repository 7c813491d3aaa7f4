Imports Microsoft.Office.Core
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Interop
Imports Microsoft.Win32
Imports System.Windows.Forms
Imports System.Security.Permissions
Imports System.Management
Imports ZXing


Partial Public Class Ribbon1
    Inherits RibbonBase

    ''' <summary>
    ''' Builds the Favorites menu from the registry. Each value name under DFEtabsFavorites is a
    ''' tool's stored name, and its data says whether that tool is shown. A name that matches no
    ''' case below gets a button that is created but never added.
    ''' </summary>
    Public Sub Favorites()

        ' key is used only to enumerate value names. Each value's data is read again below through
        ' My.Computer.Registry by its full path, not through this handle.
        Dim key As RegistryKey
        ' Opened read-only. If the key is absent, the whole method adds nothing and mnuFavorites
        ' keeps whatever it already holds.
        key = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", False)
        ' Nothing is removed from mnuFavorites before the loop, so entries are only appended. A
        ' caller that rebuilds the menu must clear its items before calling this, or earlier
        ' favorites stay alongside the new ones.
        If key IsNot Nothing Then
            ' Menu order follows the order GetValueNames returns the names, not the order of the
            ' cases below. A value named "Settings" that is enumerated first would appear at the
            ' top even though its case is tested last.
            For Each valueName In key.GetValueNames()
                Dim parent1 = Split(",", valueName)

                ' A fresh button per value name. It only reaches the menu when one of the cases
                ' below matches and the flag is True.
                Dim btn As RibbonButton = Factory.CreateRibbonButton()
                ' Every case compares this label with its own text as a whole string. A stored
                ' name with different wording or a trailing space, such as "Navigation ", matches
                ' no case, and its button is dropped.
                btn.Label = valueName
                ' Tag keeps the stored name unchanged, because Label is overwritten with the
                ' source button's label once a case matches.
                btn.Tag = valueName
                ' The control name drops spaces, slashes and dots, so "Select Interval Rows /
                ' Columns" becomes "SelectIntervalRowsColumns".
                btn.Name = valueName.Replace(" ", "").Replace("/", "").Replace(".", "")
                ' The registry data is converted to Boolean by late binding. A missing value or
                ' key yields Nothing, which becomes False and hides the favorite. Data that cannot
                ' be read as a Boolean throws here and ends the loop.
                Dim a As Boolean = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", valueName, Nothing)

                'Tabs 
                If btn.Label = "Navigation" And a = True Then
                    ' Every later case tests btn.Label after this reassignment. A source button
                    ' whose label equals a later case's text would make that case match too,
                    ' adding the same button a second time.
                    btn.Label = btnnavigation.Label
                    ' Only the reference to the source image is copied. Setting
                    ' btnnavigation.Image to a different image later does not change this
                    ' favorite.
                    btn.Image = btnnavigation.Image
                    ' The tips are copied as they are at the moment this runs, so hovering the
                    ' favorite shows the same help as the tab button did then.
                    btn.ScreenTip = btnnavigation.ScreenTip
                    btn.SuperTip = btnnavigation.SuperTip
                    ' Adding to mnuFavorites after the ribbon has loaded requires the menu's
                    ' Dynamic property to be set.
                    mnuFavorites.Items.Add(btn)
                    ' The favorite reuses the tab button's own Click handler, so clicking it runs
                    ' exactly the same code as the original button.
                    AddHandler btn.Click, AddressOf btnnavigation_Click
                End If

                ' Traced: a value "Work Area" with DWORD data 1 converts to a = True, the label
                ' matches, and the button is added and wired. The same value with data 0 gives a =
                ' False, and the button is built but discarded.
                If btn.Label = "Work Area" And a = True Then
                    ' From here on btn.Label holds btnworkarea's label, so the remaining cases in
                    ' this pass test that text instead of "Work Area".
                    btn.Label = btnworkarea.Label
                    btn.Image = btnworkarea.Image
                    btn.ScreenTip = btnworkarea.ScreenTip
                    btn.SuperTip = btnworkarea.SuperTip
                    mnuFavorites.Items.Add(btn)
                    ' AddHandler runs once per match, so each favorite has one Click subscription.
                    ' A second call to Favorites creates new buttons with their own subscriptions
                    ' rather than reusing these.
                    AddHandler btn.Click, AddressOf btnworkarea_Click
                End If

                ' Only the toggle is changed in this case, so btn.Label is still "Reading Layout"
                ' afterwards. No later case tests that text, so this value triggers nothing else.
                If btn.Label = "Reading Layout" And a = True Then
                    ' Reading Layout is the only case that uses a toggle button. The plain btn
                    ' built above is dropped, and the toggle gets no Name or Tag.
                    Dim btntoggleButton As RibbonToggleButton = Factory.CreateRibbonToggleButton()
                    ' Checked is not copied, so the favorite toggle starts unpressed whatever
                    ' state btnreadinglayout is in, and this method does not keep the two in step.
                    btntoggleButton.Label = btnreadinglayout.Label
                    btntoggleButton.Image = btnreadinglayout.Image
                    btntoggleButton.ScreenTip = btnreadinglayout.ScreenTip
                    btntoggleButton.SuperTip = btnreadinglayout.SuperTip
                    mnuFavorites.Items.Add(btntoggleButton)
                    ' The handler is the toggle's own Click1 routine, not a routine named like the
                    ' other cases.
                    AddHandler btntoggleButton.Click, AddressOf btnreadinglayout_Click1
                End If

                'Transpose
                If btn.Label = "Row to Column" And a = True Then
                    ' The stored name "Row to Column" gives the control name "RowtoColumn". The
                    ' label the user sees comes from btnrowtocolumn.
                    btn.Label = btnrowtocolumn.Label
                    btn.Image = btnrowtocolumn.Image
                    btn.ScreenTip = btnrowtocolumn.ScreenTip
                    btn.SuperTip = btnrowtocolumn.SuperTip
                    mnuFavorites.Items.Add(btn)
                    ' The handler receives this favorite as its sender, not btnrowtocolumn. Any
                    ' logic in the handler that inspects sender sees the menu button.
                    AddHandler btn.Click, AddressOf btnrowtocolumn_Click
                End If

                'Cells & Ranges 
                If btn.Label = "Select Used Range" And a = True Then
                    ' The registry text "Select Used Range" is only a lookup key. Once this case
                    ' matches, the menu shows btnselectrange's label instead.
                    btn.Label = btnselectrange.Label
                    btn.Image = btnselectrange.Image
                    btn.ScreenTip = btnselectrange.ScreenTip
                    btn.SuperTip = btnselectrange.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnselectrange_Click
                End If

                ' This name contains no slash or dot, so its control name is the same text with
                ' only the spaces removed: "Extendselectiontothelastusedrow".
                If btn.Label = "Extend selection to the last used row" And a = True Then
                    btn.Label = btnselectlastrow.Label
                    btn.Image = btnselectlastrow.Image
                    btn.ScreenTip = btnselectlastrow.ScreenTip
                    btn.SuperTip = btnselectlastrow.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnselectlastrow_Click
                End If

                ' This name differs from the previous case only in its last word. The two stay
                ' distinct, so at most one of them matches any stored name.
                If btn.Label = "Extend selection to the last used column" And a = True Then
                    btn.Label = btnselectlastcolumn.Label
                    btn.Image = btnselectlastcolumn.Image
                    btn.ScreenTip = btnselectlastcolumn.ScreenTip
                    btn.SuperTip = btnselectlastcolumn.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnselectlastcolumn_Click
                End If

                ' Control name: "SelectMergedCells". The source button is btnselectmerge.
                If btn.Label = "Select Merged Cells" And a = True Then
                    btn.Label = btnselectmerge.Label
                    btn.Image = btnselectmerge.Image
                    btn.ScreenTip = btnselectmerge.ScreenTip
                    btn.SuperTip = btnselectmerge.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnselectmerge_Click
                End If

                ' Spaces and the slash are removed only from Name. This comparison uses the
                ' unchanged label, so the stored name must keep " / " exactly.
                If btn.Label = "Select Interval Rows / Columns" And a = True Then
                    btn.Label = btnSelectInterval.Label
                    btn.Image = btnSelectInterval.Image
                    btn.ScreenTip = btnSelectInterval.ScreenTip
                    btn.SuperTip = btnSelectInterval.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnSelectInterval_Click
                End If

                ' Control name: "SelectSpecificCells". Image and tips come from
                ' btnSelectSpecificCells.
                If btn.Label = "Select Specific Cells" And a = True Then
                    btn.Label = btnSelectSpecificCells.Label
                    btn.Image = btnSelectSpecificCells.Image
                    btn.ScreenTip = btnSelectSpecificCells.ScreenTip
                    btn.SuperTip = btnSelectSpecificCells.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnSelectSpecificCells_Click
                End If

                ' The trailing dots are part of the lookup text. A stored "Insert Title Rows"
                ' without them matches nothing, yet it would give the same control name,
                ' "InsertTitleRows".
                If btn.Label = "Insert Title Rows..." And a = True Then
                    btn.Label = btnInsertTitleRows.Label
                    btn.Image = btnInsertTitleRows.Image
                    btn.ScreenTip = btnInsertTitleRows.ScreenTip
                    btn.SuperTip = btnInsertTitleRows.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnInsertTitleRows_Click
                End If

                ' The stored text "Insert Blank Rows and Columns" selects btninsertempty. What the
                ' menu shows is btninsertempty's own label.
                If btn.Label = "Insert Blank Rows and Columns" And a = True Then
                    btn.Label = btninsertempty.Label
                    btn.Image = btninsertempty.Image
                    btn.ScreenTip = btninsertempty.ScreenTip
                    btn.SuperTip = btninsertempty.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btninsertempty_Click
                End If

                ' "Insert Random Data" selects btnrandomgenerator. The control name becomes
                ' "InsertRandomData".
                If btn.Label = "Insert Random Data" And a = True Then
                    btn.Label = btnrandomgenerator.Label
                    btn.Image = btnrandomgenerator.Image
                    btn.ScreenTip = btnrandomgenerator.ScreenTip
                    btn.SuperTip = btnrandomgenerator.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnrandomgenerator_Click
                End If

                ' Control name: "InsertBarcode". The favorite clicks through to btnBarcode_Click.
                If btn.Label = "Insert Barcode" And a = True Then
                    btn.Label = btnBarcode.Label
                    btn.Image = btnBarcode.Image
                    btn.ScreenTip = btnBarcode.ScreenTip
                    btn.SuperTip = btnBarcode.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnBarcode_Click
                End If

                ' The stored text "Date Picker" selects btncalendarshow. The name and the source
                ' button differ, so renaming either side breaks the link unless this text is
                ' changed with it.
                If btn.Label = "Date Picker" And a = True Then
                    btn.Label = btncalendarshow.Label
                    btn.Image = btncalendarshow.Image
                    btn.ScreenTip = btncalendarshow.ScreenTip
                    btn.SuperTip = btncalendarshow.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btncalendarshow_Click
                End If

                ' Traced: "Fill Blank Cells..." loses its spaces and dots and becomes the control
                ' name "FillBlankCells".
                If btn.Label = "Fill Blank Cells..." And a = True Then
                    btn.Label = btnFillBlankCells.Label
                    btn.Image = btnFillBlankCells.Image
                    btn.ScreenTip = btnFillBlankCells.ScreenTip
                    btn.SuperTip = btnFillBlankCells.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnFillBlankCells_Click
                End If

                'Forms
                If btn.Label = "Batch Insert Or Delete Check Boxes" And a = True Then
                    ' The stored name "Batch Insert Or Delete Check Boxes" gives the control name
                    ' "BatchInsertOrDeleteCheckBoxes". The menu shows btnInsertCheckBoxes.Label.
                    btn.Label = btnInsertCheckBoxes.Label
                    btn.Image = btnInsertCheckBoxes.Image
                    btn.ScreenTip = btnInsertCheckBoxes.ScreenTip
                    btn.SuperTip = btnInsertCheckBoxes.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnInsertCheckBoxes_Click
                End If

                ' Control name: "BatchInsertOrDeleteOptionButtons". The text differs from the
                ' check box case only in its last two words, so both can be favorites at once.
                If btn.Label = "Batch Insert Or Delete Option Buttons" And a = True Then
                    btn.Label = btnInsertOptionButtons.Label
                    btn.Image = btnInsertOptionButtons.Image
                    btn.ScreenTip = btnInsertOptionButtons.ScreenTip
                    btn.SuperTip = btnInsertOptionButtons.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnInsertOptionButtons_Click
                End If

                'Rows & Columns 
                If btn.Label = "Color / Delete Rows" And a = True Then
                    ' In "Color / Delete Rows", both the spaces around the slash and the slash
                    ' itself are removed, giving the control name "ColorDeleteRows".
                    btn.Label = btndeleterows.Label
                    btn.Image = btndeleterows.Image
                    btn.ScreenTip = btndeleterows.ScreenTip
                    btn.SuperTip = btndeleterows.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btndeleterows_Click
                End If

                ' "Delete Columns" is compared as a whole string, so it cannot match the "Color /
                ' Delete Rows" case above.
                If btn.Label = "Delete Columns" And a = True Then
                    btn.Label = btncolumns.Label
                    btn.Image = btncolumns.Image
                    btn.ScreenTip = btncolumns.ScreenTip
                    btn.SuperTip = btncolumns.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btncolumns_Click
                End If

                ' Control name: "DeleteIllustrationsandObjects". The favorite clicks through to
                ' btndeleteillustrations_Click.
                If btn.Label = "Delete Illustrations and Objects" And a = True Then
                    btn.Label = btndeleteillustrations.Label
                    btn.Image = btndeleteillustrations.Image
                    btn.ScreenTip = btndeleteillustrations.ScreenTip
                    btn.SuperTip = btndeleteillustrations.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btndeleteillustrations_Click
                End If

                'Remove Macros 
                If btn.Label = "Remove All Macros..." And a = True Then
                    ' "Remove All Macros..." becomes the control name "RemoveAllMacros" once the
                    ' spaces and the three dots are removed.
                    btn.Label = btnRemoveallMacro.Label
                    btn.Image = btnRemoveallMacro.Image
                    btn.ScreenTip = btnRemoveallMacro.ScreenTip
                    btn.SuperTip = btnRemoveallMacro.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnRemoveallMacro_Click
                End If

                'Characters & Words
                If btn.Label = "Add Text..." And a = True Then
                    ' The stored text "Add Text..." selects btnfillbeforeafter. Its control name
                    ' becomes "AddText".
                    btn.Label = btnfillbeforeafter.Label
                    btn.Image = btnfillbeforeafter.Image
                    btn.ScreenTip = btnfillbeforeafter.ScreenTip
                    btn.SuperTip = btnfillbeforeafter.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnfillbeforeafter_Click
                End If

                ' Control name: "ExtractText". The dots in the stored name must be present for the
                ' match.
                If btn.Label = "Extract Text..." And a = True Then
                    btn.Label = btnExtractText.Label
                    btn.Image = btnExtractText.Image
                    btn.ScreenTip = btnExtractText.ScreenTip
                    btn.SuperTip = btnExtractText.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnExtractText_Click
                End If

                ' "Trim Spaces" selects btnremovespaces. The menu text comes from that button, not
                ' from the stored name.
                If btn.Label = "Trim Spaces" And a = True Then
                    btn.Label = btnremovespaces.Label
                    btn.Image = btnremovespaces.Image
                    btn.ScreenTip = btnremovespaces.ScreenTip
                    btn.SuperTip = btnremovespaces.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnremovespaces_Click
                End If

                ' Control name: "RemovebyPosition". The lowercase "by" is kept as stored.
                If btn.Label = "Remove by Position..." And a = True Then
                    btn.Label = btnremovebyposition.Label
                    btn.Image = btnremovebyposition.Image
                    btn.ScreenTip = btnremovebyposition.ScreenTip
                    btn.SuperTip = btnremovebyposition.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnremovebyposition_Click
                End If

                ' "Remove Characters..." selects btncharsnumbers. The control name becomes
                ' "RemoveCharacters".
                If btn.Label = "Remove Characters..." And a = True Then
                    btn.Label = btncharsnumbers.Label
                    btn.Image = btncharsnumbers.Image
                    btn.ScreenTip = btncharsnumbers.ScreenTip
                    btn.SuperTip = btncharsnumbers.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btncharsnumbers_Click
                End If

                ' Control name: "ChangeCase". The favorite clicks through to btnchangecase_Click.
                If btn.Label = "Change Case" And a = True Then
                    btn.Label = btnchangecase.Label
                    btn.Image = btnchangecase.Image
                    btn.ScreenTip = btnchangecase.ScreenTip
                    btn.SuperTip = btnchangecase.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnchangecase_Click
                End If

                ' Control name: "ReverseTextOrder". The source button is btnreversetextorder.
                If btn.Label = "Reverse Text Order..." And a = True Then
                    btn.Label = btnreversetextorder.Label
                    btn.Image = btnreversetextorder.Image
                    btn.ScreenTip = btnreversetextorder.ScreenTip
                    btn.SuperTip = btnreversetextorder.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnreversetextorder_Click
                End If

                ' "Split" and "Merge" are single words with nothing to remove, so for these two
                ' the control name equals the stored name.
                If btn.Label = "Split" And a = True Then
                    btn.Label = btnsplit.Label
                    btn.Image = btnsplit.Image
                    btn.ScreenTip = btnsplit.ScreenTip
                    btn.SuperTip = btnsplit.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnsplit_Click
                End If

                If btn.Label = "Merge" And a = True Then
                    btn.Label = btnmerge.Label
                    btn.Image = btnmerge.Image
                    btn.ScreenTip = btnmerge.ScreenTip
                    btn.SuperTip = btnmerge.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnmerge_Click
                End If

                ' "Write Amounts" selects btnwriteoutamounts. The control name becomes
                ' "WriteAmounts".
                If btn.Label = "Write Amounts" And a = True Then
                    btn.Label = btnwriteoutamounts.Label
                    btn.Image = btnwriteoutamounts.Image
                    btn.ScreenTip = btnwriteoutamounts.ScreenTip
                    btn.SuperTip = btnwriteoutamounts.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnwriteoutamounts_Click
                End If

                'Row & column alternate & Color
                If btn.Label = "Alternate Row / Column Shading..." And a = True Then
                    ' "Alternate Row / Column Shading..." loses its spaces, slash and dots, giving
                    ' the control name "AlternateRowColumnShading".
                    btn.Label = btnShadeRowColumn.Label
                    btn.Image = btnShadeRowColumn.Image
                    btn.ScreenTip = btnShadeRowColumn.ScreenTip
                    btn.SuperTip = btnShadeRowColumn.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnShadeRowColumn_Click
                End If

                If btn.Label = "Cell Format" And a = True Then
                    ' The label is copied first and then replaced, so the entry inside the submenu
                    ' reads "Add, Edit or Remove Buttons" while keeping the source image and tips.
                    btn.Label = btncellcolorsadd.Label
                    btn.Image = btncellcolorsadd.Image
                    btn.ScreenTip = btncellcolorsadd.ScreenTip
                    btn.SuperTip = btncellcolorsadd.SuperTip
                    ' After this line btn.Label is "Add, Edit or Remove Buttons". No later case
                    ' tests that text, so this value cannot fire another case.
                    btn.Label = "Add, Edit or Remove Buttons"
                    ' For Cell Format, the favorite is a submenu rather than a single button. The
                    ' edit entry comes first, followed by one button per CKA value.
                    Dim menu2 As RibbonMenu = Factory.CreateRibbonMenu
                    ' The submenu takes Menu4's label, image and tips before any CKA value is read,
                    ' so it keeps them even when the CKA key is missing or empty.
                    menu2.Label = Menu4.Label
                    menu2.Image = Menu4.Image
                    menu2.ScreenTip = Menu4.ScreenTip
                    menu2.SuperTip = Menu4.SuperTip
                    ' The edit entry is added before the CKA loop runs, so it stays first in the
                    ' submenu whatever CKA holds.
                    menu2.Items.Add(btn)
                    ' key2 is a separate handle, opened and closed inside this case only, and it
                    ' does not affect key.
                    Dim key2 As RegistryKey
                    ' CKA is read separately from the favorites key. If it is absent, the submenu
                    ' holds only the edit entry.
                    key2 = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\CKA", False)
                    If key2 IsNot Nothing Then
                        ' One button is added per CKA value, in the order GetValueNames returns
                        ' them.
                        For Each valueName2 In key2.GetValueNames()
                            Dim parent2 = Split(",", valueName2)
                            ' CKA buttons get no image or tips, unlike the favorites built from
                            ' ribbon buttons above.
                            Dim button2 As RibbonButton = Factory.CreateRibbonButton
                            ' Unlike the favorites above, the CKA value name is used as the
                            ' control name with no characters removed.
                            button2.Name = valueName2
                            ' The caption is the value's data, not its name. A value that cannot
                            ' be read gives Nothing as the label.
                            button2.Label = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\CKA", valueName2, Nothing)
                            button2.Tag = valueName2
                            ' Each CKA button follows the edit entry and the CKA buttons added
                            ' before it. An existing but empty CKA key adds none.
                            menu2.Items.Add(button2)
                            ' All CKA buttons share one handler. Name, Tag and Label are the only
                            ' per-button values set, and Name and Tag both hold the CKA value
                            ' name.
                            AddHandler button2.Click, AddressOf RibbonButton_Click
                        Next
                        ' key2 is closed here, only when it was opened. The favorites key is still
                        ' open at this point and is closed after the outer loop.
                        key2.Close()
                    End If

                    ' The submenu is added to mnuFavorites rather than btn itself. btn is
                    ' reachable only as the submenu's first entry.
                    mnuFavorites.Items.Add(menu2)
                    ' The edit entry still runs the Cell Format tool's handler, even though its
                    ' label was changed above.
                    AddHandler btn.Click, AddressOf btncellcolorsadd_Click
                End If

                ' "Duplicates" selects btncolorduplicates. The control name is "Duplicates",
                ' unchanged.
                If btn.Label = "Duplicates" And a = True Then
                    btn.Label = btncolorduplicates.Label
                    btn.Image = btncolorduplicates.Image
                    btn.ScreenTip = btncolorduplicates.ScreenTip
                    btn.SuperTip = btncolorduplicates.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btncolorduplicates_Click
                End If

                ' Control name: "CountbyColor". The favorite clicks through to
                ' btncountbycolor_Click.
                If btn.Label = "Count by Color" And a = True Then
                    btn.Label = btncountbycolor.Label
                    btn.Image = btncountbycolor.Image
                    btn.ScreenTip = btncountbycolor.ScreenTip
                    btn.SuperTip = btncountbycolor.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btncountbycolor_Click
                End If

                'Comments
                If btn.Label = "Comments" And a = True Then
                    ' The stored text "Comments" selects btncommentsassistant. The menu shows that
                    ' button's label.
                    btn.Label = btncommentsassistant.Label
                    btn.Image = btncommentsassistant.Image
                    btn.ScreenTip = btncommentsassistant.ScreenTip
                    btn.SuperTip = btncommentsassistant.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btncommentsassistant_Click
                End If

                'Filter
                If btn.Label = "Filter" And a = True Then
                    ' "Filter" and "Clear" below are single words, so their control names equal
                    ' their stored names.
                    btn.Label = btnfilter.Label
                    btn.Image = btnfilter.Image
                    btn.ScreenTip = btnfilter.ScreenTip
                    btn.SuperTip = btnfilter.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnfilter_Click
                End If

                ' "Clear" is a whole-string match and selects btnclear.
                If btn.Label = "Clear" And a = True Then
                    btn.Label = btnclear.Label
                    btn.Image = btnclear.Image
                    btn.ScreenTip = btnclear.ScreenTip
                    btn.SuperTip = btnclear.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnclear_Click
                End If

                'Hyperlinks
                If btn.Label = "Convert Hyperlinks..." And a = True Then
                    ' Control name: "ConvertHyperlinks". The trailing dots are required in the
                    ' stored name.
                    btn.Label = btnConvertHyperlinks.Label
                    btn.Image = btnConvertHyperlinks.Image
                    btn.ScreenTip = btnConvertHyperlinks.ScreenTip
                    btn.SuperTip = btnConvertHyperlinks.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnConvertHyperlinks_Click
                End If

                ' "Sheets Names to Hyperlinks..." becomes the control name
                ' "SheetsNamestoHyperlinks".
                If btn.Label = "Sheets Names to Hyperlinks..." And a = True Then
                    btn.Label = btnsheetsname.Label
                    btn.Image = btnsheetsname.Image
                    btn.ScreenTip = btnsheetsname.ScreenTip
                    btn.SuperTip = btnsheetsname.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnsheetsname_Click
                End If

                'Save & Export 
                If btn.Label = "Export" And a = True Then
                    ' The stored text "Export" selects btnexportsheets. Its control name is
                    ' "Export".
                    btn.Label = btnexportsheets.Label
                    btn.Image = btnexportsheets.Image
                    btn.ScreenTip = btnexportsheets.ScreenTip
                    btn.SuperTip = btnexportsheets.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnexportsheets_Click
                End If
                ' "Files Lister" selects btnimportfilesnames. Its control name becomes
                ' "FilesLister".
                If btn.Label = "Files Lister" And a = True Then
                    btn.Label = btnimportfilesnames.Label
                    btn.Image = btnimportfilesnames.Image
                    btn.ScreenTip = btnimportfilesnames.ScreenTip
                    btn.SuperTip = btnimportfilesnames.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnimportfilesnames_Click
                End If

                'Sheets 
                If btn.Label = "Delete Sheets" And a = True Then
                    ' "Delete Sheets" selects btndeleteblanksheets, so the menu text comes from
                    ' that button rather than from the stored name.
                    btn.Label = btndeleteblanksheets.Label
                    btn.Image = btndeleteblanksheets.Image
                    btn.ScreenTip = btndeleteblanksheets.ScreenTip
                    btn.SuperTip = btndeleteblanksheets.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btndeleteblanksheets_Click
                End If

                ' This case is tested before the "Sheets" case. Both compare whole strings, so
                ' "Sort Sheets" matches only here.
                If btn.Label = "Sort Sheets" And a = True Then
                    btn.Label = btnsortsheets.Label
                    btn.Image = btnsortsheets.Image
                    btn.ScreenTip = btnsortsheets.ScreenTip
                    btn.SuperTip = btnsortsheets.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnsortsheets_Click
                End If

                ' "Sheets" is compared as the whole string, so it does not collide with "Delete
                ' Sheets" or "Sort Sheets".
                If btn.Label = "Sheets" And a = True Then
                    ' The bare "Sheets" selects btncountsheets. The control name is "Sheets".
                    btn.Label = btncountsheets.Label
                    btn.Image = btncountsheets.Image
                    btn.ScreenTip = btncountsheets.ScreenTip
                    btn.SuperTip = btncountsheets.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btncountsheets_Click
                End If

                'Counters 
                If btn.Label = "Words" And a = True Then
                    ' "Words" and "Chars" select btncountwords and btncountchars. Being single
                    ' words, their control names are unchanged.
                    btn.Label = btncountwords.Label
                    btn.Image = btncountwords.Image
                    btn.ScreenTip = btncountwords.ScreenTip
                    btn.SuperTip = btncountwords.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btncountwords_Click
                End If

                If btn.Label = "Chars" And a = True Then
                    btn.Label = btncountchars.Label
                    btn.Image = btncountchars.Image
                    btn.ScreenTip = btncountchars.ScreenTip
                    btn.SuperTip = btncountchars.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btncountchars_Click
                End If

                'Helpers
                If btn.Label = "Functions" And a = True Then
                    ' "Functions" selects btnfunctions, and "Formula Helper" below selects
                    ' btnformulahelper, with the control name "FormulaHelper".
                    btn.Label = btnfunctions.Label
                    btn.Image = btnfunctions.Image
                    btn.ScreenTip = btnfunctions.ScreenTip
                    btn.SuperTip = btnfunctions.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnfunctions_Click
                End If

                If btn.Label = "Formula Helper" And a = True Then
                    btn.Label = btnformulahelper.Label
                    btn.Image = btnformulahelper.Image
                    btn.ScreenTip = btnformulahelper.ScreenTip
                    btn.SuperTip = btnformulahelper.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnformulahelper_Click
                End If


                'Data Cleaning
                If btn.Label = "Data Cleaning" And a = True Then
                    ' Control name: "DataCleaning". The favorite clicks through to
                    ' btndatacleaning_Click.
                    btn.Label = btndatacleaning.Label
                    btn.Image = btndatacleaning.Image
                    btn.ScreenTip = btndatacleaning.ScreenTip
                    btn.SuperTip = btndatacleaning.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btndatacleaning_Click
                End If

                ' "Compare Sheets" selects btnworksheetscompare, while "Compare Lists" below
                ' selects btnlistscompare. Their control names are "CompareSheets" and
                ' "CompareLists".
                If btn.Label = "Compare Sheets" And a = True Then
                    btn.Label = btnworksheetscompare.Label
                    btn.Image = btnworksheetscompare.Image
                    btn.ScreenTip = btnworksheetscompare.ScreenTip
                    btn.SuperTip = btnworksheetscompare.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnworksheetscompare_Click
                End If

                If btn.Label = "Compare Lists" And a = True Then
                    btn.Label = btnlistscompare.Label
                    btn.Image = btnlistscompare.Image
                    btn.ScreenTip = btnlistscompare.ScreenTip
                    btn.SuperTip = btnlistscompare.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnlistscompare_Click
                End If

                'Backup
                If btn.Label = "Backup" And a = True Then
                    ' "Backup" selects btnbackup. The control name is unchanged.
                    btn.Label = btnbackup.Label
                    btn.Image = btnbackup.Image
                    btn.ScreenTip = btnbackup.ScreenTip
                    btn.SuperTip = btnbackup.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnbackup_Click
                End If

                'Settings
                If btn.Label = "Settings" And a = True Then
                    ' "Settings" is the last case. A value that reaches here unmatched leaves its
                    ' btn unused, and the loop moves to the next name.
                    btn.Label = btnsettings.Label
                    btn.Image = btnsettings.Image
                    btn.ScreenTip = btnsettings.ScreenTip
                    btn.SuperTip = btnsettings.SuperTip
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btnsettings_Click
                End If

            Next
            ' The favorites key is closed once the loop has handled every value name.
            key.Close()

        End If


    End Sub

End Class
