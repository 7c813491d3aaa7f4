Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports Dose_for_Excel
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.VisualStudio.Tools.Applications.Runtime
Imports Microsoft.Win32

''' <summary>
''' Settings, favourites, the update check and the settings kept at start-up. Each form is
''' opened as its ribbon handler opens it (New, then ShowDialog) and acted on while it is open.
''' </summary>
Public Class SettingsTests

    ''' <summary>
    ''' Full registry path starting with the hive name, as Registry.GetValue and SetValue need. The
    ''' trailing backslash lets a subkey name such as "DFEtabsNodes" or "DCMT" be appended directly.
    ''' </summary>
    Private Const Settings As String = "HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\"
    ''' <summary>
    ''' Relative to HKEY_CURRENT_USER with no hive prefix, for use with
    ''' Registry.CurrentUser.CreateSubKey and OpenSubKey. Where Registry.SetValue or GetValue is
    ''' used instead, the tests prepend "HKEY_CURRENT_USER\" themselves.
    ''' </summary>
    Private Const Legacy As String = "Software\VB and VBA Program Settings\DFE\"

    ''' <summary>
    ''' Ribbon instance that the handlers under test change. Assertions read visibility straight
    ''' from its groups, menus and buttons.
    ''' </summary>
    Private Shared ReadOnly Property Ribbon As Ribbon1
        Get
            ' Host's getter runs before the ribbon is fetched; its value is not used here.
            Dim loaded = Host
            Return Globals.Ribbons.Ribbon1
        End Get
    End Property

    ''' <summary>Shows the form modally as its ribbon handler does; act runs on the open form and closes it.</summary>
    Private Shared Sub ShowAndAct(Of T As Form)(frm As T, act As Action(Of T))
        ' Host's getter runs first, the same way the Ribbon property does it.
        Dim loaded = Host
        ' While this Dialogs scope is alive, every dialog shown is answered by this callback,
        ' which returns OK. Only the form under test gets act run on it. A message box or nested
        ' dialog raised from inside act is a different form, so it is just answered OK.
        Using d As New Dialogs(Function(f, s)
                                   If f Is frm Then act(frm)
                                   Return DialogResult.OK
                               End Function)
            ' ShowDialog returns once the callback has closed the form. Dialogs is disposed
            ' afterwards, so later dialogs in the same test are not answered by this callback.
            frm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Flattens the tree depth-first, each parent before its children. Roots A (with child B) and C
    ''' give A, B, C. An empty collection gives an empty list.
    ''' </summary>
    Private Shared Function AllNodes(nodes As TreeNodeCollection) As List(Of TreeNode)
        Dim all As New List(Of TreeNode)
        For Each n As TreeNode In nodes
            all.Add(n)
            all.AddRange(AllNodes(n.Nodes))
        Next
        Return all
    End Function

    ''' <summary>
    ''' Matches on the node's Tag rather than its Text. First throws if no tag matches, so a renamed
    ''' tag fails the test here instead of silently ticking nothing.
    ''' </summary>
    Private Shared Function Node(tree As TreeView, key As String) As TreeNode
        Return AllNodes(tree.Nodes).First(Function(n) CStr(n.Tag) = key)
    End Function

    ' ---- Settings (btnsettings: frmbackup) ----

    <Fact>
    Public Sub SettingsTreeHidesRibbonGroupsAndTheRibbonLoadHidesThemAgain()
        ' The Finally block runs even when an assertion fails. It re-ticks every node this test
        ' can touch, then reapplies the registry to the ribbon, so later tests start with the
        ' whole ribbon shown.
        Try
            ' The Sheets group hides apart from the Info group's Sheets item, and a menu shows while
            ' one of its buttons is ticked, even with its own node unticked.
            ShowAndAct(New frmbackup, Sub(f)
                                          ' Comparison unticked should hide Group8 and
                                          ' btnlistscompare. Sheets group unticked should hide
                                          ' Group10 but not the Info group's btncountsheets.
                                          ' Insert unticked with Insert Barcode ticked should keep
                                          ' mnuinsert shown while hiding btninsertempty.
                                          Node(f.TreeView1, "Comparison").Checked = False
                                          Node(f.TreeView1, "Sheets group").Checked = False
                                          Node(f.TreeView1, "Insert").Checked = False
                                          Node(f.TreeView1, "Insert Barcode").Checked = True
                                          f.btnok.PerformClick()
                                      End Sub)
            Assert.False(Ribbon.Group8.Visible)
            Assert.False(Ribbon.btnlistscompare.Visible)
            Assert.True(Ribbon.Group7.Visible)
            Assert.False(Ribbon.Group10.Visible)
            Assert.True(Ribbon.btncountsheets.Visible)
            Assert.True(Ribbon.mnuinsert.Visible)
            Assert.False(Ribbon.btninsertempty.Visible)
            ' Group8 is forced back to visible, as the designer would create it. Raising Load then
            ' proves that the saved settings are applied again at ribbon load, not only when OK is
            ' clicked.
            Ribbon.Group8.Visible = True
            Host.Ribbons.Single().RaiseLoad()
            Assert.False(Ribbon.Group8.Visible)
        Finally
            ' Each key is set back to True. A Boolean passed to Registry.SetValue is stored in its
            ' string form, "True".
            For Each k In {"Comparison", "Compare Sheets", "Compare Lists", "Sheets group", "Export", "Files Lister", "Delete Sheets", "Sort Sheets",
                           "Insert", "Insert Title Rows...", "Insert Blank Rows and Columns", "Insert Random Data", "Date Picker", "Fill Blank Cells...",
                           "Batch Insert Or Delete Check Boxes", "Batch Insert Or Delete Option Buttons", "Insert Barcode"}
                Registry.SetValue(Settings & "DFEtabsNodes", k, True)
            Next
            ' show_hide_tabs is called on the class, without a dialog, so that the restored
            ' registry values reach the ribbon straight away.
            frmbackup.show_hide_tabs()
        End Try
    End Sub

    <Fact>
    Public Sub SettingsOkSetsPaneSideFavoritesGroupsAndReadingLayoutColours()
        ' The outer Finally returns the pane side, both favourites groups and the reading layout
        ' colours to their defaults through the same dialog. The checks after End Try confirm that
        ' this restore worked.
        Try
            ShowAndAct(New frmbackup, Sub(f)
                                          ' Left docking should change CTP_dock_position.
                                          ' Unticking the DOSE tab should hide Group3 and
                                          ' mnuFavorites, and ticking the Home tab should show
                                          ' Group2. The highlight colour is taken from the text
                                          ' box's BackColor.
                                          f.rbleft.Checked = True
                                          f.chkDoseTab.Checked = False
                                          f.chkHomeTab.Checked = True
                                          f.txtHighlightCellBackcolor.BackColor = Drawing.Color.Gold
                                          f.btnok.PerformClick()
                                      End Sub)
            ' CTP_dock_position holds an Integer, so the enum is cast before comparing.
            Assert.Equal(CInt(Microsoft.Office.Core.MsoCTPDockPosition.msoCTPDockPositionLeft), CTP_dock_position)
            Assert.False(Ribbon.Group3.Visible)
            Assert.False(Ribbon.mnuFavorites.Visible)
            Assert.True(Ribbon.Group2.Visible)
            ' The backcolour is kept as a colour name, "Gold", not as a number.
            Assert.Equal("Gold", txtHighlightCellBackcolor1)
            ' A pane opened afterwards docks on the left; the next Reading layout uses the colour.
            mprocedures.reading_layout = True
            ' The inner Finally turns reading layout off and clears the flag even when an
            ' assertion fails, so the highlight does not follow later tests.
            Try
                ' The collection is read before the click; the pane the click adds is the last
                ' one, at index Count - 1.
                Dim panes = Globals.ThisAddIn.CustomTaskPanes
                Ribbon.btnsortsheets.PerformClick()
                Assert.Equal(Microsoft.Office.Core.MsoCTPDockPosition.msoCTPDockPositionLeft, panes(panes.Count - 1).DockPosition)
                ' The new pane is removed so it does not stay open for later tests.
                panes.Remove(panes(panes.Count - 1))
                ' A1 is selected so that reading layout has an active cell to highlight.
                NewSheet({"x"}).Range("A1").Select()
                Ribbon.btnreadinglayout.Checked = True
                ' The handler is called directly, with no sender or arguments, after Checked has
                ' been set by hand, the way a toggle click leaves it.
                Ribbon.btnreadinglayout_Click(Nothing, Nothing)
                ' DisplayFormat gives the colour Excel is showing, which includes the reading
                ' layout highlight. ColorTranslator.ToOle gives the same BGR integer that
                ' Interior.Color returns.
                Assert.Equal(Drawing.ColorTranslator.ToOle(Drawing.Color.Gold), CInt(Host.Application.ActiveSheet.Range("A1").DisplayFormat.Interior.Color))
            Finally
                ' Unchecking and calling the handler again removes the highlight.
                Ribbon.btnreadinglayout.Checked = False
                Ribbon.btnreadinglayout_Click(Nothing, Nothing)
                mprocedures.reading_layout = False
            End Try
            ' The dialog shows what was stored when it opens again.
            ShowAndAct(New frmbackup, Sub(f)
                                          Assert.True(f.rbleft.Checked)
                                          Assert.Equal(Drawing.Color.Gold.ToArgb(), f.txtHighlightCellBackcolor.BackColor.ToArgb())
                                          ' Cancel closes the dialog without storing anything, so
                                          ' the values checked above stay as they are.
                                          f.btncancel.PerformClick()
                                      End Sub)
        Finally
            ' The Reading Layout tab is selected before Reset, the same way the Reset test below
            ' drives it, so that the colours return to their defaults. OK then stores right
            ' docking, DOSE tab shown and Home tab hidden.
            ShowAndAct(New frmbackup, Sub(f)
                                          f.rbright.Checked = True : f.chkDoseTab.Checked = True : f.chkHomeTab.Checked = False
                                          f.TabControl1.SelectedTab = f.tReadingLayout
                                          f.btnReset.PerformClick()
                                          f.btnok.PerformClick()
                                      End Sub)
        End Try
        ' These run after the Finally block and confirm that the restore reached both the dock
        ' position and the ribbon.
        Assert.Equal(CInt(Microsoft.Office.Core.MsoCTPDockPosition.msoCTPDockPositionRight), CTP_dock_position)
        Assert.True(Ribbon.Group3.Visible)
    End Sub

    <Fact>
    Public Sub TheRibbonLoadShowsTheFavouritesGroupsWhereSettingsKeepsThem()
        ' The ribbon host is captured once, so the same object's Load can be raised twice.
        Dim load = Host.Ribbons.Single()
        Try
            ' Stores DOSE tab hidden and Home tab shown.
            ShowAndAct(New frmbackup, Sub(f)
                                          f.chkDoseTab.Checked = False : f.chkHomeTab.Checked = True
                                          f.btnok.PerformClick()
                                      End Sub)
            ' A restart: the groups as the designer makes them, then the ribbon's Load.
            Ribbon.Group3.Visible = True : Ribbon.mnuFavorites.Visible = True : Ribbon.Group2.Visible = True
            ' All three were forced visible just above, so only the Load handler can hide any of
            ' them.
            load.RaiseLoad()
            ' Arrays are compared element by element, in the order Group3, mnuFavorites, Group2.
            Assert.Equal({False, False, True}, {Ribbon.Group3.Visible, Ribbon.mnuFavorites.Visible, Ribbon.Group2.Visible})
        Finally
            ' Stores the defaults again: DOSE tab shown, Home tab hidden.
            ShowAndAct(New frmbackup, Sub(f)
                                          f.chkDoseTab.Checked = True : f.chkHomeTab.Checked = False
                                          f.btnok.PerformClick()
                                      End Sub)
        End Try
        ' Group2 is forced visible so the Load that follows must hide it again under the restored
        ' settings.
        Ribbon.Group2.Visible = True
        load.RaiseLoad()
        Assert.Equal({True, True, False}, {Ribbon.Group3.Visible, Ribbon.mnuFavorites.Visible, Ribbon.Group2.Visible})
    End Sub

    <Fact>
    Public Sub SettingsResetRestoresTheDefaultReadingLayoutColours()
        ShowAndAct(New frmbackup, Sub(f)
                                      ' Both a combo box index and a font colour are changed
                                      ' before Reset. If Reset left either one, the stored values
                                      ' checked below would show it.
                                      f.cHighlightCrossFontcolor.SelectedIndex = 1
                                      f.txtHighlightCellFontcolor.BackColor = Drawing.Color.Blue
                                      f.TabControl1.SelectedTab = f.tReadingLayout
                                      f.btnReset.PerformClick()
                                      f.btnok.PerformClick()
                                  End Sub)
        ' The default of -1 makes a missing value fail differently from the expected 0.
        Assert.Equal(0, CInt(Registry.GetValue(Settings & "DFEReadingLayout", "cHighlightCrossFontcolor", -1)))
        ' Red font and LightSkyBlue back are the colour names this test expects Reset to restore.
        Assert.Equal("Red", txtHighlightCellFontcolor1)
        Assert.Equal("LightSkyBlue", txtHighlightCellBackcolor1)
    End Sub

    ' ---- Add Favorites (btnFavorites, btnFavorites1: frmFavorites) ----

    ''' <summary>The methods that a ribbon button's Click runs.</summary>
    Private Shared Function Handlers(b As RibbonButton) As String()
        ' Reads the private ClickEvent delegate of RibbonButton through reflection. If a button
        ' has no Click handler the field is Nothing, and GetInvocationList then throws. The method
        ' names come back in the order they were subscribed.
        Dim ev = CType(GetType(RibbonButton).GetField("ClickEvent", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(b), [Delegate])
        Return ev.GetInvocationList().Select(Function(x) x.Method.Name).ToArray()
    End Function

    <Fact>
    Public Sub AddFavoritesOkRebuildsBothMenusWithTheOriginalHandlers()
        ' DOSE is unticked and only Merge is ticked, so Merge should be the only favourite left.
        ShowAndAct(New frmFavorites, Sub(f)
                                         Node(f.TreeView1, "DOSE").Checked = False
                                         Node(f.TreeView1, "Merge").Checked = True
                                         f.btnok.PerformClick()
                                     End Sub)
        ' Each favourite is stored under its node tag as the string "True" or "False".
        Assert.Equal("True", Registry.GetValue(Settings & "DFEtabsFavorites", "Merge", Nothing))
        Assert.Equal("False", Registry.GetValue(Settings & "DFEtabsFavorites", "Split", Nothing))
        ' Both favourites menus must be rebuilt the same way: the Add Favorites entry, a
        ' separator, then one button per ticked favourite. With only Merge ticked that makes three
        ' items.
        For Each menu In {Ribbon.mnuFavorites, Ribbon.mnuFavorites1}
            Assert.Equal(3, menu.Items.Count)
            Assert.Equal("Add Favorites...", menu.Items(0).Label)
            Assert.IsType(Of RibbonSeparator)(menu.Items(1))
            Dim merge = CType(menu.Items(2), RibbonButton)
            Assert.Equal("Merge", merge.Tag)
            ' The favourite button must run the same handler methods as the ribbon's own Merge
            ' button, compared by method name.
            Assert.Equal(Handlers(Ribbon.btnmerge), Handlers(merge))
        Next
        ' The rebuilt first menu item keeps the Click handlers of the ribbon's Add Favorites
        ' button.
        Assert.Equal(Handlers(Ribbon.btnFavorites), Handlers(CType(Ribbon.mnuFavorites.Items(0), RibbonButton)))
        ' The Sheets group keeps its own check apart from the Info group's Sheets item.
        ShowAndAct(New frmFavorites, Sub(f)
                                         ' Ticks only the Sheets group node. The reopened dialog
                                         ' must show it ticked while the Info group's Sheets node
                                         ' stays unticked.
                                         Node(f.TreeView1, "Sheets group").Checked = True
                                         f.btnok.PerformClick()
                                     End Sub)
        ShowAndAct(New frmFavorites, Sub(f)
                                         Assert.True(Node(f.TreeView1, "Sheets group").Checked)
                                         Assert.False(Node(f.TreeView1, "Sheets").Checked)
                                         ' DOSE is unticked again before saving, the same first
                                         ' step the test took above.
                                         Node(f.TreeView1, "DOSE").Checked = False
                                         f.btnok.PerformClick()
                                     End Sub)
    End Sub

    ' ---- Check for Update (btnCheckUpdate: frmUpdateCheck) ----

    ''' <summary>Starts the update-server stand-in with the newest version on a free port and points the add-in at it.</summary>
    Private Shared Function StartUpdateServer(newest As String) As Process
        ' Port 0 makes the system pick a free loopback port. The listener is stopped straight
        ' after, so the server process can bind that port.
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        ' The server executable is expected next to the test assembly.
        Dim exe = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UpdateServer.exe")
        ' The executable path is quoted because it may contain spaces, and the port and newest
        ' version follow as arguments. UseShellExecute must be False for standard output to be
        ' redirected.
        Dim p = Process.Start(New ProcessStartInfo("mono", """" & exe & """ " & port & " " & newest) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' Blocks until the server writes its first line, so the test does not go on before the
        ' server has produced output.
        p.StandardOutput.ReadLine()
        ' The variable is set for the whole test process, so it stays set for later tests until
        ' the next call here changes it.
        Environment.SetEnvironmentVariable("DFE_UPDATE_SERVER", "http://127.0.0.1:" & port)
        Return p
    End Function

    ''' <summary>Clicks Check for Update on the ribbon; look runs on the open update form before it is closed.</summary>
    Private Shared Sub CheckForUpdate(newest As String, look As Action(Of frmUpdateCheck))
        ' The Finally block kills the server and waits for it to exit even when look or the click
        ' throws, so no server process outlives the check.
        Dim p = StartUpdateServer(newest)
        Try
            ' Every dialog shown during the click is cast to frmUpdateCheck. Any other form would
            ' throw here.
            Using d As New Dialogs(Function(f, s)
                                       look(CType(f, frmUpdateCheck))
                                       Return DialogResult.OK
                                   End Function)
                Ribbon.btnCheckUpdate.PerformClick()
            End Using
        Finally
            p.Kill()
            p.WaitForExit()
        End Try
    End Sub

    <Fact>
    Public Sub CheckForUpdateOffersTheNewerVersionAndItsDownload()
        ' The values are copied out inside the callback because the form is closed by the time the
        ' assertions run. download starts False, so a callback that never ran fails the check.
        Dim info As String = Nothing, newVersion As String = Nothing, download As Boolean = False
        ' This version string is one the test expects to compare as newer than the add-in's own.
        CheckForUpdate("9.2.0.0", Sub(u)
                                      info = u.lblVersionInfo.Text : newVersion = u.lblNewVersion.Text : download = u.btnDownload.Visible
                                  End Sub)
        Assert.Equal("There is a new version available!", info)
        Assert.Equal("9.2.0.0", newVersion)
        Assert.True(download)
    End Sub

    <Fact>
    Public Sub CheckForUpdateWithTheSameVersionSaysNoUpdate()
        ' The add-in's own version is read from the assembly holding frmUpdateCheck, so the server
        ' reports exactly that version.
        Dim own = GetType(frmUpdateCheck).Assembly.GetName().Version.ToString()
        ' download starts True, so the False check proves the callback really read the button.
        Dim info As String = Nothing, download As Boolean = True
        CheckForUpdate(own, Sub(u)
                                info = u.lblVersionInfo.Text : download = u.btnDownload.Visible
                            End Sub)
        Assert.Equal("No Update", info)
        Assert.False(download)
    End Sub

    <Fact>
    Public Sub CheckForUpdateKeepsTheDoNotShowAgainBox()
        ' Ticking the box should store checkversion as the string "False" under the DSEE key.
        CheckForUpdate("1.0.0.0", Sub(u) u.chkDonotShowAgain.Checked = True)
        Assert.Equal("False", Registry.GetValue(Settings & "DSEE", "checkversion", Nothing))
        Dim shown As Boolean = False
        ' The second check reads the box as it was restored, then unticks it so that "True" is
        ' stored again.
        CheckForUpdate("1.0.0.0", Sub(u)
                                      shown = u.chkDonotShowAgain.Checked
                                      u.chkDonotShowAgain.Checked = False
                                  End Sub)
        Assert.True(shown)
        Assert.Equal("True", Registry.GetValue(Settings & "DSEE", "checkversion", Nothing))
    End Sub

    <Fact>
    Public Sub CheckForUpdateWithTheServerStoppedSaysSoAndLaterDialogsStillOpen()
        ' The server is started and killed at once, so the environment variable points at a port
        ' where nothing listens.
        Dim p = StartUpdateServer("9.2.0.0")
        p.Kill() : p.WaitForExit()
        Dim info As String = Nothing, ok As Boolean = False
        ' Dialogs is set up inline because CheckForUpdate would start a fresh, working server.
        Using d As New Dialogs(Function(f, s)
                                   Dim u = CType(f, frmUpdateCheck)
                                   info = u.lblVersionInfo.Text : ok = u.btnok.Visible
                                   Return DialogResult.OK
                               End Function)
            Ribbon.btnCheckUpdate.PerformClick()
        End Using
        Assert.Equal("No internet connection, connect to your internet", info)
        Assert.True(ok)
        ' The next check, with the server back, answers as usual.
        CheckForUpdate("9.2.0.0", Sub(u) info = u.lblVersionInfo.Text)
        Assert.Equal("There is a new version available!", info)
    End Sub

    ' ---- Start-up settings (ThisAddIn_Startup: EnsureSettings) ----

    ''' <summary>Starts the add-in again as a new Excel session would: the once-per-session flags are clear, then Startup runs.</summary>
    Private Shared Sub NewSession()
        ' Host's getter runs first, so the add-in exists before its fields are reset.
        Dim loaded = Host
        ' Both private shared flags are cleared through reflection. If either field were renamed,
        ' GetField would return Nothing and the call would throw.
        GetType(ThisAddIn).GetField("_settingsReady", BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, False)
        ' SettingsGuard is found by its full name in the add-in assembly rather than referenced
        ' directly.
        GetType(ThisAddIn).Assembly.GetType("Dose_for_Excel.SettingsGuard").GetField("_done", BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, False)
        ' The add-in is cast to the runtime's IEntryPoint interface so FinishInitialization can be
        ' called directly.
        CType(Host.AddIn, IEntryPoint).FinishInitialization()
    End Sub

    ''' <summary>Removes the guard's three copies of the DCMT backup, so a test starts with none.</summary>
    Private Shared Sub ForgetBackup()
        ' The backup file is removed from both the roaming and the local application data folders.
        ' File.Delete does nothing when the file is absent.
        For Each folder In {Environment.SpecialFolder.ApplicationData, Environment.SpecialFolder.LocalApplicationData}
            IO.File.Delete(IO.Path.Combine(Environment.GetFolderPath(folder), "Dose for Excel", "settings-DCMT.json"))
        Next
        ' CreateSubKey opens the store key, or creates it, so DeleteValue always has a key to act
        ' on. False means a missing value does not throw.
        Registry.CurrentUser.CreateSubKey(SafeStore.RegRoot & "\Store").DeleteValue("settings-DCMT", False)
    End Sub

    Private Shared Sub ClearMigrationFlag()
        Using k = Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel")
            ' Without this flag, the next run treats the migration as never having happened.
            k.DeleteValue("SettingsMigrated", False)
        End Using
    End Sub

    ' DCMT (kept for the language choice) is the key these tests move, wipe and restore: no pane
    ' reads it under the new root, so no other test's saved choices are touched.

    <Fact>
    Public Sub StartupMovesLegacySettingsOnceAndRestoresAWipedKey()
        ' Starts from no backup, no DCMT under the new root, and a legacy DCMT holding one string
        ' value and one DWord value.
        ForgetBackup()
        Registry.CurrentUser.DeleteSubKeyTree(SettingsMigration.NewRoot & "\DCMT", False)
        Using k = Registry.CurrentUser.CreateSubKey(Legacy & "DCMT")
            k.SetValue("lang", "de")
            k.SetValue("count", 2, RegistryValueKind.DWord)
        End Using
        ClearMigrationFlag()
        ' With the flag cleared, this start must move the legacy key.
        NewSession()
        ' The legacy key must be gone after the move.
        Assert.Null(Registry.CurrentUser.OpenSubKey(Legacy & "DCMT"))
        Assert.Equal("de", Registry.GetValue(Settings & "DCMT", "lang", Nothing))
        ' The migration flag is expected as the string "1".
        Assert.Equal("1", Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel", "SettingsMigrated", Nothing))

        ' The guard backed the key up at that start; wiped before the next start, it comes back.
        Registry.CurrentUser.DeleteSubKeyTree(SettingsMigration.NewRoot & "\DCMT")
        ' The guard had backed the key up at the start above, so this start must put it back after
        ' the wipe.
        NewSession()
        Assert.Equal("de", Registry.GetValue(Settings & "DCMT", "lang", Nothing))
        ' A DWord comes back from Registry.GetValue as a boxed Integer, so it is compared with the
        ' integer 2.
        Assert.Equal(2, Registry.GetValue(Settings & "DCMT", "count", Nothing))
    End Sub

    ' ---- The rules the start-up rests on ----

    <Fact>
    Public Sub MigrationDeletesTheLegacyTreeOnlyAfterTheCopyMatches()
        ' A nested subkey with both a DWord and a string checks that the copy is recursive and
        ' keeps each value's kind.
        Registry.CurrentUser.DeleteSubKeyTree(SettingsMigration.NewRoot & "\DCMT", False)
        Using k = Registry.CurrentUser.CreateSubKey(Legacy & "DCMT\inner")
            k.SetValue("count", 3, RegistryValueKind.DWord)
            k.SetValue("name", "x")
        End Using
        ClearMigrationFlag()
        ' Run is called directly, without a full start-up.
        SettingsMigration.Run()
        Assert.Null(Registry.CurrentUser.OpenSubKey(Legacy & "DCMT"))
        Using k = Registry.CurrentUser.OpenSubKey(SettingsMigration.NewRoot & "\DCMT\inner")
            ' The value kind is checked as well as the value, so a DWord rewritten as a string
            ' would fail.
            Assert.Equal(RegistryValueKind.DWord, k.GetValueKind("count"))
            Assert.Equal(3, k.GetValue("count"))
            Assert.Equal("x", k.GetValue("name"))
        End Using
    End Sub

    <Fact>
    Public Sub MigrationNeverOverwritesNewSettingsAndKeepsTheLegacyCopy()
        ' A value already under the new root must win over the legacy one. Because nothing was
        ' moved, the legacy value must also survive.
        Registry.SetValue(Settings & "DCMT", "lang", "fr")
        Registry.SetValue("HKEY_CURRENT_USER\" & Legacy & "DCMT", "lang", "it")
        ClearMigrationFlag()
        SettingsMigration.Run()
        Assert.Equal("fr", Registry.GetValue(Settings & "DCMT", "lang", Nothing))
        Assert.Equal("it", Registry.GetValue("HKEY_CURRENT_USER\" & Legacy & "DCMT", "lang", Nothing))
        ' The legacy tree is removed here, since the migration left it in place.
        Registry.CurrentUser.DeleteSubKeyTree(Legacy & "DCMT", False)
    End Sub

    <Fact>
    Public Sub StoreGivesBackADateLookingValueUnchanged()
        ' The stored text has the shape of a timestamp. It must come back as the same text, not
        ' converted to another form.
        SafeStore.SaveMap("settings-test", New Dictionary(Of String, SafeStore.RegValue) From {{"since", New SafeStore.RegValue("2024-01-15T10:30:00", "String")}})
        Assert.Equal("2024-01-15T10:30:00", SafeStore.LoadMap("settings-test")("since").Data)
    End Sub

    <Fact>
    Public Sub GuardKeepsTheBackupWhenMoreThanHalfTheValuesAreGone()
        ' The new DCMT key starts with six values, v1 to v6, holding d1 to d6, and no backup.
        Dim key = SettingsMigration.NewRoot & "\DCMT"
        Registry.CurrentUser.DeleteSubKeyTree(key, False)
        ForgetBackup()
        Using k = Registry.CurrentUser.CreateSubKey(key)
            For i = 1 To 6
                k.SetValue("v" & i, "d" & i)
            Next
        End Using
        ' This first start backs up all six values.
        NewSession()
        Using k = Registry.CurrentUser.OpenSubKey(key, True)
            ' Removing v2 to v6 takes away five of the six values, which is more than half
            ' (three).
            For i = 2 To 6
                k.DeleteValue("v" & i)
            Next
        End Using
        ' At this start the guard must keep the six-value backup rather than replace it with the
        ' single remaining value.
        NewSession()
        ' One value of six left: the backup of six is kept, so wiping the last one brings all six back.
        Registry.CurrentUser.DeleteSubKeyTree(key)
        ' With the key wiped, this start restores the kept backup, so all six values return.
        NewSession()
        Using k = Registry.CurrentUser.OpenSubKey(key)
            Assert.Equal(6, k.ValueCount)
        End Using
    End Sub
End Class
