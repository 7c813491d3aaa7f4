Option Explicit On

Partial Public Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    ''' <summary>
    ''' Populates mnuFavorites1 from the DFEtabsFavorites key. Each value name picks one ribbon
    ''' tool, and the value's data must convert to True for the shortcut to appear. Nothing is
    ''' removed from the menu first, so a second call appends a second copy of every shortcut.
    ''' </summary>
    Sub Favorites1() 'Populates the favorite menu
        ' Opened read-only. When the key is missing, the method ends with the menu unchanged.
        Dim favoritesKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", False)
        ' FavoriteNames is filled once from the opened key, so the loop works on that array and
        ' does not pick up values written to the key while it runs.
        Dim FavoriteNames As String()
        If favoritesKey IsNot Nothing Then
            ' GetValueNames returns only the names; each value's data is fetched separately inside
            ' the loop. A key with no values gives an empty array, so the loop body never runs and
            ' only Close follows.
            FavoriteNames = favoritesKey.GetValueNames()
            ' Menu order follows the order GetValueNames returns, not the order of the checks
            ' below. A value name that matches none of the checks builds a button that is never
            ' added.
            For Each n As String In FavoriteNames
                Dim arr1() As String = Split(",", n)
                ' A new button is created for every value name, including names that end up
                ' unused, so each shortcut that is added is a separate object with its own Click
                ' handler.
                Dim favorite As Microsoft.Office.Tools.Ribbon.RibbonButton = Factory.CreateRibbonButton
                ' Label starts as the value name because every check below compares against Label,
                ' not n. A matching branch overwrites Label with the source button's label. The
                ' checks keep running with no ElseIf, so if a copied label ever equals a later
                ' key, the same tool is added again with a second handler.
                favorite.Label = n
                ' Tag keeps the value name because Label is overwritten when a check matches. The
                ' Reading Layout toggle and the Cell Format submenu get no Tag.
                favorite.Tag = n
                ' Name is the value name with spaces, slashes and dots removed. For example,
                ' "Select Interval Rows / Columns" becomes "SelectIntervalRowsColumns" and "Insert
                ' Title Rows..." becomes "InsertTitleRows".
                favorite.Name = n.Replace(" ", "").Replace("/", "").Replace(".", "")
                ' This reads the same key and value again, through a full path. A missing value
                ' converts to False. The Boolean conversion is implicit, so a DWORD 0 gives False
                ' and any other number gives True. A string must read as True, False or a number;
                ' otherwise the conversion throws and leaves the method, keeping whatever was
                ' already added.
                Dim checking As Boolean = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", n, Nothing)
                ' Keys must match the text in these checks as written, including any trailing
                ' "..." and the spaces around "/". A listed name whose value converts to False
                ' keeps the tool out of the menu.
                If favorite.Label = "Navigation" And checking = True Then
                    ' From here on, Label holds btnnavigation's label, and the later checks
                    ' compare against that.
                    favorite.Label = btnnavigation.Label
                    ' Label, ScreenTip and SuperTip are strings read from the source button at
                    ' this moment. A later change to btnnavigation does not reach the shortcut
                    ' until Favorites1 runs again, and that run appends new copies rather than
                    ' updating these.
                    favorite.Image = btnnavigation.Image
                    favorite.ScreenTip = btnnavigation.ScreenTip
                    favorite.SuperTip = btnnavigation.SuperTip

                    ' Items.Add puts the shortcut at the end of mnuFavorites1, after anything
                    ' already there, including shortcuts from earlier calls.
                    mnuFavorites1.Items.Add(favorite)
                    ' On click, btnnavigation_Click runs with this shortcut as sender, not
                    ' btnnavigation. A handler that reads the sender's Name or Tag sees
                    ' "Navigation" for both, the stripped name and the raw value name, rather than
                    ' btnnavigation's own values.
                    AddHandler favorite.Click, AddressOf btnnavigation_Click 'Adding handler
                End If
                If favorite.Label = "Work Area" And checking = True Then
                    favorite.Label = btnworkarea.Label
                    favorite.Image = btnworkarea.Image
                    favorite.ScreenTip = btnworkarea.ScreenTip
                    favorite.SuperTip = btnworkarea.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnworkarea_Click 'Adding handler
                End If
                If favorite.Label = "Reading Layout" And checking = True Then
                    ' Reading Layout gets a new toggle button instead of reusing favorite, so the
                    ' plain button built above is dropped. Only the label, image and tips are
                    ' copied; Checked is not taken from btnreadinglayout here. favorite.Label
                    ' stays "Reading Layout", so no later check matches this value.
                    Dim favorite1 As Microsoft.Office.Tools.Ribbon.RibbonToggleButton = Factory.CreateRibbonToggleButton
                    ' The label, image and tips come from btnreadinglayout, but favorite1 gets no
                    ' Name either, so the stripped name computed above never reaches the toggle.
                    favorite1.Label = btnreadinglayout.Label
                    favorite1.Image = btnreadinglayout.Image
                    favorite1.ScreenTip = btnreadinglayout.ScreenTip
                    favorite1.SuperTip = btnreadinglayout.SuperTip

                    mnuFavorites1.Items.Add(favorite1)
                    ' The handler receives favorite1, a RibbonToggleButton, as sender. Code in it
                    ' that reads the sender's Checked sees this toggle's own state, which is
                    ' separate from btnreadinglayout's.
                    AddHandler favorite1.Click, AddressOf Me.btnreadinglayout_Click1
                End If
                ' Trace for a "Row to Column" value holding DWORD 1: checking is True, Label
                ' matches, is replaced by btnrowtocolumn.Label, and the shortcut is added. Every
                ' later check then compares against that label. With DWORD 0, checking is False,
                ' Label stays "Row to Column", no later key equals it, and the button is
                ' discarded.
                If favorite.Label = "Row to Column" And checking = True Then
                    favorite.Label = btnrowtocolumn.Label
                    favorite.Image = btnrowtocolumn.Image
                    favorite.ScreenTip = btnrowtocolumn.ScreenTip
                    favorite.SuperTip = btnrowtocolumn.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnrowtocolumn_Click
                End If
                ' The key text and the source button are linked only by this string. Renaming
                ' btnselectrange or changing its label does not change which value name selects
                ' it; only editing the string here does.
                If favorite.Label = "Select Used Range" And checking = True Then
                    favorite.Label = btnselectrange.Label
                    favorite.Image = btnselectrange.Image
                    favorite.ScreenTip = btnselectrange.ScreenTip
                    favorite.SuperTip = btnselectrange.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnselectrange_Click
                End If
                ' Only spaces, slashes and dots are stripped for Name, and case is kept, so this
                ' value's Name becomes "Extendselectiontothelastusedrow".
                If favorite.Label = "Extend selection to the last used row" And checking = True Then
                    favorite.Label = btnselectlastrow.Label
                    favorite.Image = btnselectlastrow.Image
                    favorite.ScreenTip = btnselectlastrow.ScreenTip
                    favorite.SuperTip = btnselectlastrow.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnselectlastrow_Click
                End If
                ' This key and the one above differ only in their last word. Because the
                ' comparison is whole-string, each value name selects exactly one of the two.
                If favorite.Label = "Extend selection to the last used column" And checking = True Then
                    favorite.Label = btnselectlastcolumn.Label
                    favorite.Image = btnselectlastcolumn.Image
                    favorite.ScreenTip = btnselectlastcolumn.ScreenTip
                    favorite.SuperTip = btnselectlastcolumn.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnselectlastcolumn_Click
                End If
                If favorite.Label = "Select Merged Cells" And checking = True Then
                    favorite.Label = btnselectmerge.Label
                    favorite.Image = btnselectmerge.Image
                    favorite.ScreenTip = btnselectmerge.ScreenTip
                    favorite.SuperTip = btnselectmerge.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnselectmerge_Click
                End If
                If favorite.Label = "Select Interval Rows / Columns" And checking = True Then
                    favorite.Label = btnSelectInterval.Label
                    favorite.Image = btnSelectInterval.Image
                    favorite.ScreenTip = btnSelectInterval.ScreenTip
                    favorite.SuperTip = btnSelectInterval.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnSelectInterval_Click
                End If
                If favorite.Label = "Select Specific Cells" And checking = True Then
                    favorite.Label = btnSelectSpecificCells.Label
                    favorite.Image = btnSelectSpecificCells.Image
                    favorite.ScreenTip = btnSelectSpecificCells.ScreenTip
                    favorite.SuperTip = btnSelectSpecificCells.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnSelectSpecificCells_Click
                End If
                ' The trailing dots are part of the key. A value named "Insert Title Rows" without
                ' them matches nothing, because dots are stripped only for Name and not for this
                ' comparison.
                If favorite.Label = "Insert Title Rows..." And checking = True Then
                    favorite.Label = btnInsertTitleRows.Label
                    favorite.Image = btnInsertTitleRows.Image
                    favorite.ScreenTip = btnInsertTitleRows.ScreenTip
                    favorite.SuperTip = btnInsertTitleRows.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnInsertTitleRows_Click
                End If
                If favorite.Label = "Insert Blank Rows and Columns" And checking = True Then
                    favorite.Label = btninsertempty.Label
                    favorite.Image = btninsertempty.Image
                    favorite.ScreenTip = btninsertempty.ScreenTip
                    favorite.SuperTip = btninsertempty.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btninsertempty_Click
                End If
                ' The shortcut shows btnrandomgenerator's label, so the menu text need not read
                ' "Insert Random Data". The key only selects the tool.
                If favorite.Label = "Insert Random Data" And checking = True Then
                    favorite.Label = btnrandomgenerator.Label
                    favorite.Image = btnrandomgenerator.Image
                    favorite.ScreenTip = btnrandomgenerator.ScreenTip
                    favorite.SuperTip = btnrandomgenerator.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnrandomgenerator_Click
                End If
                If favorite.Label = "Insert Barcode" And checking = True Then
                    favorite.Label = btnBarcode.Label
                    favorite.Image = btnBarcode.Image
                    favorite.ScreenTip = btnBarcode.ScreenTip
                    favorite.SuperTip = btnBarcode.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnBarcode_Click
                End If
                ' "Date Picker" selects btncalendarshow. As with every branch, the visible text
                ' comes from the source button and the key stays hidden in Name and Tag.
                If favorite.Label = "Date Picker" And checking = True Then
                    favorite.Label = btncalendarshow.Label
                    favorite.Image = btncalendarshow.Image
                    favorite.ScreenTip = btncalendarshow.ScreenTip
                    favorite.SuperTip = btncalendarshow.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btncalendarshow_Click
                End If
                If favorite.Label = "Fill Blank Cells..." And checking = True Then
                    favorite.Label = btnFillBlankCells.Label
                    favorite.Image = btnFillBlankCells.Image
                    favorite.ScreenTip = btnFillBlankCells.ScreenTip
                    favorite.SuperTip = btnFillBlankCells.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnFillBlankCells_Click
                End If
                ' The key spells "Or" with a capital O. Unless the project sets Option Compare
                ' Text, "=" compares strings case-sensitively, so "Batch insert or delete check
                ' boxes" selects nothing.
                If favorite.Label = "Batch Insert Or Delete Check Boxes" And checking = True Then
                    favorite.Label = btnInsertCheckBoxes.Label
                    favorite.Image = btnInsertCheckBoxes.Image
                    favorite.ScreenTip = btnInsertCheckBoxes.ScreenTip
                    favorite.SuperTip = btnInsertCheckBoxes.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnInsertCheckBoxes_Click
                End If
                If favorite.Label = "Batch Insert Or Delete Option Buttons" And checking = True Then
                    favorite.Label = btnInsertOptionButtons.Label
                    favorite.Image = btnInsertOptionButtons.Image
                    favorite.ScreenTip = btnInsertOptionButtons.ScreenTip
                    favorite.SuperTip = btnInsertOptionButtons.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnInsertOptionButtons_Click
                End If
                ' For this value, Name becomes "ColorDeleteRows": the spaces and the slash are
                ' removed, and Tag keeps "Color / Delete Rows".
                If favorite.Label = "Color / Delete Rows" And checking = True Then
                    favorite.Label = btndeleterows.Label
                    favorite.Image = btndeleterows.Image
                    favorite.ScreenTip = btndeleterows.ScreenTip
                    favorite.SuperTip = btndeleterows.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btndeleterows_Click
                End If
                ' "Delete Columns" selects btncolumns. The pairing exists only in this check, so a
                ' value for this key and the tool it opens must be changed together here.
                If favorite.Label = "Delete Columns" And checking = True Then
                    favorite.Label = btncolumns.Label
                    favorite.Image = btncolumns.Image
                    favorite.ScreenTip = btncolumns.ScreenTip
                    favorite.SuperTip = btncolumns.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btncolumns_Click
                End If
                If favorite.Label = "Delete Illustrations and Objects" And checking = True Then
                    favorite.Label = btndeleteillustrations.Label
                    favorite.Image = btndeleteillustrations.Image
                    favorite.ScreenTip = btndeleteillustrations.ScreenTip
                    favorite.SuperTip = btndeleteillustrations.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btndeleteillustrations_Click
                End If
                ' For this value, Name becomes "RemoveAllMacros", since the three dots are removed
                ' along with the spaces.
                If favorite.Label = "Remove All Macros..." And checking = True Then
                    favorite.Label = btnRemoveallMacro.Label
                    favorite.Image = btnRemoveallMacro.Image
                    favorite.ScreenTip = btnRemoveallMacro.ScreenTip
                    favorite.SuperTip = btnRemoveallMacro.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnRemoveallMacro_Click
                End If
                ' "Add Text..." selects btnfillbeforeafter, and the shortcut shows that button's
                ' label rather than the key.
                If favorite.Label = "Add Text..." And checking = True Then
                    favorite.Label = btnfillbeforeafter.Label
                    favorite.Image = btnfillbeforeafter.Image
                    favorite.ScreenTip = btnfillbeforeafter.ScreenTip
                    favorite.SuperTip = btnfillbeforeafter.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnfillbeforeafter_Click
                End If
                If favorite.Label = "Extract Text..." And checking = True Then
                    favorite.Label = btnExtractText.Label
                    favorite.Image = btnExtractText.Image
                    favorite.ScreenTip = btnExtractText.ScreenTip
                    favorite.SuperTip = btnExtractText.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnExtractText_Click
                End If
                ' "Trim Spaces" selects btnremovespaces. The key has no trailing dots, unlike
                ' several neighbouring text tools, so it must be stored without them.
                If favorite.Label = "Trim Spaces" And checking = True Then
                    favorite.Label = btnremovespaces.Label
                    favorite.Image = btnremovespaces.Image
                    favorite.ScreenTip = btnremovespaces.ScreenTip
                    favorite.SuperTip = btnremovespaces.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnremovespaces_Click
                End If
                If favorite.Label = "Remove by Position..." And checking = True Then
                    favorite.Label = btnremovebyposition.Label
                    favorite.Image = btnremovebyposition.Image
                    favorite.ScreenTip = btnremovebyposition.ScreenTip
                    favorite.SuperTip = btnremovebyposition.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnremovebyposition_Click
                End If
                ' "Remove Characters..." selects btncharsnumbers, and clicking the shortcut runs
                ' btncharsnumbers_Click with the shortcut as sender.
                If favorite.Label = "Remove Characters..." And checking = True Then
                    favorite.Label = btncharsnumbers.Label
                    favorite.Image = btncharsnumbers.Image
                    favorite.ScreenTip = btncharsnumbers.ScreenTip
                    favorite.SuperTip = btncharsnumbers.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btncharsnumbers_Click
                End If
                If favorite.Label = "Change Case" And checking = True Then
                    favorite.Label = btnchangecase.Label
                    favorite.Image = btnchangecase.Image
                    favorite.ScreenTip = btnchangecase.ScreenTip
                    favorite.SuperTip = btnchangecase.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnchangecase_Click
                End If
                If favorite.Label = "Reverse Text Order..." And checking = True Then
                    favorite.Label = btnreversetextorder.Label
                    favorite.Image = btnreversetextorder.Image
                    favorite.ScreenTip = btnreversetextorder.ScreenTip
                    favorite.SuperTip = btnreversetextorder.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnreversetextorder_Click
                End If
                ' Example of the chained checks: if btnsplit.Label were exactly "Merge", a "Split"
                ' value would also pass the Merge check below. The same button would then be added
                ' to mnuFavorites1 a second time, relabelled from btnmerge and carrying both
                ' btnsplit_Click and btnmerge_Click.
                If favorite.Label = "Split" And checking = True Then
                    favorite.Label = btnsplit.Label
                    favorite.Image = btnsplit.Image
                    favorite.ScreenTip = btnsplit.ScreenTip
                    favorite.SuperTip = btnsplit.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnsplit_Click
                End If
                If favorite.Label = "Merge" And checking = True Then
                    favorite.Label = btnmerge.Label
                    favorite.Image = btnmerge.Image
                    favorite.ScreenTip = btnmerge.ScreenTip
                    favorite.SuperTip = btnmerge.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnmerge_Click
                End If
                ' "Write Amounts" selects btnwriteoutamounts. The shortcut's tips come from that
                ' button, so they describe the tool, not the key.
                If favorite.Label = "Write Amounts" And checking = True Then
                    favorite.Label = btnwriteoutamounts.Label
                    favorite.Image = btnwriteoutamounts.Image
                    favorite.ScreenTip = btnwriteoutamounts.ScreenTip
                    favorite.SuperTip = btnwriteoutamounts.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnwriteoutamounts_Click
                End If
                ' For this value, Name becomes "AlternateRowColumnShading", with the spaces, the
                ' slash and the three dots all removed.
                If favorite.Label = "Alternate Row / Column Shading..." And checking = True Then
                    favorite.Label = btnShadeRowColumn.Label
                    favorite.Image = btnShadeRowColumn.Image
                    favorite.ScreenTip = btnShadeRowColumn.ScreenTip
                    favorite.SuperTip = btnShadeRowColumn.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnShadeRowColumn_Click
                End If
                ' Each value here that converts to True builds a new submenu. A second call to
                ' Favorites1 therefore adds another submenu, and the CKA key is read again for it.
                If favorite.Label = "Cell Format" And checking = True Then
                    favorite.Label = btncellcolorsadd.Label
                    favorite.Image = btncellcolorsadd.Image
                    favorite.ScreenTip = btncellcolorsadd.ScreenTip
                    favorite.SuperTip = btncellcolorsadd.SuperTip

                    ' This runs after the copy, so the shortcut keeps btncellcolorsadd's image and
                    ' tips but shows this fixed label. The fixed label matches none of the later
                    ' checks, so nothing more is added for this value.
                    favorite.Label = "Add, Edit or Remove Buttons"
                    ' The submenu is a new RibbonMenu on every pass. It is filled completely
                    ' before being added to mnuFavorites1 further down.
                    Dim menu As Microsoft.Office.Tools.Ribbon.RibbonMenu = Factory.CreateRibbonMenu
                    ' The submenu takes Menu4's label, image and tips before any user buttons are
                    ' read, so it keeps them even when the CKA key is missing or empty.
                    menu.Label = Menu4.Label
                    menu.Image = Menu4.Image
                    menu.ScreenTip = Menu4.ScreenTip
                    menu.SuperTip = Menu4.SuperTip
                    ' Unlike every other branch, favorite goes into the new submenu rather than
                    ' straight into mnuFavorites1, so it becomes the submenu's first item.
                    menu.Items.Add(favorite)
                    ' User-defined buttons come from the CKA key. Each value name becomes a
                    ' button's Name and Tag, and the value's data becomes its label.
                    Dim userButtonsKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\CKA", False)
                    Dim CKANames As String()
                    ' A missing CKA key leaves the submenu holding only the shortcut.
                    If userButtonsKey Is Nothing = False Then
                        ' Example: a CKA value named "Report" with string data "Run report" yields
                        ' a button whose Name and Tag are "Report" and whose label is "Run
                        ' report".
                        CKANames = userButtonsKey.GetValueNames()
                        For Each CN As String In CKANames
                            Dim arr8() As String = Split(",", CN)
                            ' A new button is created per CKA value, so each one is a separate
                            ' item with its own handler registration.
                            Dim RibbonCKAbutton As Microsoft.Office.Tools.Ribbon.RibbonButton = Factory.CreateRibbonButton
                            ' The raw value name is used here, unlike the stripped favorite names
                            ' above, so spaces and punctuation stay in it.
                            RibbonCKAbutton.Name = CN
                            ' The data is converted to String implicitly, so a DWORD value shows
                            ' as its decimal digits.
                            RibbonCKAbutton.Label = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\CKA", CN, Nothing)
                            RibbonCKAbutton.Tag = CN
                            ' User buttons follow the shortcut in the order GetValueNames returned
                            ' them.
                            menu.Items.Add(RibbonCKAbutton)
                            ' Every user button shares RibbonButton_Click. Name and Tag carry the
                            ' value name, and apart from the label that is the only per-button
                            ' data set here.
                            AddHandler RibbonCKAbutton.Click, AddressOf RibbonButton_Click
                        Next
                        ' userButtonsKey is used only to list names. Each label is read through
                        ' the full path by GetValue, so closing here does not affect the labels
                        ' already assigned.
                        userButtonsKey.Close()
                    End If
                    ' The submenu goes into the favorites menu, not the shortcut. The shortcut
                    ' sits inside the submenu as its first item, above the user buttons.
                    mnuFavorites1.Items.Add(menu)
                    ' The handler goes on the shortcut inside the submenu; the submenu itself gets
                    ' no Click handler.
                    AddHandler favorite.Click, AddressOf btncellcolorsadd_Click
                End If
                ' "Duplicates" selects btncolorduplicates. A Cell Format value cannot reach this
                ' check, because that branch left a fixed label that matches no key.
                If favorite.Label = "Duplicates" And checking = True Then
                    favorite.Label = btncolorduplicates.Label
                    favorite.Image = btncolorduplicates.Image
                    favorite.ScreenTip = btncolorduplicates.ScreenTip
                    favorite.SuperTip = btncolorduplicates.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btncolorduplicates_Click
                End If
                If favorite.Label = "Count by Color" And checking = True Then
                    favorite.Label = btncountbycolor.Label
                    favorite.Image = btncountbycolor.Image
                    favorite.ScreenTip = btncountbycolor.ScreenTip
                    favorite.SuperTip = btncountbycolor.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btncountbycolor_Click
                End If
                ' "Comments" selects btncommentsassistant. The key is a single word, so
                ' whole-string matching keeps it apart from any longer key that contains it.
                If favorite.Label = "Comments" And checking = True Then
                    favorite.Label = btncommentsassistant.Label
                    favorite.Image = btncommentsassistant.Image
                    favorite.ScreenTip = btncommentsassistant.ScreenTip
                    favorite.SuperTip = btncommentsassistant.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btncommentsassistant_Click
                End If
                If favorite.Label = "Filter" And checking = True Then
                    favorite.Label = btnfilter.Label
                    favorite.Image = btnfilter.Image
                    favorite.ScreenTip = btnfilter.ScreenTip
                    favorite.SuperTip = btnfilter.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnfilter_Click
                End If
                If favorite.Label = "Clear" And checking = True Then
                    favorite.Label = btnclear.Label
                    favorite.Image = btnclear.Image
                    favorite.ScreenTip = btnclear.ScreenTip
                    favorite.SuperTip = btnclear.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnclear_Click
                End If
                ' This key and the next both end in "Hyperlinks...". The whole-string comparison
                ' keeps them apart, so each selects only its own tool.
                If favorite.Label = "Convert Hyperlinks..." And checking = True Then
                    favorite.Label = btnConvertHyperlinks.Label
                    favorite.Image = btnConvertHyperlinks.Image
                    favorite.ScreenTip = btnConvertHyperlinks.ScreenTip
                    favorite.SuperTip = btnConvertHyperlinks.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnConvertHyperlinks_Click
                End If
                If favorite.Label = "Sheets Names to Hyperlinks..." And checking = True Then
                    favorite.Label = btnsheetsname.Label
                    favorite.Image = btnsheetsname.Image
                    favorite.ScreenTip = btnsheetsname.ScreenTip
                    favorite.SuperTip = btnsheetsname.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnsheetsname_Click
                End If
                ' "Export" selects btnexportsheets, and the shortcut shows that button's label.
                If favorite.Label = "Export" And checking = True Then
                    favorite.Label = btnexportsheets.Label
                    favorite.Image = btnexportsheets.Image
                    favorite.ScreenTip = btnexportsheets.ScreenTip
                    favorite.SuperTip = btnexportsheets.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnexportsheets_Click
                End If
                ' "Files Lister" selects btnimportfilesnames. The key and the button name share no
                ' words, so this line is the only link between them.
                If favorite.Label = "Files Lister" And checking = True Then
                    favorite.Label = btnimportfilesnames.Label
                    favorite.Image = btnimportfilesnames.Image
                    favorite.ScreenTip = btnimportfilesnames.ScreenTip
                    favorite.SuperTip = btnimportfilesnames.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnimportfilesnames_Click
                End If
                ' "Delete Sheets" selects btndeleteblanksheets and runs btndeleteblanksheets_Click
                ' when the shortcut is clicked.
                If favorite.Label = "Delete Sheets" And checking = True Then
                    favorite.Label = btndeleteblanksheets.Label
                    favorite.Image = btndeleteblanksheets.Image
                    favorite.ScreenTip = btndeleteblanksheets.ScreenTip
                    favorite.SuperTip = btndeleteblanksheets.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btndeleteblanksheets_Click
                End If
                If favorite.Label = "Sort Sheets" And checking = True Then
                    favorite.Label = btnsortsheets.Label
                    favorite.Image = btnsortsheets.Image
                    favorite.ScreenTip = btnsortsheets.ScreenTip
                    favorite.SuperTip = btnsortsheets.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnsortsheets_Click
                End If
                ' This is a whole-string comparison, so "Sort Sheets" and "Delete Sheets" do not
                ' match here.
                If favorite.Label = "Sheets" And checking = True Then
                    ' "Sheets" selects btncountsheets, which sits beside btncountwords and
                    ' btncountchars in the checks that follow.
                    favorite.Label = btncountsheets.Label
                    favorite.Image = btncountsheets.Image
                    favorite.ScreenTip = btncountsheets.ScreenTip
                    favorite.SuperTip = btncountsheets.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btncountsheets_Click
                End If
                If favorite.Label = "Words" And checking = True Then
                    favorite.Label = btncountwords.Label
                    favorite.Image = btncountwords.Image
                    favorite.ScreenTip = btncountwords.ScreenTip
                    favorite.SuperTip = btncountwords.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btncountwords_Click
                End If
                ' "Chars" selects btncountchars. It needs its own value name, separate from
                ' "Words" above.
                If favorite.Label = "Chars" And checking = True Then
                    favorite.Label = btncountchars.Label
                    favorite.Image = btncountchars.Image
                    favorite.ScreenTip = btncountchars.ScreenTip
                    favorite.SuperTip = btncountchars.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btncountchars_Click
                End If
                If favorite.Label = "Functions" And checking = True Then
                    favorite.Label = btnfunctions.Label
                    favorite.Image = btnfunctions.Image
                    favorite.ScreenTip = btnfunctions.ScreenTip
                    favorite.SuperTip = btnfunctions.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnfunctions_Click
                End If
                If favorite.Label = "Formula Helper" And checking = True Then
                    favorite.Label = btnformulahelper.Label
                    favorite.Image = btnformulahelper.Image
                    favorite.ScreenTip = btnformulahelper.ScreenTip
                    favorite.SuperTip = btnformulahelper.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnformulahelper_Click
                End If
                If favorite.Label = "Data Cleaning" And checking = True Then
                    favorite.Label = btndatacleaning.Label
                    favorite.Image = btndatacleaning.Image
                    favorite.ScreenTip = btndatacleaning.ScreenTip
                    favorite.SuperTip = btndatacleaning.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btndatacleaning_Click
                End If
                ' "Compare Sheets" selects btnworksheetscompare, and the next check pairs "Compare
                ' Lists" with btnlistscompare. The shared first word does not matter, since each
                ' comparison is whole-string.
                If favorite.Label = "Compare Sheets" And checking = True Then
                    favorite.Label = btnworksheetscompare.Label
                    favorite.Image = btnworksheetscompare.Image
                    favorite.ScreenTip = btnworksheetscompare.ScreenTip
                    favorite.SuperTip = btnworksheetscompare.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnworksheetscompare_Click
                End If
                If favorite.Label = "Compare Lists" And checking = True Then
                    favorite.Label = btnlistscompare.Label
                    favorite.Image = btnlistscompare.Image
                    favorite.ScreenTip = btnlistscompare.ScreenTip
                    favorite.SuperTip = btnlistscompare.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnlistscompare_Click
                End If
                If favorite.Label = "Backup" And checking = True Then
                    favorite.Label = btnbackup.Label
                    favorite.Image = btnbackup.Image
                    favorite.ScreenTip = btnbackup.ScreenTip
                    favorite.SuperTip = btnbackup.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnbackup_Click
                End If
                ' This is the last check. A button whose Label matched nothing by this point is
                ' left unreferenced, and the next iteration starts with a new one.
                If favorite.Label = "Settings" And checking = True Then
                    favorite.Label = btnsettings.Label
                    favorite.Image = btnsettings.Image
                    favorite.ScreenTip = btnsettings.ScreenTip
                    favorite.SuperTip = btnsettings.SuperTip

                    mnuFavorites1.Items.Add(favorite)
                    AddHandler favorite.Click, AddressOf btnsettings_Click
                End If
            Next
            ' favoritesKey serves only GetValueNames. Each per-value read in the loop goes through
            ' My.Computer.Registry.GetValue with its own full path.
            favoritesKey.Close()
        End If

    End Sub

End Class
