Imports Microsoft.Win32
Imports DD = Microsoft.Office.Interop
Imports System.Deployment.Application
Imports System.Globalization
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Interop
Imports System.Windows.Forms
Imports System.Drawing
Partial Public Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase
    ''' <summary>
    ''' Builds the Favorites menu from the value names under HKCU\Software\Dose\Favorites. Each
    ''' stored name that matches one of the fixed names below, and is enabled, becomes an entry. The
    ''' entry copies a ribbon tool's caption, image and tips and runs that tool's Click handler.
    ''' </summary>
    Sub Favorites()
        ' A missing key returns Nothing and leaves the menu with no entries. Nothing here clears
        ' mnuFavorites, so a second call appends a second copy of every favorite. Items can be
        ' added to mnuFavorites at run time only when its Dynamic property is True.
        Dim regFavoritesName As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Dose\Favorites", True)
        ' The Favorites key is opened with write access. Where the user may read the key but not
        ' write it, OpenSubKey throws SecurityException instead of returning Nothing. This test
        ' handles only the case where the key is missing.
        If Not regFavoritesName Is Nothing Then

            ' GetValueNames lists values only, not subkeys. The menu follows the order it returns,
            ' not the order of the tests below. Value names within one key are unique, so each
            ' stored name is seen once.
            Dim namesFavoritesName As String() = regFavoritesName.GetValueNames()
            ' Each pass handles one stored name on its own: it gets its own button, its own
            ' enabled flag and its own run through the chain of tests below. A key that exists but
            ' holds no values gives an empty array, so the body never runs and the method only
            ' closes the key.
            For Each nameFavoritesName As String In namesFavoritesName
                ' A name that matches none of the tests still creates this button, but it is never
                ' added to any menu.
                Dim btnFavoritesMenu__1_ As RibbonButton = Me.Factory.CreateRibbonButton()
                ' Label starts as the raw stored name because every test below reads Label, not
                ' Tag or Name. String = follows the project's Option Compare setting. Under the
                ' default Binary setting the match is exact and case-sensitive, so a stored
                ' "dashboard" would not match "Dashboard".
                btnFavoritesMenu__1_.Label = nameFavoritesName
                ' Tag keeps the stored name, and it is the only copy left once a match overwrites
                ' Label.
                btnFavoritesMenu__1_.Tag = nameFavoritesName
                ' Name is the stored name with every "Dose", "Emoticons" and "Preview" removed,
                ' case-sensitively. "Select Range" stays "Select Range", and "Emoticons Calendar"
                ' would become " Calendar". The tests below match on Label, not Name.
                btnFavoritesMenu__1_.Name = nameFavoritesName.Replace("Dose", "").Replace("Emoticons", "").Replace("Preview", "")
                ' The enabled flag is read from a value of the same name under
                ' Software\Dose\Emoticons, not under Favorites. A missing key or value gives
                ' Nothing, which CBool turns into False, so the entry is skipped. A DWORD of 1 or
                ' the string "True" enables it, and 0 or "False" disables it. A string CBool
                ' cannot parse, such as "yes", throws InvalidCastException. That ends the build
                ' and leaves only the entries already added.
                Dim enabled12 As Boolean = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Dose\Emoticons", nameFavoritesName, Nothing))
                ' Each favorite is tested by a separate If, not ElseIf, and a match overwrites
                ' Label with the tool's caption. Every later test therefore compares against that
                ' new caption. Suppose btnsplit.Label were "Merge": the same button would then be
                ' added a second time with a second Click handler. Keep tool captions distinct
                ' from the stored names tested after them.
                If btnFavoritesMenu__1_.Label = "Dashboard" And enabled12 = True Then
                    ' Only Label, Image, ScreenTip and SuperTip are copied, once, at build time.
                    ' The tool's OfficeImageId, ShowImage, Enabled and Visible are not copied, and
                    ' later changes to the tool do not reach this entry.
                    btnFavoritesMenu__1_.Label = btnnavigation.Label
                    btnFavoritesMenu__1_.Image = btnnavigation.Image
                    btnFavoritesMenu__1_.ScreenTip = btnnavigation.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnnavigation.SuperTip
                    ' The entry joins the menu before its handler is attached. The order does no
                    ' harm, because the entry cannot be pressed while this method is still
                    ' running, so the handler is in place before any click can reach it.
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    ' The favorite runs the tool's own handler, but sender and e.Control are the
                    ' favorite button, not btnnavigation.
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnnavigation_Click
                End If
                ' This test sees whatever Label the Dashboard test left. For a stored "Workarea"
                ' that test failed, so Label is still "Workarea" and matches here. For a stored
                ' "Dashboard", Label now holds btnnavigation's caption and matches here only if
                ' that caption is exactly "Workarea".
                If btnFavoritesMenu__1_.Label = "Workarea" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnworkarea.Label
                    btnFavoritesMenu__1_.Image = btnworkarea.Image
                    btnFavoritesMenu__1_.ScreenTip = btnworkarea.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnworkarea.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnworkarea_Click
                End If
                ' This branch never adds btnFavoritesMenu__1_ and builds a toggle button in its
                ' place. The unused button keeps the Label "Picture", so no later test matches it.
                If btnFavoritesMenu__1_.Label = "Picture" And enabled12 = True Then
                    ' Only the four display properties are copied. Checked starts False, and
                    ' nothing in this method keeps it in step with btnreadinglayout.
                    Dim btnFavoritesMenu__0_ As RibbonToggleButton = Me.Factory.CreateRibbonToggleButton()
                    ' The toggle gets no Name and no Tag, unlike the plain entries, so the stored
                    ' name "Picture" survives only on the unused button. An enabled stored
                    ' "Picture" yields a toggle, and a disabled one yields nothing.
                    btnFavoritesMenu__0_.Label = btnreadinglayout.Label
                    btnFavoritesMenu__0_.Image = btnreadinglayout.Image
                    btnFavoritesMenu__0_.ScreenTip = btnreadinglayout.ScreenTip
                    btnFavoritesMenu__0_.SuperTip = btnreadinglayout.SuperTip
                    ' The toggle takes the place in mnuFavorites that "Picture" holds in the
                    ' GetValueNames order, like every other entry, not the place of this test in
                    ' the chain.
                    mnuFavorites.Items.Add(btnFavoritesMenu__0_)
                    ' The handler is shared with btnreadinglayout, so here sender and e.Control
                    ' are the new toggle, not btnreadinglayout.
                    AddHandler btnFavoritesMenu__0_.Click, AddressOf Me.btnreadinglayout_Click
                End If
                ' Every test uses whole-string equality, not containment. A stored "Rows to
                ' Columns" therefore never matches the later "Columns" test, and a stored
                ' "Columns" never matches this one, so each reaches only its own tool.
                If btnFavoritesMenu__1_.Label = "Rows to Columns" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnrowtocolumn.Label
                    btnFavoritesMenu__1_.Image = btnrowtocolumn.Image
                    btnFavoritesMenu__1_.ScreenTip = btnrowtocolumn.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnrowtocolumn.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnrowtocolumn_Click
                End If
                ' Worked case: take a stored "Select Range" whose value under
                ' Software\Dose\Emoticons is the DWORD 2. CBool turns any non-zero number into
                ' True, so the test passes. Label becomes btnselectrange's caption, and the button
                ' is added with btnselectrange_Click attached.
                If btnFavoritesMenu__1_.Label = "Select Range" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnselectrange.Label
                    btnFavoritesMenu__1_.Image = btnselectrange.Image
                    btnFavoritesMenu__1_.ScreenTip = btnselectrange.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnselectrange.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnselectrange_Click
                End If
                ' And evaluates both sides even when the first is False. Both sides here are plain
                ' comparisons with no side effects, so AndAlso would give the same outcome. A
                ' stored name with a typo, such as "Select Last Rows", passes none of the tests
                ' and raises no error.
                If btnFavoritesMenu__1_.Label = "Select Last Row" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnselectlastrow.Label
                    btnFavoritesMenu__1_.Image = btnselectlastrow.Image
                    btnFavoritesMenu__1_.ScreenTip = btnselectlastrow.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnselectlastrow.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnselectlastrow_Click
                End If
                ' "Select Last Column" and "Select Last Row" are separate literals in separate
                ' tests, and each reads its own enabled value under its own full name. Enabling
                ' one in the Emoticons key therefore leaves the other unchanged.
                If btnFavoritesMenu__1_.Label = "Select Last Column" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnselectlastcolumn.Label
                    btnFavoritesMenu__1_.Image = btnselectlastcolumn.Image
                    btnFavoritesMenu__1_.ScreenTip = btnselectlastcolumn.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnselectlastcolumn.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnselectlastcolumn_Click
                End If
                ' A stored "Select Merge Cells" contains the word Merge, yet it never reaches the
                ' later "Merge" test under its stored name. By then Label holds btnselectmerge's
                ' caption, and only that caption is compared.
                If btnFavoritesMenu__1_.Label = "Select Merge Cells" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnselectmerge.Label
                    btnFavoritesMenu__1_.Image = btnselectmerge.Image
                    btnFavoritesMenu__1_.ScreenTip = btnselectmerge.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnselectmerge.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnselectmerge_Click
                End If
                ' The stored name says "Fixed" while the control is btnSelectInterval. VB
                ' identifiers are case-insensitive, so the mixed casing of control names in this
                ' method does not affect which control is used. The quoted strings, by contrast,
                ' must match the stored names exactly.
                If btnFavoritesMenu__1_.Label = "Select Fixed Interval" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnSelectInterval.Label
                    btnFavoritesMenu__1_.Image = btnSelectInterval.Image
                    btnFavoritesMenu__1_.ScreenTip = btnSelectInterval.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnSelectInterval.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnSelectInterval_Click
                End If
                ' The stored names of the selection tools all begin with "Select", but each test
                ' needs the whole string. A stored "Select" on its own matches nothing.
                If btnFavoritesMenu__1_.Label = "Select Specific Cells" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnSelectSpecificCells.Label
                    btnFavoritesMenu__1_.Image = btnSelectSpecificCells.Image
                    btnFavoritesMenu__1_.ScreenTip = btnSelectSpecificCells.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnSelectSpecificCells.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnSelectSpecificCells_Click
                End If
                ' A stored "Insert Title Rows" and a stored "Insert Empty Rows" are different
                ' value names. Both can be present and enabled at once, giving two entries in
                ' GetValueNames order rather than in the order of these tests.
                If btnFavoritesMenu__1_.Label = "Insert Title Rows" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnInsertTitleRows.Label
                    btnFavoritesMenu__1_.Image = btnInsertTitleRows.Image
                    btnFavoritesMenu__1_.ScreenTip = btnInsertTitleRows.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnInsertTitleRows.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnInsertTitleRows_Click
                End If
                ' Here is a concrete case of the chain rule. If btnInsertTitleRows's caption were
                ' exactly "Insert Empty Rows", a stored "Insert Title Rows" would pass both this
                ' test and the one above it.
                If btnFavoritesMenu__1_.Label = "Insert Empty Rows" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btninsertempty.Label
                    btnFavoritesMenu__1_.Image = btninsertempty.Image
                    btnFavoritesMenu__1_.ScreenTip = btninsertempty.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btninsertempty.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btninsertempty_Click
                End If
                ' For a disabled "Random Generator" the Label comparison is True, but And with a
                ' False enabled12 makes the whole test False. No caption is copied, and the button
                ' is dropped when the pass ends.
                If btnFavoritesMenu__1_.Label = "Random Generator" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnrandomgenerator.Label
                    btnFavoritesMenu__1_.Image = btnrandomgenerator.Image
                    btnFavoritesMenu__1_.ScreenTip = btnrandomgenerator.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnrandomgenerator.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnrandomgenerator_Click
                End If
                ' A stored "Emoticons Calendar" fails this test, because only Name has the prefix
                ' stripped and Label still holds the full stored name. Only a stored name that is
                ' exactly "Calendar" reaches btncalendarshow.
                If btnFavoritesMenu__1_.Label = "Calendar" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btncalendarshow.Label
                    btnFavoritesMenu__1_.Image = btncalendarshow.Image
                    btnFavoritesMenu__1_.ScreenTip = btncalendarshow.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btncalendarshow.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btncalendarshow_Click
                End If
                If btnFavoritesMenu__1_.Label = "Fill Blank Cells" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnFillBlankCells.Label
                    btnFavoritesMenu__1_.Image = btnFillBlankCells.Image
                    btnFavoritesMenu__1_.ScreenTip = btnFillBlankCells.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnFillBlankCells.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnFillBlankCells_Click
                End If
                ' The stored name spells "Checkboxes" with a lower-case b, while the control is
                ' btnInsertCheckBoxes. Under a Binary Option Compare a stored "Insert CheckBoxes"
                ' would not match, and the same holds for "Delete Checkboxes" further down.
                If btnFavoritesMenu__1_.Label = "Insert Checkboxes" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnInsertCheckBoxes.Label
                    btnFavoritesMenu__1_.Image = btnInsertCheckBoxes.Image
                    btnFavoritesMenu__1_.ScreenTip = btnInsertCheckBoxes.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnInsertCheckBoxes.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnInsertCheckBoxes_Click
                End If
                ' "Insert Option Buttons" and "Delete Option Buttons" each read their own enabled
                ' value under Software\Dose\Emoticons by their full stored name. Turning one on
                ' leaves the other as it was.
                If btnFavoritesMenu__1_.Label = "Insert Option Buttons" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnInsertOptionButtons.Label
                    btnFavoritesMenu__1_.Image = btnInsertOptionButtons.Image
                    btnFavoritesMenu__1_.ScreenTip = btnInsertOptionButtons.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnInsertOptionButtons.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnInsertOptionButtons_Click
                End If
                ' "Delete Rows" is compared as a whole. It is independent of "Rows to Columns" and
                ' "Insert Empty Rows" even though all three contain the word Rows.
                If btnFavoritesMenu__1_.Label = "Delete Rows" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btndeleterows.Label
                    btnFavoritesMenu__1_.Image = btndeleterows.Image
                    btnFavoritesMenu__1_.ScreenTip = btndeleterows.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btndeleterows.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btndeleterows_Click
                End If
                If btnFavoritesMenu__1_.Label = "Columns" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btncolumns.Label
                    btnFavoritesMenu__1_.Image = btncolumns.Image
                    btnFavoritesMenu__1_.ScreenTip = btncolumns.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btncolumns.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btncolumns_Click
                End If
                ' Like every entry here, each delete entry attaches its tool's own handler
                ' directly. Choosing one from Favorites therefore starts the same action as the
                ' ribbon button, and nothing in this method adds a step before it runs.
                If btnFavoritesMenu__1_.Label = "Delete Illustrations" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btndeleteillustrations.Label
                    btnFavoritesMenu__1_.Image = btndeleteillustrations.Image
                    btnFavoritesMenu__1_.ScreenTip = btndeleteillustrations.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btndeleteillustrations.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btndeleteillustrations_Click
                End If
                If btnFavoritesMenu__1_.Label = "Delete Checkboxes" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnDeleteCheckBoxes.Label
                    btnFavoritesMenu__1_.Image = btnDeleteCheckBoxes.Image
                    btnFavoritesMenu__1_.ScreenTip = btnDeleteCheckBoxes.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnDeleteCheckBoxes.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnDeleteCheckBoxes_Click
                End If
                If btnFavoritesMenu__1_.Label = "Delete Option Buttons" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnDeleteOptionButtons.Label
                    btnFavoritesMenu__1_.Image = btnDeleteOptionButtons.Image
                    btnFavoritesMenu__1_.ScreenTip = btnDeleteOptionButtons.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnDeleteOptionButtons.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnDeleteOptionButtons_Click
                End If
                ' The stored name is "Remove All Macros" with a capital A, while the control is
                ' btnRemoveallMacro. The literal, not the control name, decides the match.
                If btnFavoritesMenu__1_.Label = "Remove All Macros" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnRemoveallMacro.Label
                    btnFavoritesMenu__1_.Image = btnRemoveallMacro.Image
                    btnFavoritesMenu__1_.ScreenTip = btnRemoveallMacro.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnRemoveallMacro.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnRemoveallMacro_Click
                End If
                If btnFavoritesMenu__1_.Label = "Fill Before After" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnfillbeforeafter.Label
                    btnFavoritesMenu__1_.Image = btnfillbeforeafter.Image
                    btnFavoritesMenu__1_.ScreenTip = btnfillbeforeafter.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnfillbeforeafter.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnfillbeforeafter_Click
                End If
                If btnFavoritesMenu__1_.Label = "Extract Text" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnExtractText.Label
                    btnFavoritesMenu__1_.Image = btnExtractText.Image
                    btnFavoritesMenu__1_.ScreenTip = btnExtractText.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnExtractText.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnExtractText_Click
                End If
                ' "Remove Spaces", "Remove By Position" and "Remove All Macros" share only a
                ' prefix. The whole-string tests keep them apart, so each needs its own stored
                ' name and its own enabled value.
                If btnFavoritesMenu__1_.Label = "Remove Spaces" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnremovespaces.Label
                    btnFavoritesMenu__1_.Image = btnremovespaces.Image
                    btnFavoritesMenu__1_.ScreenTip = btnremovespaces.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnremovespaces.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnremovespaces_Click
                End If
                If btnFavoritesMenu__1_.Label = "Remove By Position" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnremovebyposition.Label
                    btnFavoritesMenu__1_.Image = btnremovebyposition.Image
                    btnFavoritesMenu__1_.ScreenTip = btnremovebyposition.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnremovebyposition.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnremovebyposition_Click
                End If
                ' The stored name uses a lower-case "and", while "Shade Row And Column" below uses
                ' a capital "And". Under a Binary Option Compare each must be stored with exactly
                ' the casing written here, so a stored "Chars And Numbers" matches nothing.
                If btnFavoritesMenu__1_.Label = "Chars and Numbers" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btncharsnumbers.Label
                    btnFavoritesMenu__1_.Image = btncharsnumbers.Image
                    btnFavoritesMenu__1_.ScreenTip = btncharsnumbers.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btncharsnumbers.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btncharsnumbers_Click
                End If
                If btnFavoritesMenu__1_.Label = "Change Case" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnchangecase.Label
                    btnFavoritesMenu__1_.Image = btnchangecase.Image
                    btnFavoritesMenu__1_.ScreenTip = btnchangecase.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnchangecase.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnchangecase_Click
                End If
                If btnFavoritesMenu__1_.Label = "Reverse Text Order" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnreversetextorder.Label
                    btnFavoritesMenu__1_.Image = btnreversetextorder.Image
                    btnFavoritesMenu__1_.ScreenTip = btnreversetextorder.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnreversetextorder.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnreversetextorder_Click
                End If
                If btnFavoritesMenu__1_.Label = "Split" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnsplit.Label
                    btnFavoritesMenu__1_.Image = btnsplit.Image
                    btnFavoritesMenu__1_.ScreenTip = btnsplit.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnsplit.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnsplit_Click
                End If
                ' A stored "Merge" reaches this test with its Label unchanged. The Split test
                ' before it compared "Merge" with "Split" and failed, so nothing was overwritten.
                If btnFavoritesMenu__1_.Label = "Merge" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnmerge.Label
                    btnFavoritesMenu__1_.Image = btnmerge.Image
                    btnFavoritesMenu__1_.ScreenTip = btnmerge.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnmerge.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnmerge_Click
                End If
                If btnFavoritesMenu__1_.Label = "Write Out Amounts" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnwriteoutamounts.Label
                    btnFavoritesMenu__1_.Image = btnwriteoutamounts.Image
                    btnFavoritesMenu__1_.ScreenTip = btnwriteoutamounts.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnwriteoutamounts.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnwriteoutamounts_Click
                End If
                ' The word "And" in this literal is capitalised. A stored "Shade Row and Column"
                ' therefore fails under a Binary Option Compare and yields no entry.
                If btnFavoritesMenu__1_.Label = "Shade Row And Column" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnShadeRowColumn.Label
                    btnFavoritesMenu__1_.Image = btnShadeRowColumn.Image
                    btnFavoritesMenu__1_.ScreenTip = btnShadeRowColumn.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnShadeRowColumn.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnShadeRowColumn_Click
                End If
                ' This branch builds a nested entry instead of a single one: a submenu styled like
                ' Menu4. Its first item is the Backcolor Add button and its later items are the
                ' saved colours. It replaces the direct mnuFavorites.Items.Add that the other
                ' branches use.
                If btnFavoritesMenu__1_.Label = "Backcolor Add" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btncellcolorsadd.Label
                    btnFavoritesMenu__1_.Image = btncellcolorsadd.Image
                    btnFavoritesMenu__1_.ScreenTip = btncellcolorsadd.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btncellcolorsadd.SuperTip
                    ' This puts the stored name back in place of the caption copied from
                    ' btncellcolorsadd, so the first entry of the colour submenu reads "Backcolor
                    ' Add". None of the later tests looks for "Backcolor Add", so none of them can
                    ' match this button.
                    btnFavoritesMenu__1_.Label = "Backcolor Add"
                    ' Value names are unique within the Favorites key, so "Backcolor Add" occurs
                    ' at most once. At most one colour submenu is therefore built per call.
                    Dim FavoritesCellsColorsMenu As RibbonMenu = Me.Factory.CreateRibbonMenu()
                    FavoritesCellsColorsMenu.Label = Menu4.Label
                    FavoritesCellsColorsMenu.Image = Menu4.Image
                    FavoritesCellsColorsMenu.ScreenTip = Menu4.ScreenTip
                    FavoritesCellsColorsMenu.SuperTip = Menu4.SuperTip
                    ' The Backcolor Add button is added before the colour subkey is read, which is
                    ' why it sits first in the submenu.
                    FavoritesCellsColorsMenu.Items.Add(btnFavoritesMenu__1_)
                    ' The colour list is a subkey of Favorites, so it never appears among the
                    ' value names enumerated above. If this subkey is missing, the submenu holds
                    ' only the "Backcolor Add" button.
                    Dim regFavoritesnameCellsColors__1_ As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Dose\Favorites\CellColorsAdd", True)
                    ' This key is separate from the Favorites key. It is opened, and when found
                    ' closed, inside this block, while the Favorites key stays open around it for
                    ' the rest of the outer loop.
                    If Not regFavoritesnameCellsColors__1_ Is Nothing Then
                        Dim namesFavoritesnameCellsColors__1_ As String() = regFavoritesnameCellsColors__1_.GetValueNames()
                        ' Colour entries follow the GetValueNames order of the subkey. An empty
                        ' subkey gives an empty array and adds nothing after the Backcolor Add
                        ' button.
                        For Each namesFavoritesnameCell_In_ColorsAdd__1_ As String In namesFavoritesnameCellsColors__1_
                            ' A fresh button is made for each colour value, so no two colour
                            ' entries share one object or one Click subscription.
                            Dim btnAssitantMenu As RibbonButton = Me.Factory.CreateRibbonButton()
                            ' Name and Tag hold the value name, while Label holds the value's
                            ' data, so the shown caption can differ from the key that identifies
                            ' the colour. All colour entries share CellcolorsaddTabs_Click, and
                            ' the value name is the only thing that tells them apart.
                            btnAssitantMenu.Name = namesFavoritesnameCell_In_ColorsAdd__1_
                            ' CType converts non-string data, so a DWORD of 5 shows as "5". A
                            ' value that has gone by the time it is read returns Nothing and
                            ' leaves the caption empty.
                            btnAssitantMenu.Label = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Dose\Favorites\CellColorsAdd", namesFavoritesnameCell_In_ColorsAdd__1_, Nothing), String)
                            ' Tag repeats the value name already held in Name, so either property
                            ' carries the colour's key to the shared handler.
                            btnAssitantMenu.Tag = namesFavoritesnameCell_In_ColorsAdd__1_
                            ' Menu4's caption, icon and tips are already set when the submenu is
                            ' created, so the submenu has them even with no colours saved.
                            ' Repeating the assignment here changes nothing
                            ' further.
                            FavoritesCellsColorsMenu.Label = Menu4.Label
                            FavoritesCellsColorsMenu.Image = Menu4.Image
                            FavoritesCellsColorsMenu.ScreenTip = Menu4.ScreenTip
                            FavoritesCellsColorsMenu.SuperTip = Menu4.SuperTip
                            ' Worked case: suppose the subkey holds value names A and B with data
                            ' "Red" and "Blue", and GetValueNames returns A first. The submenu
                            ' then reads Backcolor Add, Red, Blue.
                            FavoritesCellsColorsMenu.Items.Add(btnAssitantMenu)
                            AddHandler btnAssitantMenu.Click, AddressOf Me.CellcolorsaddTabs_Click
                        Next
                        ' Only the colour subkey is closed here. The Favorites key it sits under
                        ' stays open until the outer loop has finished.
                        regFavoritesnameCellsColors__1_.Close()
                    End If
                    ' Only the submenu goes into mnuFavorites. The Backcolor Add button is
                    ' reachable through it as its first item.
                    mnuFavorites.Items.Add(FavoritesCellsColorsMenu)
                    ' Clicking the first submenu item runs btncellcolorsadd_Click, while each
                    ' colour entry below it runs CellcolorsaddTabs_Click.
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btncellcolorsadd_Click
                End If
                ' After the Backcolor branch, Label reads "Backcolor Add" again, so this test and
                ' every later one fails for that button. A stored "Color Duplicates" reaches this
                ' test with its own name intact.
                If btnFavoritesMenu__1_.Label = "Color Duplicates" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btncolorduplicates.Label
                    btnFavoritesMenu__1_.Image = btncolorduplicates.Image
                    btnFavoritesMenu__1_.ScreenTip = btncolorduplicates.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btncolorduplicates.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btncolorduplicates_Click
                End If
                ' "Count By Color" and "Color Duplicates" share the word Color but are separate
                ' whole-string keys. Each is enabled by its own value under the Emoticons key.
                If btnFavoritesMenu__1_.Label = "Count By Color" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btncountbycolor.Label
                    btnFavoritesMenu__1_.Image = btncountbycolor.Image
                    btnFavoritesMenu__1_.ScreenTip = btncountbycolor.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btncountbycolor.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btncountbycolor_Click
                End If
                If btnFavoritesMenu__1_.Label = "Comments Assistant" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btncommentsassistant.Label
                    btnFavoritesMenu__1_.Image = btncommentsassistant.Image
                    btnFavoritesMenu__1_.ScreenTip = btncommentsassistant.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btncommentsassistant.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btncommentsassistant_Click
                End If
                If btnFavoritesMenu__1_.Label = "Filter" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnfilter.Label
                    btnFavoritesMenu__1_.Image = btnfilter.Image
                    btnFavoritesMenu__1_.ScreenTip = btnfilter.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnfilter.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnfilter_Click
                End If
                If btnFavoritesMenu__1_.Label = "Clear" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnclear.Label
                    btnFavoritesMenu__1_.Image = btnclear.Image
                    btnFavoritesMenu__1_.ScreenTip = btnclear.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnclear.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnclear_Click
                End If
                If btnFavoritesMenu__1_.Label = "Convert Hyperlinks" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnConvertHyperlinks.Label
                    btnFavoritesMenu__1_.Image = btnConvertHyperlinks.Image
                    btnFavoritesMenu__1_.ScreenTip = btnConvertHyperlinks.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnConvertHyperlinks.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnConvertHyperlinks_Click
                End If
                ' "Sheets Name", "Export Sheets", "Delete Blank Sheets", "Sort Sheets" and "Count
                ' Sheets" are five independent keys. The shared word Sheets does not link them,
                ' and each can be enabled alone.
                If btnFavoritesMenu__1_.Label = "Sheets Name" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnsheetsname.Label
                    btnFavoritesMenu__1_.Image = btnsheetsname.Image
                    btnFavoritesMenu__1_.ScreenTip = btnsheetsname.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnsheetsname.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnsheetsname_Click
                End If
                If btnFavoritesMenu__1_.Label = "Export Sheets" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnexportsheets.Label
                    btnFavoritesMenu__1_.Image = btnexportsheets.Image
                    btnFavoritesMenu__1_.ScreenTip = btnexportsheets.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnexportsheets.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnexportsheets_Click
                End If
                If btnFavoritesMenu__1_.Label = "Import Files Names" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnimportfilesnames.Label
                    btnFavoritesMenu__1_.Image = btnimportfilesnames.Image
                    btnFavoritesMenu__1_.ScreenTip = btnimportfilesnames.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnimportfilesnames.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnimportfilesnames_Click
                End If
                If btnFavoritesMenu__1_.Label = "Delete Blank Sheets" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btndeleteblanksheets.Label
                    btnFavoritesMenu__1_.Image = btndeleteblanksheets.Image
                    btnFavoritesMenu__1_.ScreenTip = btndeleteblanksheets.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btndeleteblanksheets.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btndeleteblanksheets_Click
                End If
                If btnFavoritesMenu__1_.Label = "Sort Sheets" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnsortsheets.Label
                    btnFavoritesMenu__1_.Image = btnsortsheets.Image
                    btnFavoritesMenu__1_.ScreenTip = btnsortsheets.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnsortsheets.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnsortsheets_Click
                End If
                If btnFavoritesMenu__1_.Label = "Count Sheets" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btncountsheets.Label
                    btnFavoritesMenu__1_.Image = btncountsheets.Image
                    btnFavoritesMenu__1_.ScreenTip = btncountsheets.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btncountsheets.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btncountsheets_Click
                End If
                If btnFavoritesMenu__1_.Label = "Count Words" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btncountwords.Label
                    btnFavoritesMenu__1_.Image = btncountwords.Image
                    btnFavoritesMenu__1_.ScreenTip = btncountwords.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btncountwords.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btncountwords_Click
                End If
                ' "Count Words" and "Count Chars" are tested separately. When both are stored and
                ' enabled, both entries appear, in GetValueNames order.
                If btnFavoritesMenu__1_.Label = "Count Chars" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btncountchars.Label
                    btnFavoritesMenu__1_.Image = btncountchars.Image
                    btnFavoritesMenu__1_.ScreenTip = btncountchars.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btncountchars.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btncountchars_Click
                End If
                If btnFavoritesMenu__1_.Label = "Functions" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnfunctions.Label
                    btnFavoritesMenu__1_.Image = btnfunctions.Image
                    btnFavoritesMenu__1_.ScreenTip = btnfunctions.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnfunctions.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnfunctions_Click
                End If
                ' The stored name "FormulaHelper" has no space, unlike the names around it. A
                ' stored "Formula Helper" matches nothing and yields no entry.
                If btnFavoritesMenu__1_.Label = "FormulaHelper" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnformulahelper.Label
                    btnFavoritesMenu__1_.Image = btnformulahelper.Image
                    btnFavoritesMenu__1_.ScreenTip = btnformulahelper.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnformulahelper.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnformulahelper_Click
                End If
                If btnFavoritesMenu__1_.Label = "Data Cleaning" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btndatacleaning.Label
                    btnFavoritesMenu__1_.Image = btndatacleaning.Image
                    btnFavoritesMenu__1_.ScreenTip = btndatacleaning.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btndatacleaning.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btndatacleaning_Click
                End If
                ' The stored name is the singular "Worksheet Compare", while the control is
                ' btnworksheetscompare. Only the quoted literal has to match the stored value
                ' name.
                If btnFavoritesMenu__1_.Label = "Worksheet Compare" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnworksheetscompare.Label
                    btnFavoritesMenu__1_.Image = btnworksheetscompare.Image
                    btnFavoritesMenu__1_.ScreenTip = btnworksheetscompare.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnworksheetscompare.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnworksheetscompare_Click
                End If
                ' The stored name "DcBackup" maps to btnbackup, just as "Dashboard" maps to
                ' btnnavigation and "Picture" to btnreadinglayout. Stored names are fixed keys and
                ' need not match tool captions or control names. Changing one of these strings
                ' makes favorites already saved under the old name stop matching.
                If btnFavoritesMenu__1_.Label = "DcBackup" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnbackup.Label
                    btnFavoritesMenu__1_.Image = btnbackup.Image
                    btnFavoritesMenu__1_.ScreenTip = btnbackup.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnbackup.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnbackup_Click
                End If
                ' This is the last test, so a caption copied here is never compared again. A
                ' Settings entry cannot be picked up a second time by a later test, whatever
                ' btnsettings' caption is.
                If btnFavoritesMenu__1_.Label = "Settings" And enabled12 = True Then
                    btnFavoritesMenu__1_.Label = btnsettings.Label
                    btnFavoritesMenu__1_.Image = btnsettings.Image
                    btnFavoritesMenu__1_.ScreenTip = btnsettings.ScreenTip
                    btnFavoritesMenu__1_.SuperTip = btnsettings.SuperTip
                    mnuFavorites.Items.Add(btnFavoritesMenu__1_)
                    AddHandler btnFavoritesMenu__1_.Click, AddressOf Me.btnsettings_Click
                End If
            Next
            ' Closing here releases the handle held for the whole build. The colour subkey opened
            ' inside the loop has its own handle and was closed separately.
            regFavoritesName.Close()
        End If
    End Sub
End Class
