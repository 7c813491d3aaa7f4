''' <summary>
''' Settings dialog that loads per-user options from subkeys under the add-in's Settings key in
''' HKEY_CURRENT_USER, lets the user edit them, and on OK writes them back and applies them to the
''' ribbon. Load fills the dock-position radio buttons, the favorites check boxes and the
''' reading-layout color controls, then add_nodes builds a checkable tree whose nodes carry
''' DFEtabsNodes value names in their Tag. While the user edits, the AfterCheck handler and its
''' helpers keep child and parent check marks in step. btnok_Click saves every control and every
''' tree node, copies some values into variables declared outside this class, and only then calls
''' the shared show_hide_tabs. That method rereads DFEtabsNodes to show or hide ribbon groups, menus
''' and buttons, so the writes must happen before the call.
''' </summary>
Public Class frmbackup


    Dim fnt As Font

    ''' <summary>
    ''' Shared handle to the form instance, assigned in Load. Nothing in this class clears it, so
    ''' after Close it still refers to the last instance that was loaded.
    ''' </summary>
    Public Shared f As Dose_for_Excel.frmbackup


    ''' <summary>
    ''' Fills every control from the registry before the form is shown. Each section first creates
    ''' its subkey, so the GetValue calls that follow find an existing key and fall back to their
    ''' given defaults for absent values. Registry.GetValue returns Nothing, not the default, when
    ''' the key itself is missing.
    ''' </summary>
    Private Sub frmbackup_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Under On Error Resume Next any statement that throws is skipped and loading goes on,
        ' leaving that control as it was. Examples are an out-of-range SelectedIndex or a color
        ' text that FromHtml cannot parse.
        On Error Resume Next

        f = Me

        ' The tree nodes do not exist yet at this point; add_nodes translates their texts itself
        ' through LocalizationService.T.
        LocalizationService.Instance.ApplyTo(Me)


        ' CreateSubKey opens the key if it already exists and creates it otherwise. The OpenSubKey
        ' below therefore normally succeeds, and the Else branch runs only if the key cannot be
        ' opened for writing.
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\CTPdockpos")
        Dim dockPositionKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\CTPdockpos", True)
        If Not dockPositionKey Is Nothing Then

            ' btnok_Click saves Booleans through Registry.SetValue, which stores them as the
            ' strings True and False; the implicit conversion on assignment turns them back into
            ' Boolean here. On first run the defaults give right docking, chkDoseTab checked and
            ' chkHomeTab unchecked.
            rbright.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\CTPdockpos", "CTPright", True)
            rbleft.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\CTPdockpos", "CTPleft", False)

            chkDoseTab.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\CTPdockpos", "CTP_Favrites_Dose_show", True)
            chkHomeTab.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\CTPdockpos", "CTP_Favrites_Home_show", False)
            ' The handle only tests that the key opens; every read goes through the full-path
            ' GetValue calls above.
            dockPositionKey.Close()


        Else

            ' Fallback with the same values as the first-run defaults above.
            rbright.Checked = True
            rbleft.Checked = False

            chkDoseTab.Checked = True
            chkHomeTab.Checked = False
        End If


        ' Same create-then-open pattern for the reading-layout subkey, so missing values fall back
        ' to the defaults given below.
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DFEReadingLayout")
        Dim yourKey1 As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", True)
        If Not yourKey1 Is Nothing Then

            ' Combo box indices were saved as integers, so they come back as Integer. The defaults
            ' are 1, 1, 1 and 0, the same values btnReset_Click and the Else branch use. A stored
            ' index below -1, or one not less than the item count, makes the assignment throw, and
            ' that combo box keeps its current selection.
            cHighlightCellBackcolor.SelectedIndex = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "cHighlightCellBackcolor", 1)
            cHighlightCellFontcolor.SelectedIndex = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "cHighlightCellFontcolor", 1)
            cHighlightCrossBackcolor.SelectedIndex = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "cHighlightCrossBackcolor", 1)
            cHighlightCrossFontcolor.SelectedIndex = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "cHighlightCrossFontcolor", 0)

            ' Each color box is assigned twice, once with a leading # and once without, from the
            ' Color.Name text that btnok_Click saved. That text is either a known color's name
            ' such as LightSkyBlue or hex digits for a color with no name. The form FromHtml
            ' cannot parse throws and is skipped, so the box keeps the result of the last
            ' assignment that parsed. When the value is absent, FromHtml receives the default
            ' given in the call instead.
            txtHighlightCrossBackcolor.BackColor = ColorTranslator.FromHtml("#" & My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "txtHighlightCrossBackcolor", RGB(255, 244, 209)))
            txtHighlightCrossBackcolor.BackColor = ColorTranslator.FromHtml(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "txtHighlightCrossBackcolor", RGB(255, 244, 209)))
            txtHighlightCellBackcolor.BackColor = ColorTranslator.FromHtml("#" & My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "txtHighlightCellBackcolor", System.Drawing.Color.LightSkyBlue))
            txtHighlightCellBackcolor.BackColor = ColorTranslator.FromHtml(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "txtHighlightCellBackcolor", System.Drawing.Color.LightSkyBlue))
            txtHighlightCellFontcolor.BackColor = ColorTranslator.FromHtml("#" & My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "txtHighlightCellFontcolor", System.Drawing.Color.Red))
            txtHighlightCellFontcolor.BackColor = ColorTranslator.FromHtml(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "txtHighlightCellFontcolor", System.Drawing.Color.Red))
            txtHighlightCrossFontcolor.BackColor = ColorTranslator.FromHtml("#" & My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "txtHighlightCrossFontcolor", System.Drawing.Color.Black))
            txtHighlightCrossFontcolor.BackColor = ColorTranslator.FromHtml(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "txtHighlightCrossFontcolor", System.Drawing.Color.Black))
            ' The color boxes show their setting through BackColor, including the two font-color
            ' boxes; btnok_Click saves BackColor.Name for all four.
            yourKey1.Close()

        Else

            ' Used only when the reading-layout subkey cannot be opened; these are the same values
            ' btnReset_Click restores.
            cHighlightCellBackcolor.SelectedIndex = 1
            cHighlightCellFontcolor.SelectedIndex = 1
            cHighlightCrossBackcolor.SelectedIndex = 1
            cHighlightCrossFontcolor.SelectedIndex = 0

            ' FromHtml parses the six hex digits after # as red, green and blue, giving a color
            ' with no known name.
            txtHighlightCrossBackcolor.BackColor = ColorTranslator.FromHtml("#ffefe6")
            txtHighlightCellBackcolor.BackColor = System.Drawing.Color.LightSkyBlue
            txtHighlightCellFontcolor.BackColor = System.Drawing.Color.Red
            txtHighlightCrossFontcolor.BackColor = System.Drawing.Color.Black
        End If


        ' Node check boxes, and with them the AfterCheck handling further down, only appear when
        ' CheckBoxes is on.
        TreeView1.CheckBoxes = True


        ' Builds the tree from DFEtabsNodes and seeds that subkey with True values on first use.
        ' Load does not call show_hide_tabs; in this class the ribbon changes only when
        ' btnok_Click runs.
        add_nodes()
    End Sub

    ''' <summary>
    ''' Saves in a fixed order: dock and favorites values, reading-layout values, copies of those
    ''' into outer variables, ribbon favorites visibility, every tree node, and only then
    ''' show_hide_tabs, which reads the tree values back from the registry. On Error Resume Next
    ''' skips any failing statement and carries on, so a failure part-way leaves earlier writes in
    ''' place.
    ''' </summary>
    Private Sub btnok_Click(sender As Object, e As EventArgs) Handles btnok.Click

        On Error Resume Next

        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\CTPdockpos")
        ' Both radio states are stored under separate names, and Load reads each back into its own
        ' button.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\CTPdockpos", "CTPright", rbright.Checked)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\CTPdockpos", "CTPleft", rbleft.Checked)

        ' Saved so Load can restore the check boxes next time; the ribbon effect of these two
        ' choices is applied further down in this method.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\CTPdockpos", "CTP_Favrites_Dose_show", chkDoseTab.Checked)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\CTPdockpos", "CTP_Favrites_Home_show", chkHomeTab.Checked)

        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DFEReadingLayout")

        ' Indices are written as integers, which the registry stores as DWORD values, so Load can
        ' assign them straight to SelectedIndex. An empty selection stores -1.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "cHighlightCellBackcolor", cHighlightCellBackcolor.SelectedIndex)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "cHighlightCellFontcolor", cHighlightCellFontcolor.SelectedIndex)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "cHighlightCrossBackcolor", cHighlightCrossBackcolor.SelectedIndex)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "cHighlightCrossFontcolor", cHighlightCrossFontcolor.SelectedIndex)


        ' Color.Name is the text Load later hands to FromHtml. For Color.Red it is Red. A color
        ' built from RGB values, such as the #ffefe6 reset color, gives its ARGB value as eight
        ' lowercase hex digits, here ffffefe6.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "txtHighlightCrossBackcolor", txtHighlightCrossBackcolor.BackColor.Name)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "txtHighlightCellBackcolor", txtHighlightCellBackcolor.BackColor.Name)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "txtHighlightCellFontcolor", txtHighlightCellFontcolor.BackColor.Name)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "txtHighlightCrossFontcolor", txtHighlightCrossFontcolor.BackColor.Name)

        ' Reads the values just written back into variables declared outside this class, so code
        ' using those variables sees the new settings without reopening the key. The defaults here
        ' matter only if the write above did not happen.
        cHighlightCellBackcolor1 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "cHighlightCellBackcolor", 1)
        cHighlightCellFontcolor1 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "cHighlightCellFontcolor", 1)
        cHighlightCrossBackcolor1 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "cHighlightCrossBackcolor", 1)
        cHighlightCrossFontcolor1 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "cHighlightCrossFontcolor", 0)

        ' These variables receive the saved Color.Name text, not a Color value.
        txtHighlightCrossBackcolor1 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "txtHighlightCrossBackcolor", "#ffefe6")
        txtHighlightCellBackcolor1 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "txtHighlightCellBackcolor", "LightSkyBlue")
        txtHighlightCellFontcolor1 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "txtHighlightCellFontcolor", "Red")
        txtHighlightCrossFontcolor1 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "txtHighlightCrossFontcolor", "Red")

        ' Stored as 2 when rbright is checked and 0 otherwise, which includes the case where
        ' neither radio button is checked.
        If rbright.Checked Then
            CTP_dock_position = 2
        Else
            CTP_dock_position = 0
        End If


        ' The chkDoseTab choice drives two ribbon controls at once, mnuFavorites and Group3, plus
        ' the matching outer flag. These changes take effect immediately and do not wait for
        ' show_hide_tabs.
        If chkDoseTab.Checked Then
            Globals.Ribbons.Ribbon1.mnuFavorites.Visible = True
            CTP_Favrites_Dose_show = True
            Globals.Ribbons.Ribbon1.Group3.Visible = True
        Else
            Globals.Ribbons.Ribbon1.mnuFavorites.Visible = False
            CTP_Favrites_Dose_show = False
            Globals.Ribbons.Ribbon1.Group3.Visible = False
        End If

        ' The chkHomeTab choice drives only Group2 and its outer flag.
        If chkHomeTab.Checked Then
            Globals.Ribbons.Ribbon1.Group2.Visible = True
            CTP_Favrites_Home_show = True

        Else
            Globals.Ribbons.Ribbon1.Group2.Visible = False
            CTP_Favrites_Home_show = False
        End If


        ' Despite its name, GetCheckedNodes returns every node in the tree, so each value is
        ' written with the node's current state, False as well as True.
        Dim listOfChecked = GetCheckedNodes(TreeView1)

        For Each n In listOfChecked
            ' Tag holds the untranslated key set by MakeNode or AddTranslatedChildNode, so the
            ' value name stays the same in every language. The translated Text is used only when
            ' Tag is empty.
            Dim keyValue As String = If(n.Tag IsNot Nothing AndAlso Not String.IsNullOrEmpty(n.Tag.ToString()), n.Tag.ToString(), n.Text)
            ' Nodes arrive in preorder, so when two nodes share a key the later one wins. For
            ' example, the Data Cleaning group and its Data Cleaning child both write Data
            ' Cleaning; with the group checked and the child unchecked, False is written last and
            ' is what remains. The Help group and its Help child behave the same way.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", keyValue, n.Checked)
        Next


        ' Must follow the writes above, because show_hide_tabs takes its values from the registry,
        ' not from the tree.
        show_hide_tabs()


        Me.Close()

    End Sub

    ''' <summary>
    ''' Sets ribbon visibility from the DFEtabsNodes values, each read with True as the default when
    ''' absent. It is Shared and reads nothing from the form, so it works without an open instance.
    ''' If the DFEtabsNodes key itself does not exist, GetValue returns Nothing, which converts to
    ''' False in every Visible assignment. Each group read here is set from its own value first, and
    ''' the later button checks can only turn it on, so it is hidden only when its own value and all
    ''' of its buttons are off.
    ''' </summary>
    Public Shared Sub show_hide_tabs()

        ' The four group values are read before any button so the button checks below can override
        ' a False here. If these lines moved after the buttons, a group's own False would hide it
        ' even while some of its buttons are visible.
        Globals.Ribbons.Ribbon1.Group4.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "View", True)
        Globals.Ribbons.Ribbon1.Group1.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Editing", True)
        Globals.Ribbons.Ribbon1.Group10.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Sheets group", True)
        Globals.Ribbons.Ribbon1.Group9.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Info.", True)

        Globals.Ribbons.Ribbon1.Group5.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Formula", True)
        ' For example, Formula False with Functions True leaves Group5 visible, because the next
        ' line turns it back on.
        Globals.Ribbons.Ribbon1.btnfunctions.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Functions", True)
        If (Globals.Ribbons.Ribbon1.btnfunctions.Visible = True) Then Globals.Ribbons.Ribbon1.Group5.Visible = True
        Globals.Ribbons.Ribbon1.btnformulahelper.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Formula Helper", True)
        If (Globals.Ribbons.Ribbon1.btnformulahelper.Visible = True) Then Globals.Ribbons.Ribbon1.Group5.Visible = True


        ' Group7 and its only button read the same Data Cleaning value, so they are shown or
        ' hidden together.
        Globals.Ribbons.Ribbon1.Group7.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Data Cleaning", True)
        Globals.Ribbons.Ribbon1.btndatacleaning.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Data Cleaning", True)
        If (Globals.Ribbons.Ribbon1.btndatacleaning.Visible = True) Then Globals.Ribbons.Ribbon1.Group7.Visible = True

        ' Group8 is set from Comparison, and each compare button can turn it back on.
        Globals.Ribbons.Ribbon1.Group8.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Comparison", True)
        Globals.Ribbons.Ribbon1.btnworksheetscompare.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Compare Sheets", True)
        If Globals.Ribbons.Ribbon1.btnworksheetscompare.Visible = True Then Globals.Ribbons.Ribbon1.Group8.Visible = True
        Globals.Ribbons.Ribbon1.btnlistscompare.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Compare Lists", True)
        If Globals.Ribbons.Ribbon1.btnlistscompare.Visible = True Then Globals.Ribbons.Ribbon1.Group8.Visible = True


        ' These are the View group's buttons; Row to Column, read further down, also turns on
        ' Group4.
        Globals.Ribbons.Ribbon1.btnnavigation.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Navigation", True)
        If Globals.Ribbons.Ribbon1.btnnavigation.Visible = True Then Globals.Ribbons.Ribbon1.Group4.Visible = True
        Globals.Ribbons.Ribbon1.btnworkarea.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Work Area", True)
        If Globals.Ribbons.Ribbon1.btnworkarea.Visible = True Then Globals.Ribbons.Ribbon1.Group4.Visible = True
        Globals.Ribbons.Ribbon1.btnreadinglayout.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Reading Layout", True)
        If Globals.Ribbons.Ribbon1.btnreadinglayout.Visible = True Then Globals.Ribbons.Ribbon1.Group4.Visible = True


        ' Each Editing menu is set from its own value here. The Select, Insert, Format, Delete,
        ' Text and Links menus are set again below from their buttons: shown while one of them is
        ' on, hidden once all are off.
        Globals.Ribbons.Ribbon1.mnuselect.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Select", True)
        ' A menu's own value turns on Group1 even if the recomputation near the end hides that
        ' menu again. For example, with Insert True and every Insert button False, Group1 stays
        ' visible while mnuinsert ends up hidden.
        If Globals.Ribbons.Ribbon1.mnuselect.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True
        Globals.Ribbons.Ribbon1.mnuinsert.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Insert", True)
        If Globals.Ribbons.Ribbon1.mnuinsert.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True
        Globals.Ribbons.Ribbon1.mnuformat.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Format", True)
        If Globals.Ribbons.Ribbon1.mnuformat.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True
        Globals.Ribbons.Ribbon1.mnudelete.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Delete", True)
        If Globals.Ribbons.Ribbon1.mnudelete.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True
        Globals.Ribbons.Ribbon1.mnutext.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Text", True)
        If Globals.Ribbons.Ribbon1.mnutext.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True


        Globals.Ribbons.Ribbon1.mnuLinks.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Links", True)
        If Globals.Ribbons.Ribbon1.mnuLinks.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True

        ' The colon joins two statements on the single-line If, so a visible Select button turns
        ' on both mnuselect and Group1, and a hidden one changes neither.
        Globals.Ribbons.Ribbon1.btnselectrange.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Select Used Range", True)
        If Globals.Ribbons.Ribbon1.btnselectrange.Visible = True Then Globals.Ribbons.Ribbon1.mnuselect.Visible = True : Globals.Ribbons.Ribbon1.Group1.Visible = True

        Globals.Ribbons.Ribbon1.btnselectlastrow.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Extend selection to the last used row", True)
        If Globals.Ribbons.Ribbon1.btnselectlastrow.Visible = True Then Globals.Ribbons.Ribbon1.mnuselect.Visible = True : Globals.Ribbons.Ribbon1.Group1.Visible = True

        Globals.Ribbons.Ribbon1.btnselectlastcolumn.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Extend selection to the last used column", True)
        If Globals.Ribbons.Ribbon1.btnselectlastcolumn.Visible = True Then Globals.Ribbons.Ribbon1.mnuselect.Visible = True : Globals.Ribbons.Ribbon1.Group1.Visible = True

        Globals.Ribbons.Ribbon1.btnselectmerge.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Select Merged Cells", True)
        If Globals.Ribbons.Ribbon1.btnselectmerge.Visible = True Then Globals.Ribbons.Ribbon1.mnuselect.Visible = True : Globals.Ribbons.Ribbon1.Group1.Visible = True

        Globals.Ribbons.Ribbon1.btnSelectInterval.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Select Interval Rows / Columns", True)
        If Globals.Ribbons.Ribbon1.btnSelectInterval.Visible = True Then Globals.Ribbons.Ribbon1.mnuselect.Visible = True : Globals.Ribbons.Ribbon1.Group1.Visible = True
        Globals.Ribbons.Ribbon1.btnSelectSpecificCells.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Select Specific Cells", True)
        If Globals.Ribbons.Ribbon1.btnSelectSpecificCells.Visible = True Then Globals.Ribbons.Ribbon1.mnuselect.Visible = True : Globals.Ribbons.Ribbon1.Group1.Visible = True

        If Globals.Ribbons.Ribbon1.btnselectrange.Visible = False And Globals.Ribbons.Ribbon1.btnselectmerge.Visible = False And Globals.Ribbons.Ribbon1.btnSelectInterval.Visible = False And Globals.Ribbons.Ribbon1.btnSelectSpecificCells.Visible = False And Globals.Ribbons.Ribbon1.btnselectlastrow.Visible = False And Globals.Ribbons.Ribbon1.btnselectlastcolumn.Visible = False Then Globals.Ribbons.Ribbon1.mnuselect.Visible = False


        ' Row to Column sits in the View node of the tree, so it turns on Group4 rather than
        ' Group1.
        Globals.Ribbons.Ribbon1.btnrowtocolumn.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Row to Column", True)
        If Globals.Ribbons.Ribbon1.btnrowtocolumn.Visible = True Then Globals.Ribbons.Ribbon1.Group4.Visible = True

        ' From here on each Editing button only turns on Group1; which submenu shows is settled by
        ' the recomputation near the end of this method.
        Globals.Ribbons.Ribbon1.btndeleterows.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Color / Delete Rows", True)
        If Globals.Ribbons.Ribbon1.btndeleterows.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True
        Globals.Ribbons.Ribbon1.btnremovebyposition.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Remove by Position...", True)
        If Globals.Ribbons.Ribbon1.btnremovebyposition.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True
        Globals.Ribbons.Ribbon1.btnreversetextorder.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Reverse Text Order...", True)
        If Globals.Ribbons.Ribbon1.btnreversetextorder.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True
        Globals.Ribbons.Ribbon1.btncolumns.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Delete Columns", True)
        If Globals.Ribbons.Ribbon1.btncolumns.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True
        Globals.Ribbons.Ribbon1.btnremovespaces.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Trim Spaces", True)
        If Globals.Ribbons.Ribbon1.btnremovespaces.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True
        Globals.Ribbons.Ribbon1.btninsertempty.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Insert Blank Rows and Columns", True)
        If Globals.Ribbons.Ribbon1.btninsertempty.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True
        Globals.Ribbons.Ribbon1.btnfillbeforeafter.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Add Text...", True)
        If Globals.Ribbons.Ribbon1.btnfillbeforeafter.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True
        Globals.Ribbons.Ribbon1.btnExtractText.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Extract Text...", True)
        If Globals.Ribbons.Ribbon1.btnExtractText.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True


        Globals.Ribbons.Ribbon1.btnInsertTitleRows.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Insert Title Rows...", True)
        If Globals.Ribbons.Ribbon1.btnInsertTitleRows.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True
        Globals.Ribbons.Ribbon1.btnShadeRowColumn.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Alternate Row / Column Shading...", True)
        If Globals.Ribbons.Ribbon1.btnShadeRowColumn.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True
        Globals.Ribbons.Ribbon1.btncalendarshow.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Date Picker", True)
        If Globals.Ribbons.Ribbon1.btncalendarshow.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True
        Globals.Ribbons.Ribbon1.btnFillBlankCells.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Fill Blank Cells...", True)
        If Globals.Ribbons.Ribbon1.btnFillBlankCells.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True
        Globals.Ribbons.Ribbon1.btnInsertCheckBoxes.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Batch Insert Or Delete Check Boxes", True)
        If Globals.Ribbons.Ribbon1.btnInsertCheckBoxes.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True
        Globals.Ribbons.Ribbon1.btnBarcode.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Insert Barcode", True)
        If Globals.Ribbons.Ribbon1.btnBarcode.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True

        Globals.Ribbons.Ribbon1.btnInsertOptionButtons.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Batch Insert Or Delete Option Buttons", True)
        If Globals.Ribbons.Ribbon1.btnInsertOptionButtons.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True

        Globals.Ribbons.Ribbon1.btndeleteillustrations.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Delete Illustrations and Objects", True)
        If Globals.Ribbons.Ribbon1.btndeleteillustrations.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True

        Globals.Ribbons.Ribbon1.btnRemoveallMacro.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Remove All Macros...", True)
        If Globals.Ribbons.Ribbon1.btnRemoveallMacro.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True

        Globals.Ribbons.Ribbon1.btnchangecase.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Change Case", True)

        If Globals.Ribbons.Ribbon1.btnchangecase.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True
        Globals.Ribbons.Ribbon1.btnmerge.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Merge", True)

        If Globals.Ribbons.Ribbon1.btnmerge.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True

        Globals.Ribbons.Ribbon1.btnsplit.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Split", True)
        If Globals.Ribbons.Ribbon1.btnsplit.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True

        Globals.Ribbons.Ribbon1.btncharsnumbers.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Remove Characters...", True)
        If Globals.Ribbons.Ribbon1.btncharsnumbers.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True
        Globals.Ribbons.Ribbon1.btncommentsassistant.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Comments", True)
        If Globals.Ribbons.Ribbon1.btncommentsassistant.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True
        Globals.Ribbons.Ribbon1.btnwriteoutamounts.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Write Amounts", True)
        If Globals.Ribbons.Ribbon1.btnwriteoutamounts.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True
        Globals.Ribbons.Ribbon1.btnrandomgenerator.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Insert Random Data", True)
        If Globals.Ribbons.Ribbon1.btnrandomgenerator.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True
        Globals.Ribbons.Ribbon1.btnfilter.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Filter", True)
        If Globals.Ribbons.Ribbon1.btnfilter.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True
        Globals.Ribbons.Ribbon1.btnclear.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Clear", True)
        If Globals.Ribbons.Ribbon1.btnclear.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True

        ' Menu4 is handled like a button: it belongs to the Format node and is part of the
        ' mnuformat test below.
        Globals.Ribbons.Ribbon1.Menu4.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Cell Format", True)
        If Globals.Ribbons.Ribbon1.Menu4.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True
        Globals.Ribbons.Ribbon1.btncolorduplicates.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Duplicates", True)
        If Globals.Ribbons.Ribbon1.btncolorduplicates.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True
        Globals.Ribbons.Ribbon1.btncountbycolor.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Count by Color", True)
        If Globals.Ribbons.Ribbon1.btncountbycolor.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True


        ' Export, Files Lister, Delete Sheets and Sort Sheets turn on Group10, matching the Sheets
        ' node in the tree, which saves its own state under Sheets group.
        Globals.Ribbons.Ribbon1.btnexportsheets.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Export", True)
        If Globals.Ribbons.Ribbon1.btnexportsheets.Visible = True Then Globals.Ribbons.Ribbon1.Group10.Visible = True
        Globals.Ribbons.Ribbon1.btnimportfilesnames.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Files Lister", True)
        If Globals.Ribbons.Ribbon1.btnimportfilesnames.Visible = True Then Globals.Ribbons.Ribbon1.Group10.Visible = True
        ' Sheets Names to Hyperlinks sits in the Links node of the tree, so it turns on Group1
        ' rather than Group10.
        Globals.Ribbons.Ribbon1.btnsheetsname.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Sheets Names to Hyperlinks...", True)
        If Globals.Ribbons.Ribbon1.btnsheetsname.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True

        Globals.Ribbons.Ribbon1.btnConvertHyperlinks.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Convert Hyperlinks...", True)
        If Globals.Ribbons.Ribbon1.btnConvertHyperlinks.Visible = True Then Globals.Ribbons.Ribbon1.Group1.Visible = True

        ' Group10 was set from Sheets group at the top, so these two buttons, like Export and
        ' Files Lister, can only add to it.
        Globals.Ribbons.Ribbon1.btndeleteblanksheets.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Delete Sheets", True)
        If Globals.Ribbons.Ribbon1.btndeleteblanksheets.Visible = True Then Globals.Ribbons.Ribbon1.Group10.Visible = True
        Globals.Ribbons.Ribbon1.btnsortsheets.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Sort Sheets", True)
        If Globals.Ribbons.Ribbon1.btnsortsheets.Visible = True Then Globals.Ribbons.Ribbon1.Group10.Visible = True


        ' This Sheets value is the Info node's child, separate from the Sheets group value read
        ' above, and it drives btncountsheets and Group9.
        Globals.Ribbons.Ribbon1.btncountsheets.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Sheets", True)
        If Globals.Ribbons.Ribbon1.btncountsheets.Visible = True Then Globals.Ribbons.Ribbon1.Group9.Visible = True
        Globals.Ribbons.Ribbon1.btncountwords.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Words", True)
        If Globals.Ribbons.Ribbon1.btncountwords.Visible = True Then Globals.Ribbons.Ribbon1.Group9.Visible = True
        Globals.Ribbons.Ribbon1.btncountchars.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Chars", True)
        If Globals.Ribbons.Ribbon1.btncountchars.Visible = True Then Globals.Ribbons.Ribbon1.Group9.Visible = True


        ' Each submenu shows exactly when one of its buttons shows, whatever its own value, as the
        ' Select menu does. This runs after all button values have been read, so it sees their final
        ' state.
        Globals.Ribbons.Ribbon1.mnuinsert.Visible = Not (Globals.Ribbons.Ribbon1.btnInsertTitleRows.Visible = False And Globals.Ribbons.Ribbon1.btninsertempty.Visible = False And Globals.Ribbons.Ribbon1.btnrandomgenerator.Visible = False And Globals.Ribbons.Ribbon1.btncalendarshow.Visible = False And Globals.Ribbons.Ribbon1.btnFillBlankCells.Visible = False And Globals.Ribbons.Ribbon1.btnInsertCheckBoxes.Visible = False And Globals.Ribbons.Ribbon1.btnInsertOptionButtons.Visible = False And Globals.Ribbons.Ribbon1.btnBarcode.Visible = False)
        Globals.Ribbons.Ribbon1.mnuformat.Visible = Not (Globals.Ribbons.Ribbon1.btnShadeRowColumn.Visible = False And Globals.Ribbons.Ribbon1.btncountbycolor.Visible = False And Globals.Ribbons.Ribbon1.btncolorduplicates.Visible = False And Globals.Ribbons.Ribbon1.Menu4.Visible = False)
        Globals.Ribbons.Ribbon1.mnudelete.Visible = Not (Globals.Ribbons.Ribbon1.btndeleterows.Visible = False And Globals.Ribbons.Ribbon1.btncolumns.Visible = False And Globals.Ribbons.Ribbon1.btndeleteillustrations.Visible = False And Globals.Ribbons.Ribbon1.btnRemoveallMacro.Visible = False)

        Globals.Ribbons.Ribbon1.mnutext.Visible = Not (Globals.Ribbons.Ribbon1.btnfillbeforeafter.Visible = False And Globals.Ribbons.Ribbon1.btnremovespaces.Visible = False And Globals.Ribbons.Ribbon1.btnremovebyposition.Visible = False And Globals.Ribbons.Ribbon1.btncharsnumbers.Visible = False And Globals.Ribbons.Ribbon1.btnchangecase.Visible = False And Globals.Ribbons.Ribbon1.btnreversetextorder.Visible = False And Globals.Ribbons.Ribbon1.btnsplit.Visible = False And Globals.Ribbons.Ribbon1.btnExtractText.Visible = False And Globals.Ribbons.Ribbon1.btnmerge.Visible = False And Globals.Ribbons.Ribbon1.btnwriteoutamounts.Visible = False)


        Globals.Ribbons.Ribbon1.mnuLinks.Visible = Not (Globals.Ribbons.Ribbon1.btnConvertHyperlinks.Visible = False And Globals.Ribbons.Ribbon1.btnsheetsname.Visible = False)

        ' Backup and Languages set only their own control; no group is turned on for them.
        Globals.Ribbons.Ribbon1.btnbackup.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Backup", True)
        Globals.Ribbons.Ribbon1.Menu1.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Languages", True)

        ' From here on Group6 and Menu3 are only ever set visible, never hidden. Menu3's own Help
        ' value can therefore hide it only when every help button below is off as well.
        Globals.Ribbons.Ribbon1.Menu3.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Help", True)


        ' Setting Menu3 again changes nothing here; the effect of this line is turning Group6 on.
        If Globals.Ribbons.Ribbon1.Menu3.Visible = True Then Globals.Ribbons.Ribbon1.Group6.Visible = True : Globals.Ribbons.Ribbon1.Menu3.Visible = True

        ' Each help button that is visible turns on both Group6 and Menu3.
        Globals.Ribbons.Ribbon1.btnonlinehelp.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Online Help", True)
        If Globals.Ribbons.Ribbon1.btnonlinehelp.Visible = True Then Globals.Ribbons.Ribbon1.Group6.Visible = True : Globals.Ribbons.Ribbon1.Menu3.Visible = True

        Globals.Ribbons.Ribbon1.btnYTtutorials.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Video Tutorials", True)
        If Globals.Ribbons.Ribbon1.btnYTtutorials.Visible = True Then Globals.Ribbons.Ribbon1.Group6.Visible = True : Globals.Ribbons.Ribbon1.Menu3.Visible = True
        Globals.Ribbons.Ribbon1.btnregister.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Register...", True)

        If Globals.Ribbons.Ribbon1.btnregister.Visible = True Then Globals.Ribbons.Ribbon1.Group6.Visible = True : Globals.Ribbons.Ribbon1.Menu3.Visible = True
        Globals.Ribbons.Ribbon1.btnabout.Visible = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "About...", True)
        If Globals.Ribbons.Ribbon1.btnabout.Visible = True Then Globals.Ribbons.Ribbon1.Group6.Visible = True : Globals.Ribbons.Ribbon1.Menu3.Visible = True

    End Sub
    ''' <summary>
    ''' Closes without writing anything, so edits in the controls and the tree are discarded and the
    ''' registry and ribbon keep their previous state.
    ''' </summary>
    Private Sub btncancel_Click(sender As Object, e As EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub

#Region "Treeview"
    ''' <summary>
    ''' Keeps the tree consistent after the user toggles a node. Every descendant takes the node's
    ''' state, and when the node becomes checked, each ancestor whose whole subtree is now checked
    ''' becomes checked too; unchecking never clears ancestors. For example, unchecking Merge under
    ''' Text leaves Text, Editing and DOSE checked. Checking Merge again checks Text only if all of
    ''' Text's other items are checked, and checks Editing only if its whole subtree is.
    ''' </summary>
    Private Sub TreeView1_AfterCheck(sender As Object, e As TreeViewEventArgs) Handles TreeView1.AfterCheck

        ' The handler is detached while it sets Checked on other nodes, because each of those
        ' assignments raises AfterCheck again. Without this, every cascaded change would rerun the
        ' whole walk.
        RemoveHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck

        CheckAllChildNodes(e.Node)
        ' A root node has no Parent, so only non-root nodes start the upward walk.
        If e.Node.Checked AndAlso e.Node.Parent IsNot Nothing Then
            Dim checkParentsChildren As Boolean = True
            ' The flag must start True because IsEveryChildChecked can only turn it False.
            IsEveryChildChecked(e.Node.Parent, checkParentsChildren)
            If checkParentsChildren Then
                e.Node.Parent.Checked = True
                ' The parent was just checked with the handler detached, so the walk continues
                ' explicitly from it rather than through a nested AfterCheck.
                ShouldParentsBeChecked(e.Node.Parent)
            End If
        End If

        ' Reattached so the next user click is handled again.
        AddHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck

    End Sub

    ''' <summary>
    ''' Recursive walk that copies the parent's state to every descendant, for checking and
    ''' unchecking alike.
    ''' </summary>
    Private Sub CheckAllChildNodes(parentNode As TreeNode)
        For Each node As TreeNode In parentNode.Nodes
            node.Checked = parentNode.Checked
            ' Each child's state was just set, so recursing from it copies the same value one
            ' level further down.
            CheckAllChildNodes(node)
        Next
    End Sub

    ''' <summary>
    ''' Scans the whole subtree below parentNode, not just its direct children, and sets checkValue
    ''' to False whenever it meets an unchecked node. It never sets the flag back to True, so the
    ''' caller initializes it; a node with no children leaves it unchanged.
    ''' </summary>
    Private Sub IsEveryChildChecked(parentNode As TreeNode, ByRef checkValue As Boolean)
        For Each node As TreeNode In parentNode.Nodes
            ' Descends before testing the node itself, so the whole subtree is scanned even after
            ' the flag has already gone False.
            IsEveryChildChecked(node, checkValue)
            If Not node.Checked Then
                checkValue = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Climbs from startNode toward the root and checks each parent whose entire subtree is
    ''' checked. It stops at the first parent that still has an unchecked descendant, or at the
    ''' root.
    ''' </summary>
    Private Sub ShouldParentsBeChecked(startNode As TreeNode)

        If startNode.Parent IsNot Nothing Then
            Dim checkParentsChildren As Boolean = True
            IsEveryChildChecked(startNode.Parent, checkParentsChildren)

            If checkParentsChildren Then
                ' checkParentsChildren is always True inside this If, so this line checks the
                ' parent.
                startNode.Parent.Checked = checkParentsChildren
                ShouldParentsBeChecked(startNode.Parent)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Creates an unattached node whose Text is the translation of key and whose Tag is key itself.
    ''' The caller adds it to a collection once its children are built.
    ''' </summary>
    Private Function MakeNode(key As String) As TreeNode
        Return New TreeNode(LocalizationService.T(key)) With {.Tag = key}
    End Function

    ''' <summary>
    ''' Same result as MakeNode, except the node is added to nodes at once and returned so the
    ''' caller can set Checked.
    ''' </summary>
    Private Function AddTranslatedChildNode(nodes As TreeNodeCollection, key As String) As TreeNode
        Dim node As New TreeNode(LocalizationService.T(key))
        node.Tag = key          ' keep internal key
        nodes.Add(node)
        Return node
    End Function

    ''' <summary>
    ''' Builds the settings tree from DFEtabsNodes. The DOSE value marks whether the subkey has been
    ''' seeded; while it is absent, every value name is written True first. Nodes are assembled
    ''' off-screen, and the finished tree is added to TreeView1 at the end.
    ''' </summary>
    Public Sub add_nodes()
        ' A failing registry read or node assignment is skipped, so that one node keeps its
        ' default unchecked state and the rest of the tree is still built.
        On Error Resume Next


        ' Read with Nothing as the default. VB treats Nothing as equal to an empty string, so both
        ' an absent key and an absent value start the seeding below. Once DOSE holds True or False
        ' text the seeding never runs again, even after the user unchecks DOSE.
        Dim reqstring As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "DOSE", Nothing)

        If (reqstring = "") Then


            My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DFEtabsNodes")
            ' The key is opened and closed again only as a check; the SetValue calls below use the
            ' full path and do not need this handle.
            Dim tabsNodesKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", True)
            If Not tabsNodesKey Is Nothing Then tabsNodesKey.Close()

            ' The names written here cover every name that the tree and show_hide_tabs read, apart
            ' from Settings, so a fresh profile shows all ribbon items. Format is written twice,
            ' and the second write only repeats the same value.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "DOSE", True)

            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "View", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Navigation", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Work Area", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Reading Layout", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Row to Column", True)

            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Editing", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Select", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Insert", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Delete", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Format", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Text", True)

            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Select Used Range", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Extend selection to the last used row", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Extend selection to the last used column", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Select Merged Cells", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Select Interval Rows / Columns", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Select Specific Cells", True)

            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Color / Delete Rows", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Delete Columns", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Trim Spaces", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Insert Blank Rows and Columns", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Add Text...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Extract Text...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Remove by Position...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Reverse Text Order...", True)

            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Links", True)

            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Insert Title Rows...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Fill Blank Cells...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Batch Insert Or Delete Check Boxes", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Insert Barcode", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Batch Insert Or Delete Option Buttons", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Alternate Row / Column Shading...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Delete Illustrations and Objects", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Remove All Macros...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Date Picker", True)

            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Change Case", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Merge", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Split", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Remove Characters...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Comments", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Write Amounts", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Insert Random Data", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Filter", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Clear", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Format", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Cell Format", True)

            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Duplicates", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Count by Color", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Sheets group", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Export", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Files Lister", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Convert Hyperlinks...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Sheets Names to Hyperlinks...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Delete Sheets", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Sort Sheets", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Info.", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Sheets", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Words", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Chars", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Backup", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Languages", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Help", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Online Help", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Video Tutorials", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Register...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "About...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Formula", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Functions", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Formula Helper", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Data Cleaning", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Comparison", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Compare Sheets", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Compare Lists", True)

        End If
        Dim parentNode As TreeNode
        Dim Node As TreeNode


        ' DOSE and the View branch are read with Nothing as the default, unlike the rest, which
        ' default to True. If one of these values is absent, Nothing converts to False and that
        ' node starts unchecked.
        parentNode = MakeNode("DOSE")
        parentNode.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "DOSE", Nothing)

        Node = MakeNode("View")
        Node.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "View", Nothing)
        Dim subNode As TreeNode
        ' Children are attached to the detached View node through its Nodes collection.
        subNode = AddTranslatedChildNode(Node.Nodes, "Navigation")
        subNode.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Navigation", Nothing)

        subNode = AddTranslatedChildNode(Node.Nodes, "Work Area")
        subNode.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Work Area", Nothing)

        subNode = AddTranslatedChildNode(Node.Nodes, "Reading Layout")
        subNode.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Reading Layout", Nothing)

        subNode = AddTranslatedChildNode(Node.Nodes, "Row to Column")
        subNode.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Row to Column", Nothing)

        ' View is added under the root only after its four children are in place.
        parentNode.Nodes.Add(Node)

        Dim Node1 As TreeNode
        ' The Editing branch has three levels: submenus such as Select and Insert, each holding
        ' its buttons, plus Comments, Filter and Clear directly under Editing.
        Node1 = MakeNode("Editing")
        Node1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Editing", True)
        Dim subNode1 As TreeNode
        ' subNode1 is reused for each submenu. Each one is added to Node1 only after all its
        ' children are in place, and then the variable moves on to the next.
        subNode1 = MakeNode("Select")
        subNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Select", True)
        Dim subsubNode1 As TreeNode
        subsubNode1 = AddTranslatedChildNode(subNode1.Nodes, "Select Used Range")
        subsubNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Select Used Range", True)
        subsubNode1 = AddTranslatedChildNode(subNode1.Nodes, "Extend selection to the last used row")
        subsubNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Extend selection to the last used row", True)
        subsubNode1 = AddTranslatedChildNode(subNode1.Nodes, "Extend selection to the last used column")
        subsubNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Extend selection to the last used column", True)
        subsubNode1 = AddTranslatedChildNode(subNode1.Nodes, "Select Merged Cells")
        subsubNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Select Merged Cells", True)
        subsubNode1 = AddTranslatedChildNode(subNode1.Nodes, "Select Interval Rows / Columns")
        subsubNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Select Interval Rows / Columns", True)
        subsubNode1 = AddTranslatedChildNode(subNode1.Nodes, "Select Specific Cells")
        subsubNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Select Specific Cells", True)


        Node1.Nodes.Add(subNode1)


        ' The Insert children match the buttons that decide mnuinsert in show_hide_tabs.
        subNode1 = MakeNode("Insert")
        subNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Insert", True)
        subsubNode1 = AddTranslatedChildNode(subNode1.Nodes, "Insert Title Rows...")
        subsubNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Insert Title Rows...", True)
        subsubNode1 = AddTranslatedChildNode(subNode1.Nodes, "Insert Blank Rows and Columns")
        subsubNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Insert Blank Rows and Columns", True)
        subsubNode1 = AddTranslatedChildNode(subNode1.Nodes, "Insert Random Data")
        subsubNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Insert Random Data", True)
        subsubNode1 = AddTranslatedChildNode(subNode1.Nodes, "Date Picker")
        subsubNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Date Picker", True)
        subsubNode1 = AddTranslatedChildNode(subNode1.Nodes, "Fill Blank Cells...")
        subsubNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Fill Blank Cells...", True)
        subsubNode1 = AddTranslatedChildNode(subNode1.Nodes, "Batch Insert Or Delete Check Boxes")
        subsubNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Batch Insert Or Delete Check Boxes", True)
        subsubNode1 = AddTranslatedChildNode(subNode1.Nodes, "Batch Insert Or Delete Option Buttons")
        subsubNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Batch Insert Or Delete Option Buttons", True)
        subsubNode1 = AddTranslatedChildNode(subNode1.Nodes, "Insert Barcode")
        subsubNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Insert Barcode", True)
        Node1.Nodes.Add(subNode1)


        ' The Delete children match the buttons that decide mnudelete in show_hide_tabs.
        subNode1 = MakeNode("Delete")
        subNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Delete", True)
        subsubNode1 = AddTranslatedChildNode(subNode1.Nodes, "Color / Delete Rows")
        subsubNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Color / Delete Rows", True)
        subsubNode1 = AddTranslatedChildNode(subNode1.Nodes, "Delete Columns")
        subsubNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Delete Columns", True)
        subsubNode1 = AddTranslatedChildNode(subNode1.Nodes, "Delete Illustrations and Objects")
        subsubNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Delete Illustrations and Objects", True)
        subsubNode1 = AddTranslatedChildNode(subNode1.Nodes, "Remove All Macros...")
        subsubNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Remove All Macros...", True)
        Node1.Nodes.Add(subNode1)


        ' The Text children match the ten buttons that decide mnutext in show_hide_tabs.
        subNode1 = MakeNode("Text")
        subNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Text", True)
        subsubNode1 = AddTranslatedChildNode(subNode1.Nodes, "Add Text...")
        subsubNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Add Text...", True)
        subsubNode1 = AddTranslatedChildNode(subNode1.Nodes, "Extract Text...")
        subsubNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Extract Text...", True)
        subsubNode1 = AddTranslatedChildNode(subNode1.Nodes, "Trim Spaces")
        subsubNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Trim Spaces", True)
        subsubNode1 = AddTranslatedChildNode(subNode1.Nodes, "Remove by Position...")
        subsubNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Remove by Position...", True)
        subsubNode1 = AddTranslatedChildNode(subNode1.Nodes, "Remove Characters...")
        subsubNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Remove Characters...", True)
        subsubNode1 = AddTranslatedChildNode(subNode1.Nodes, "Change Case")
        subsubNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Change Case", True)
        subsubNode1 = AddTranslatedChildNode(subNode1.Nodes, "Reverse Text Order...")
        subsubNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Reverse Text Order...", True)
        subsubNode1 = AddTranslatedChildNode(subNode1.Nodes, "Split")
        subsubNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Split", True)
        subsubNode1 = AddTranslatedChildNode(subNode1.Nodes, "Merge")
        subsubNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Merge", True)
        subsubNode1 = AddTranslatedChildNode(subNode1.Nodes, "Write Amounts")
        subsubNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Write Amounts", True)
        Node1.Nodes.Add(subNode1)

        ' The Format children match the controls that decide mnuformat, with Cell Format standing
        ' for Menu4.
        subNode1 = MakeNode("Format")
        subNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Format", True)
        subsubNode1 = AddTranslatedChildNode(subNode1.Nodes, "Alternate Row / Column Shading...")
        subsubNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Alternate Row / Column Shading...", True)
        subsubNode1 = AddTranslatedChildNode(subNode1.Nodes, "Cell Format")
        subsubNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Cell Format", True)
        subsubNode1 = AddTranslatedChildNode(subNode1.Nodes, "Duplicates")
        subsubNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Duplicates", True)
        subsubNode1 = AddTranslatedChildNode(subNode1.Nodes, "Count by Color")
        subsubNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Count by Color", True)
        Node1.Nodes.Add(subNode1)

        ' The Links children match the two buttons that decide mnuLinks.
        subNode1 = MakeNode("Links")
        subNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Links", True)
        subsubNode1 = AddTranslatedChildNode(subNode1.Nodes, "Convert Hyperlinks...")
        subsubNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Convert Hyperlinks...", True)
        subsubNode1 = AddTranslatedChildNode(subNode1.Nodes, "Sheets Names to Hyperlinks...")
        subsubNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Sheets Names to Hyperlinks...", True)
        Node1.Nodes.Add(subNode1)

        ' These three items sit directly under Editing with no submenu, and each only turns on
        ' Group1 in show_hide_tabs.
        subNode1 = AddTranslatedChildNode(Node1.Nodes, "Comments")
        subNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Comments", True)
        subNode1 = AddTranslatedChildNode(Node1.Nodes, "Filter")
        subNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Filter", True)
        subNode1 = AddTranslatedChildNode(Node1.Nodes, "Clear")
        subNode1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Clear", True)


        ' The Editing branch joins the root only after all of its submenus and direct items are
        ' built.
        parentNode.Nodes.Add(Node1)


        Node = MakeNode("Sheets")
        ' The group has a value of its own: "Sheets" is the Info group's Sheets item.
        Node.Tag = "Sheets group"
        Node.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Sheets group", True)
        subNode = AddTranslatedChildNode(Node.Nodes, "Export")
        subNode.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Export", True)
        subNode = AddTranslatedChildNode(Node.Nodes, "Files Lister")
        subNode.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Files Lister", True)
        subNode = AddTranslatedChildNode(Node.Nodes, "Delete Sheets")
        subNode.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Delete Sheets", True)
        subNode = AddTranslatedChildNode(Node.Nodes, "Sort Sheets")
        subNode.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Sort Sheets", True)

        parentNode.Nodes.Add(Node)


        ' The Info node's Sheets child uses the plain Sheets key, which show_hide_tabs maps to
        ' btncountsheets.
        Node = MakeNode("Info.")
        Node.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Info.", True)
        subNode = AddTranslatedChildNode(Node.Nodes, "Sheets")
        subNode.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Sheets", True)
        subNode = AddTranslatedChildNode(Node.Nodes, "Words")
        subNode.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Words", True)
        subNode = AddTranslatedChildNode(Node.Nodes, "Chars")
        subNode.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Chars", True)

        parentNode.Nodes.Add(Node)

        ' Formula and its two children map to Group5, btnfunctions and btnformulahelper.
        Node = MakeNode("Formula")
        Node.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Formula", True)
        subNode = AddTranslatedChildNode(Node.Nodes, "Functions")
        subNode.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Functions", True)
        subNode = AddTranslatedChildNode(Node.Nodes, "Formula Helper")
        subNode.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Formula Helper", True)
        parentNode.Nodes.Add(Node)

        ' The group and its child share the Data Cleaning key, so both nodes load the same state
        ' here. On save, the child comes later in preorder and decides the stored value.
        Node = MakeNode("Data Cleaning")
        Node.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Data Cleaning", True)
        subNode = AddTranslatedChildNode(Node.Nodes, "Data Cleaning")
        subNode.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Data Cleaning", True)
        parentNode.Nodes.Add(Node)

        ' Comparison maps to Group8 and its two children map to the two compare buttons.
        Node = MakeNode("Comparison")
        Node.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Comparison", True)
        subNode = AddTranslatedChildNode(Node.Nodes, "Compare Sheets")
        subNode.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Compare Sheets", True)
        subNode = AddTranslatedChildNode(Node.Nodes, "Compare Lists")
        subNode.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Compare Lists", True)
        parentNode.Nodes.Add(Node)

        ' Settings is not among the seeded names, so its node uses the True default unless an
        ' earlier save wrote it.
        Node = MakeNode("Settings")
        Node.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Settings", True)
        subNode = AddTranslatedChildNode(Node.Nodes, "Backup")
        subNode.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Backup", True)
        parentNode.Nodes.Add(Node)

        Dim helpNode As TreeNode
        ' The Help node has a child also keyed Help. Both load the same value, and on save the
        ' child's state is written last.
        helpNode = MakeNode("Help")
        helpNode.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Help", True)
        subNode = AddTranslatedChildNode(helpNode.Nodes, "Languages")
        subNode.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Languages", True)
        subNode = AddTranslatedChildNode(helpNode.Nodes, "Help")
        subNode.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Help", True)
        subNode = AddTranslatedChildNode(helpNode.Nodes, "Online Help")
        subNode.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Online Help", True)
        subNode = AddTranslatedChildNode(helpNode.Nodes, "Video Tutorials")
        subNode.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Video Tutorials", True)
        subNode = AddTranslatedChildNode(helpNode.Nodes, "Register...")
        subNode.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Register...", True)
        subNode = AddTranslatedChildNode(helpNode.Nodes, "About...")
        subNode.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "About...", True)

        ' Node still refers to the Settings node here, so the Help branch ends up under Settings
        ' rather than directly under the root.
        Node.Nodes.Add(helpNode)

        ' The tree is attached only after every Checked value is set. Nodes that are not yet in a
        ' TreeView do not raise AfterCheck, so the stored states load exactly as saved instead of
        ' being cascaded by TreeView1_AfterCheck.
        TreeView1.Nodes.Add(parentNode)

    End Sub

    ''' <summary>
    ''' Collects every node of the tree, not only the checked ones, by starting the recursive
    ''' overload at each root. The result is in preorder: a node, then its children in tree order.
    ''' </summary>
    Private Function GetCheckedNodes(TV As TreeView) As List(Of TreeNode)
        Dim checkedNodes As New List(Of TreeNode)()
        For Each tn As TreeNode In TV.Nodes
            GetCheckedNodes(tn, checkedNodes)
        Next tn
        Return checkedNodes
    End Function

    ''' <summary>
    ''' Adds tn before recursing into its children; this order decides which state is written last
    ''' when btnok_Click meets duplicate keys.
    ''' </summary>
    Private Sub GetCheckedNodes(tn As TreeNode, [checked] As List(Of TreeNode))
        [checked].Add(tn)
        For Each n As TreeNode In tn.Nodes
            GetCheckedNodes(n, [checked])
        Next n
    End Sub

#End Region

    ''' <summary>
    ''' Lets the user pick the color shown in this box. The dialog opens at the box's current color
    ''' and only OK changes it, so Cancel keeps the old color. The result stays in the control until
    ''' btnok_Click saves its Color.Name.
    ''' </summary>
    Private Sub txtHighlightCrossBackcolor_Click(sender As Object, e As EventArgs) Handles txtHighlightCrossBackcolor.Click
        On Error Resume Next
        ' ColorDialog1 is shared by all four color boxes, so each handler sets the options and the
        ' starting color before showing it.
        ColorDialog1.AllowFullOpen = True
        ColorDialog1.AnyColor = True
        ColorDialog1.SolidColorOnly = False
        ColorDialog1.ShowHelp = True
        ColorDialog1.Color = txtHighlightCrossBackcolor.BackColor

        ' ShowDialog returns OK only when the user accepts; any other result leaves the box
        ' unchanged.
        If (ColorDialog1.ShowDialog() = DialogResult.OK) Then
            txtHighlightCrossBackcolor.BackColor = ColorDialog1.Color

        End If
    End Sub

    ''' <summary>
    ''' Same flow as the cross background box, applied to the cell background box.
    ''' </summary>
    Private Sub txtHighlightCellBackcolor_Click(sender As Object, e As EventArgs) Handles txtHighlightCellBackcolor.Click
        On Error Resume Next

        ColorDialog1.AllowFullOpen = True
        ColorDialog1.AnyColor = True
        ColorDialog1.SolidColorOnly = False
        ColorDialog1.ShowHelp = True
        ColorDialog1.Color = txtHighlightCellBackcolor.BackColor

        If (ColorDialog1.ShowDialog() = DialogResult.OK) Then
            txtHighlightCellBackcolor.BackColor = ColorDialog1.Color

        End If
    End Sub

    ''' <summary>
    ''' Same flow, applied to the cell font-color box; the chosen color is kept in BackColor like
    ''' the others.
    ''' </summary>
    Private Sub txtHighlightCellFontcolor_Click(sender As Object, e As EventArgs) Handles txtHighlightCellFontcolor.Click
        On Error Resume Next

        ColorDialog1.AllowFullOpen = True
        ColorDialog1.AnyColor = True
        ColorDialog1.SolidColorOnly = False
        ColorDialog1.ShowHelp = True
        ColorDialog1.Color = txtHighlightCellFontcolor.BackColor

        If (ColorDialog1.ShowDialog() = DialogResult.OK) Then
            txtHighlightCellFontcolor.BackColor = ColorDialog1.Color
        End If
    End Sub

    ''' <summary>
    ''' Restores only the reading-layout controls, to the same values as Load's fallback. Nothing is
    ''' written until OK, and the dock, favorites and tree settings are left as they are.
    ''' </summary>
    Private Sub btnReset_Click(sender As Object, e As EventArgs) Handles btnReset.Click
        cHighlightCellBackcolor.SelectedIndex = 1
        cHighlightCellFontcolor.SelectedIndex = 1
        cHighlightCrossBackcolor.SelectedIndex = 1
        cHighlightCrossFontcolor.SelectedIndex = 0

        ' This is the only reset color built from hex text; on save its Name becomes the eight hex
        ' digits ffffefe6 rather than a color name.
        txtHighlightCrossBackcolor.BackColor = ColorTranslator.FromHtml("#ffefe6")
        txtHighlightCellBackcolor.BackColor = System.Drawing.Color.LightSkyBlue
        txtHighlightCellFontcolor.BackColor = System.Drawing.Color.Red
        txtHighlightCrossFontcolor.BackColor = System.Drawing.Color.Black
    End Sub

    ''' <summary>
    ''' Same flow, applied to the cross font-color box.
    ''' </summary>
    Private Sub txtHighlightCrossFontcolor_Click(sender As Object, e As EventArgs) Handles txtHighlightCrossFontcolor.Click
        On Error Resume Next
        ColorDialog1.AllowFullOpen = True
        ColorDialog1.AnyColor = True
        ColorDialog1.SolidColorOnly = False
        ColorDialog1.ShowHelp = True
        ColorDialog1.Color = txtHighlightCrossFontcolor.BackColor

        If (ColorDialog1.ShowDialog() = DialogResult.OK) Then
            txtHighlightCrossFontcolor.BackColor = ColorDialog1.Color
        End If
    End Sub
End Class
