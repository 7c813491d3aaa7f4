Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Win32
Imports Dose_for_Excel
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>
''' The ribbon's own jobs: each button is found by name on the loaded ribbon and clicked
''' on a sheet typed here, behind the licence gate (reading_layout is set for the click only).
''' </summary>
Public Class RibbonTests
    ''' <summary>
    ''' Favourites are stored as values under this key, one per tool name; RestoreFavourite and the
    ''' favourites tests read and write it through Registry.GetValue and SetValue, which take this
    ''' full path with its HKEY_CURRENT_USER root.
    ''' </summary>
    Private Const FAVORITES = "HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites"

    ''' <summary>Every control of the ribbon, menus walked into.</summary>
    Private Shared Function All(items As IEnumerable(Of RibbonControl)) As IEnumerable(Of RibbonControl)
        ' Flattens depth first: a menu yields itself and then its own items, walked the same way,
        ' while any other control yields only itself. So a group holding button X and menu M,
        ' which holds Y, gives X, M, Y.
        Return items.SelectMany(Function(i) If(TypeOf i Is RibbonMenu, {i}.Concat(All(DirectCast(i, RibbonMenu).Items)), {i}))
    End Function

    Private Shared Function Find(name As String) As RibbonControl
        ' Only the first loaded ribbon is searched, across all its tabs and groups, menus
        ' included. First throws if no control has exactly this name, so a renamed button fails
        ' the test at lookup rather than at the click.
        Return All(Host.Ribbons(0).Tabs.SelectMany(Function(t) t.Groups).SelectMany(Function(g) g.Items)).First(Function(c) c.Name = name)
    End Function

    ''' <summary>Clicks the button as a licensed user would, answering each dialog; returns their texts.</summary>
    Private Shared Function Click(b As RibbonButton, Optional answer As DialogResult = DialogResult.Yes) As String()
        ' The flag stands in for a licensed state, so the gated tool runs its job instead of
        ' opening the register form. The Finally clears it even when the job or the watcher
        ' throws, so later tests start unlicensed again.
        mprocedures.reading_layout = True
        Try
            ' Every dialog the job opens gets the same answer; the lambda ignores the form and its
            ' text.
            Using d As New Dialogs(Function(f, s) answer)
                b.PerformClick()
                ' Copied to an array while the watcher is still alive; disposing it at End Using
                ' only stops its timer, so the texts stay valid.
                Return d.Seen.ToArray()
            End Using
        Finally
            mprocedures.reading_layout = False
        End Try
    End Function

    Private Shared Function Click(name As String, Optional answer As DialogResult = DialogResult.Yes) As String()
        ' DirectCast throws if the control found by that name is not a RibbonButton, for example a
        ' menu.
        Return Click(DirectCast(Find(name), RibbonButton), answer)
    End Function

    ''' <summary>Puts a saved favourite back as it was before a test stored one.</summary>
    Private Shared Sub RestoreFavourite(name As String, before As Object)
        ' Nothing means the test created the value, so it is deleted rather than set back. The key
        ' and the value exist because the test wrote them just before.
        If before Is Nothing Then
            Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", True).DeleteValue(name)
        Else
            ' SetValue infers the value's kind from the object read earlier, so a string favourite
            ' is written back as a string.
            Registry.SetValue(FAVORITES, name, before)
        End If
    End Sub

    ''' <summary>Builds both favourites menus, adding what each build put in, with its menu, to added.</summary>
    Private Shared Sub BuildFavourites(ribbon As Ribbon1, added As List(Of Tuple(Of RibbonMenu, RibbonControl)))
        ' Each menu is snapshotted before its own build, and only what the build put in is
        ' recorded. The Finally in each favourites test then removes just those items and leaves
        ' whatever the ribbon already held.
        For Each m In {ribbon.mnuFavorites, ribbon.mnuFavorites1}
            Dim had = m.Items.ToList()
            ' mnuFavorites is filled by Favorites and mnuFavorites1 by Favorites1, so each build
            ' is checked against its own menu.
            If m Is ribbon.mnuFavorites Then ribbon.Favorites() Else ribbon.Favorites1()
            added.AddRange(m.Items.Except(had).Select(Function(i) Tuple.Create(m, i)))
        Next
    End Sub

    Private Shared Function Items(collection As Object) As IEnumerable(Of Object)
        ' Late-bound Excel collections such as CheckBoxes arrive as Object; casting to the
        ' non-generic IEnumerable lets LINQ walk their items.
        Return DirectCast(collection, Collections.IEnumerable).Cast(Of Object)()
    End Function

    Private Shared Function Selected() As String
        ' Address is absolute, such as "$B$2:$C$4", which is the form the selection assertions
        ' compare against.
        Return Host.Application.Selection.Address
    End Function

    ' ---- Info: sheets, words, chars ----

    <Fact>
    Public Sub SheetsCountsVisibleAndHiddenSheets()
        Dim ws = NewSheet()
        ws.Parent.Worksheets.Add()
        Dim hidden As Excel.Worksheet = ws.Parent.Worksheets.Add()
        hidden.Visible = Excel.XlSheetVisibility.xlSheetHidden
        ' NewSheet() with no rows plus two added sheets makes three, and one is hidden. Visible
        ' then counts 2, hidden 1 and the total 3.
        Assert.Equal({"Visible Sheets : 2" & vbCrLf & "Hidden Sheets : 1" & vbCrLf & vbCrLf & "Total Sheets : 3"}, Click("btncountsheets"))
    End Sub

    <Fact>
    Public Sub WordsAndCharsCountTheVisibleCellsOfTheSelection()
        ' Row 2 is hidden, so only A1 "one two", B1 7 and A3 " three  " count. Words: one, two, 7,
        ' three = 4. Characters: 7 + 1 + 8 = 16, with the spaces counted as they stand.
        Dim ws = NewSheet({"one two", 7}, {"hidden words here", Nothing}, {" three  ", Nothing})
        ws.Range("A2").EntireRow.Hidden = True
        ws.Range("A1:B3").Select()
        Assert.Equal({"Words : 4"}, Click("btncountwords"))
        Assert.Equal({"Characters : 16"}, Click("btncountchars"))
    End Sub

    <Fact>
    Public Sub CharsCountIsZeroWhenEverySelectedCellIsHidden()
        ' The whole selection lies in hidden rows, so no visible cell is left and the count must
        ' come out 0 rather than fail.
        Dim ws = NewSheet({"one"}, {"two"}, {"three"})
        ws.Range("A2:A3").EntireRow.Hidden = True
        ws.Range("A2:A3").Select()
        Assert.Equal({"Characters : 0"}, Click("btncountchars"))
    End Sub

    <Fact>
    Public Sub CountingOutsideTheUsedCellsSaysZero()
        Dim ws = NewSheet({"one two"})
        ' The data sits only in A1, so D5:E6 holds no used cell and the count is 0.
        ws.Range("D5:E6").Select()
        Assert.Equal({"Words : 0"}, Click("btncountwords"))
    End Sub

    ' ---- Cells & Ranges ----

    <Fact>
    Public Sub SelectMergedCellsSelectsThemAndSaysHowMany()
        ' B2 and C2 are empty, so merging them loses no value; the merged area still counts as two
        ' cells, and the selection lists each one.
        Dim ws = NewSheet({"a", "b", "c"}, {"d", Nothing, Nothing}, {"g", "h", "i"})
        ws.Range("B2:C2").Merge()
        ws.Range("A1:C3").Select()
        Assert.Equal({"2 merged cell(s)"}, Click("btnselectmerge"))
        Assert.Equal({"$B$2", "$C$2"}, DirectCast(Host.Application.Selection, Excel.Range).Cells.Cast(Of Excel.Range)().Select(Function(c) c.Address))
    End Sub

    <Fact>
    Public Sub SelectMergedCellsWithNoneSaysNoneFound()
        Dim ws = NewSheet({"a", "b"})
        ws.Range("A1:B1").Select()
        Assert.Equal({"No merged cells found in range"}, Click("btnselectmerge"))
    End Sub

    <Fact>
    Public Sub SelectUsedRangeGrowsTheSelectionToTheLastUsedCell()
        ' The used range is A1:C4. Starting from B2 the selection grows to the last used row 4 and
        ' the last used column C, giving B2:C4.
        Dim ws = NewSheet({"a", "b", "c"}, {"d", "e", "f"}, {"g", "h", "i"}, {"j", "k", "l"})
        ws.Range("B2").Select()
        Click("btnselectrange")
        Assert.Equal("$B$2:$C$4", Selected())
    End Sub

    <Fact>
    Public Sub ExtendSelectionReachesTheLastUsedRowOrColumn()
        ' The used range B2:D5 does not start at A1: its last row is 5, though it has 4 rows.
        Dim ws = NewSheet({Nothing}, {Nothing, "a", "b", "c"}, {Nothing, "d"}, {Nothing, "e"}, {Nothing, "f"})
        ' From C3 the last used row is 5, so the selection becomes C3:C5. The last used column is
        ' D, so the second click gives C3:D3.
        ws.Range("C3").Select()
        Click("btnselectlastrow")
        Assert.Equal("$C$3:$C$5", Selected())
        ws.Range("C3").Select()
        Click("btnselectlastcolumn")
        Assert.Equal("$C$3:$D$3", Selected())
    End Sub

    ' ---- Filter and Clear ----

    <Fact>
    Public Sub FilterShowsTheRowsHoldingTheActiveCellsValueAndClearShowsAll()
        ' A1 is empty, so the filter writes a header there for the while and clears it again.
        Dim ws = NewSheet({Nothing, "N"}, {"Oslo", 1}, {"Rome", 2}, {"Oslo", 3}, {"Lima", 4})
        ' The active cell A2 holds "Oslo", so rows 2 and 4 stay shown, row 1 stays shown as the
        ' header, and rows 3 and 5 are hidden.
        ws.Range("A2").Select()
        Click("btnfilter")
        Assert.Equal({False, False, True, False, True}, Enumerable.Range(1, 5).Select(Function(r) CBool(ws.Rows(r).Hidden)))
        Assert.Null(ws.Range("A1").Value)
        Click("btnclear")
        Assert.True(Enumerable.Range(1, 5).All(Function(r) Not CBool(ws.Rows(r).Hidden)))
    End Sub

    <Fact>
    Public Sub FilterKeepsAZeroInA1()
        ' A1 holds 0, not nothing, so the filter must take it as a header that is already there
        ' and leave it as 0.
        Dim ws = NewSheet({0, "N"}, {"Oslo", 1}, {"Rome", 2}, {"Oslo", 3})
        ws.Range("A2").Select()
        Click("btnfilter")
        Assert.Equal({False, False, True, False}, Enumerable.Range(1, 4).Select(Function(r) CBool(ws.Rows(r).Hidden)))
        Assert.Equal("0", CStr(ws.Range("A1").Value))
    End Sub

    ' ---- Delete empty sheets ----

    <Fact>
    Public Sub DeleteSheetsAsksThenDeletesTheEmptyOnes()
        ' The sheets end up in the order ws, empty1, full, full2. Full has a value only in C3, so
        ' a blank check that looked just at A1 would delete it too.
        Dim ws = NewSheet({"kept"})
        Dim wb As Excel.Workbook = ws.Parent
        Dim empty1 As Excel.Worksheet = wb.Worksheets.Add(After:=ws)
        Dim full As Excel.Worksheet = wb.Worksheets.Add(After:=empty1)
        full.Range("C3").Value = 5
        Dim full2 As Excel.Worksheet = wb.Worksheets.Add(After:=full)
        ' Answering No must leave all four sheets; the next click answers Yes and removes empty1
        ' and full2.
        Assert.Equal({"Are you sure you want to delete all blank worksheets?"}, Click("btndeleteblanksheets", DialogResult.No))
        Assert.Equal(4, wb.Worksheets.Count)
        Click("btndeleteblanksheets")
        Assert.Equal({ws.Name, full.Name}, wb.Worksheets.Cast(Of Excel.Worksheet)().Select(Function(s) s.Name))
    End Sub

    ' ---- Reading layout ----

    ''' <summary>The fill shown on a cell, conditional formats included.</summary>
    Private Shared Function Shown(ws As Excel.Worksheet, a As String) As Integer
        ' DisplayFormat reports the colour as drawn, conditional formats included, whereas
        ' Interior alone would miss a highlight made by a conditional format. 16777215 in the
        ' asserts below is white.
        Return CInt(ws.Range(a).DisplayFormat.Interior.Color)
    End Function

    ''' <summary>Runs the body licensed, with the reading-layout colours load_settings reads by default.</summary>
    Private Shared Sub WithReadingLayout(body As Action(Of RibbonToggleButton))
        Dim toggle = DirectCast(Find("btnreadinglayout"), RibbonToggleButton)
        ' The four colour settings are module-level state shared with the add-in. They are saved
        ' here and restored in the Finally, so the defaults set below do not leak into other
        ' tests.
        Dim saved = {cHighlightCrossBackcolor1, txtHighlightCrossBackcolor1, cHighlightCellBackcolor1, txtHighlightCellBackcolor1}
        cHighlightCrossBackcolor1 = 1 : txtHighlightCrossBackcolor1 = "#ffefe6"
        cHighlightCellBackcolor1 = 1 : txtHighlightCellBackcolor1 = "LightSkyBlue"
        mprocedures.reading_layout = True
        Try
            body(toggle)
        Finally
            ' Clearing Checked and the flag even on failure leaves the toggle off for the next
            ' test.
            toggle.Checked = False
            mprocedures.reading_layout = False
            cHighlightCrossBackcolor1 = saved(0) : txtHighlightCrossBackcolor1 = saved(1)
            cHighlightCellBackcolor1 = saved(2) : txtHighlightCellBackcolor1 = saved(3)
        End Try
    End Sub

    <Fact>
    Public Sub ReadingLayoutHighlightsTheSelectionsRowAndColumnFollowsItAndTurnsOff()
        Dim ws = NewSheet({"a", "b", "c"}, {"d", "e", "f"})
        ' ToOle turns a colour into Excel's integer form, so it can be compared with what Shown
        ' returns.
        Dim cross = Drawing.ColorTranslator.ToOle(Drawing.ColorTranslator.FromHtml("#ffefe6"))
        Dim cell = Drawing.ColorTranslator.ToOle(Drawing.Color.LightSkyBlue)
        WithReadingLayout(Sub(toggle)
                              ws.Range("B2").Select()
                              ' Checked is set first so that the Click raised by PerformClick sees
                              ' the state a user's click would leave.
                              toggle.Checked = True
                              toggle.PerformClick()
                              ' B9 is in column B and E2 in row 2, both outside the data, so the
                              ' highlight covers the whole row and column; C3 is off both and
                              ' stays white.
                              Assert.Equal({cell, cross, cross, 16777215}, {Shown(ws, "B2"), Shown(ws, "B9"), Shown(ws, "E2"), Shown(ws, "C3")})
                              ' Moving the selection moves the highlight: C3 takes the cell
                              ' colour, A3 the cross colour, and B2 goes back to white.
                              ws.Range("C3").Select()
                              Assert.Equal({cell, cross, 16777215}, {Shown(ws, "C3"), Shown(ws, "A3"), Shown(ws, "B2")})
                              toggle.Checked = False
                              toggle.PerformClick()
                              Assert.Equal({16777215, 16777215}, {Shown(ws, "C3"), Shown(ws, "A3")})
                          End Sub)
    End Sub

    <Fact>
    Public Sub ClosingTheWorkbookClearsTheReadingLayout()
        Dim ws = NewSheet({"a"})
        WithReadingLayout(Sub(toggle)
                              ws.Range("A1").Select()
                              toggle.Checked = True
                              toggle.PerformClick()
                              Assert.NotEqual(16777215, Shown(ws, "A5"))
                              ' Closing without saving must remove the conditional formats the
                              ' layout added, which the count of 0 checks.
                              ws.Parent.Close(False)
                              Assert.Equal(0, ws.Cells.FormatConditions.Count)
                          End Sub)
    End Sub

    ' ---- Work area ----

    <Fact>
    Public Sub WorkAreaHidesTheBarsAndItsWindowPutsThemBack()
        NewSheet({"a"})
        Dim app = Host.Application
        ' The status bar's state is kept because the work area flips it, whatever it was, while
        ' the formula bar and the sheet tabs are hidden.
        Dim status = app.DisplayStatusBar
        Click("btnworkarea")
        Dim f = frmworkarea.f
        Try
            Assert.NotNull(f)
            Assert.True(f.Visible)
            Assert.Equal({False, Not status, False}, {app.DisplayFormulaBar, app.DisplayStatusBar, app.ActiveWindow.DisplayWorkbookTabs})
        Finally
            ' The null-conditional call keeps a Nothing form from throwing here and hiding the
            ' assertion that failed above.
            f?.btnoriginal.PerformClick()
        End Try
        Assert.Null(frmworkarea.f)
        Assert.Equal({True, True, True}, {app.DisplayFormulaBar, app.DisplayStatusBar, app.ActiveWindow.DisplayWorkbookTabs})
    End Sub

    ' ---- Remove all macros ----

    <Fact>
    Public Sub RemoveAllMacrosEmptiesTheVBProject()
        Dim ws = NewSheet()
        Dim wb As Excel.Workbook = ws.Parent
        Dim vbp = wb.VBProject
        ' A standard module with a sub, a class module and code in ThisWorkbook give the job three
        ' kinds of component to remove or empty.
        vbp.VBComponents.Add(Microsoft.Vbe.Interop.vbext_ComponentType.vbext_ct_StdModule).CodeModule.AddFromString("Sub A()" & vbCrLf & "End Sub")
        vbp.VBComponents.Add(Microsoft.Vbe.Interop.vbext_ComponentType.vbext_ct_ClassModule)
        vbp.VBComponents("ThisWorkbook").CodeModule.AddFromString("Private Sub Workbook_Open()" & vbCrLf & "End Sub")
        Assert.Equal({"Successfully remove all Macros from current workbook."}, Click("btnRemoveallMacro"))
        Dim left = vbp.VBComponents.Cast(Of Microsoft.Vbe.Interop.VBComponent)().ToList()
        ' Document modules cannot be removed, so ThisWorkbook and Sheet1 stay, each emptied to
        ' zero lines.
        Assert.Equal({"ThisWorkbook", "Sheet1"}, left.Select(Function(c) c.Name))
        Assert.All(left, Sub(c) Assert.Equal(0, c.CodeModule.CountOfLines))
    End Sub

    <Fact>
    Public Sub RemoveAllMacrosWithoutTrustedAccessSaysTheProjectIsProtected()
        Dim ws = NewSheet()
        Dim security = "Software\Microsoft\Office\" & Host.Application.Version & "\Excel\Security"
        ' AccessVBOM = 0 for this Excel version turns off programmatic access to the VB project,
        ' which the tool must report rather than fail on.
        Registry.SetValue("HKEY_CURRENT_USER\" & security, "AccessVBOM", 0, RegistryValueKind.DWord)
        Try
            ' The expected text has no space before "workbook", exactly as the tool builds its
            ' message.
            Assert.Equal({"The VB Project in " & ws.Parent.Name & "workbook is either protected or has no components"}, Click("btnRemoveallMacro"))
        Finally
            ' False makes the delete quiet when the key is already gone.
            Registry.CurrentUser.DeleteSubKey(security, False)
        End Try
    End Sub

    ' ---- Batch delete check boxes / option buttons ----

    <Fact>
    Public Sub BatchDeleteRemovesTheCheckBoxesAndOptionButtonsInTheSelection()
        Dim ws = NewSheet()
        ' B2 lies inside the selection A1:C3 and E8 outside it, so only the controls anchored at
        ' B2 may go.
        Dim inside = ws.Range("B2"), outside = ws.Range("E8")
        ws.CheckBoxes.Add(inside.Left, inside.Top, 20, 10)
        Dim keptBox = ws.CheckBoxes.Add(outside.Left, outside.Top, 20, 10)
        ws.OptionButtons.Add(inside.Left, inside.Top, 20, 10)
        Dim keptButton = ws.OptionButtons.Add(outside.Left, outside.Top, 20, 10)
        ws.Range("A1:C3").Select()
        Click("btnDeleteCheckBoxes")
        Assert.Equal({CStr(keptBox.Name)}, Items(ws.CheckBoxes).Select(Function(c) CStr(c.Name)))
        ' Deleting check boxes must leave both option buttons in place.
        Assert.Equal(2, ws.OptionButtons.Count)
        Click("btnDeleteOptionButtons")
        Assert.Equal({CStr(keptButton.Name)}, Items(ws.OptionButtons).Select(Function(c) CStr(c.Name)))
    End Sub

    <Fact>
    Public Sub BatchDeleteOnMoreThan50000CellsSaysSelectLess()
        Dim ws = NewSheet()
        Dim a1 = ws.Range("A1")
        ws.CheckBoxes.Add(a1.Left, a1.Top, 20, 10)
        ' A whole column has far more than 50,000 cells, so the tool refuses and the check box
        ' survives.
        ws.Range("A:A").Select()
        Assert.Equal({"Please select less than 50,000 cells."}, Click("btnDeleteCheckBoxes"))
        Assert.Equal(1, ws.CheckBoxes.Count)
        ' The English button stores the language as a code, which the check reads too.
        DirectCast(Find("btnenglish"), RibbonButton).PerformClick()
        Assert.Equal({"Please select less than 50,000 cells."}, Click("btnDeleteOptionButtons"))
    End Sub

    ' ---- Cell Format presets (Menu4) ----

    <Fact>
    Public Sub CellFormatPresetAppliesItsFieldsToTheSelection()
        Dim ws = NewSheet({"a", "b"}, {"c", "d"})
        Dim ribbon = Globals.Ribbons.Ribbon1
        ' A preset button as UCcellformat adds it: the label is the whole record.
        Dim rc = ribbon.Factory.CreateRibbonButton()
        ' The fields are read by position: fill Yellow gives 65535 and font Red gives 255 in
        ' Excel's colour order, then size 14.5, and Bold, Underline, Strikethrough and Italic from
        ' True, True, False, True, where Underline True shows as 2.
        rc.Label = "Title,Yellow,Arial,Red,14.5,True,True,False,True,All borders,Center"
        rc.Tag = "Title" : rc.Name = "Title"
        ribbon.Menu4.Items.Add(rc)
        ' A button created at run time has no handler until one is added, so this click would
        ' otherwise do nothing.
        AddHandler rc.Click, AddressOf ribbon.RibbonButton_Click
        ' The size is stored with a period, which a comma culture reads the same.
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        ' de-DE uses a comma as its decimal mark, so reading "14.5" with the current culture would
        ' not give 14.5; the assert checks that the size is parsed as stored.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            ws.Range("A1:B2").Select()
            Click("Title")
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
            ribbon.Menu4.Items.Remove(rc)
        End Try
        Dim r = ws.Range("A1:B2")
        Assert.Equal(65535, CInt(r.Interior.Color))
        Assert.Equal({"Arial", "255", "14.5", "True", "2", "False", "True"},
                     {CStr(r.Font.Name), CStr(r.Font.Color), CStr(r.Font.Size), CStr(r.Font.Bold), CStr(r.Font.Underline), CStr(r.Font.Strikethrough), CStr(r.Font.Italic)})
        Assert.Equal(Excel.XlLineStyle.xlContinuous, CType(r.Borders(Excel.XlBordersIndex.xlInsideHorizontal).LineStyle, Excel.XlLineStyle))
        Assert.Equal(Excel.XlHAlign.xlHAlignCenter, CType(r.HorizontalAlignment, Excel.XlHAlign))
        ' C3 is outside the selection and must keep its white fill.
        Assert.Equal(16777215, CInt(ws.Range("C3").Interior.Color))
    End Sub

    <Fact>
    Public Sub RecentFilesOpenedBeforeAreListedAtTheNextLoadAndOpenWhenClicked()
        ' Eight characters of a new GUID make a fresh folder for each run, so files from earlier
        ' runs cannot be listed.
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "dfe_recent_" & Guid.NewGuid().ToString("N").Substring(0, 8))
        IO.Directory.CreateDirectory(dir)
        Dim files = {"first", "second"}.Select(Function(n) IO.Path.Combine(dir, n & ".csv")).ToArray()
        For Each f In files
            IO.File.WriteAllText(f, "x" & vbCrLf)
            ' AddToMru puts each file in Excel's recent list; "second" is opened last, so it
            ' becomes the newest, item1.
            Host.Application.Workbooks.Open(f, AddToMru:=True).Close()
        Next
        ' The next start's ribbon Load reads Excel's list: the newest is item1.
        Dim menu = Globals.Ribbons.Ribbon1.Menu4
        Dim before = menu.Items.Count
        ' Raising Load again plays a fresh start, and the recent-file buttons it adds come after
        ' the items counted before.
        Host.Ribbons.Single().RaiseLoad()
        Dim listed = menu.Items.Skip(before).Cast(Of RibbonButton)().ToList()
        Try
            ' The listed order is not checked, so both sides are sorted: item1 carries the second
            ' file and item2 the first.
            Assert.Equal({"item1=" & files(1), "item2=" & files(0)}, listed.Select(Function(b) b.Tag & "=" & b.Label).OrderBy(Function(s) s))
            listed.Single(Function(b) b.Label = files(0)).PerformClick()
            Assert.Equal(files(0), Host.Application.ActiveWorkbook.FullName)
        Finally
            For Each b In listed
                menu.Items.Remove(b)
            Next
            ' Deleting the recent-files key leaves the test files out of later loads.
            Registry.CurrentUser.DeleteSubKey("Software\Microsoft\Office\" & Host.Application.Version & "\Excel\recent files", False)
        End Try
    End Sub

    ' ---- Sheets names to hyperlinks ----

    <Fact>
    Public Sub SheetsNamesBecomeLinksOnANewFirstSheet()
        Dim ws = NewSheet({"x"})
        ws.Name = "North"
        Dim wb As Excel.Workbook = ws.Parent
        Dim south As Excel.Worksheet = wb.Worksheets.Add(After:=ws)
        south.Name = "South West"
        Click("btnsheetsname")
        ' The list sheet is put in first place, so the total becomes three and sheet 1 holds the
        ' names.
        Dim list As Excel.Worksheet = wb.Worksheets(1)
        Assert.Equal(3, wb.Worksheets.Count)
        Assert.Equal({"North", "South West"}, {CStr(list.Range("A1").Value), CStr(list.Range("A2").Value)})
        ' A sheet name is quoted in each link, so "South West", which has a space, still makes a
        ' working address.
        Assert.Equal({"'North'!A1", "'South West'!A1"}, list.Hyperlinks.Cast(Of Excel.Hyperlink)().Select(Function(h) h.SubAddress))
    End Sub

    ' ---- Favourites ----

    <Fact>
    Public Sub FavouritesRunTheHandlerOfTheirTool()
        Dim ribbon = Globals.Ribbons.Ribbon1
        ' Nothing here means the favourite was absent; RestoreFavourite then deletes it instead of
        ' writing it back.
        Dim before = Registry.GetValue(FAVORITES, "Words", Nothing)
        Registry.SetValue(FAVORITES, "Words", "True")
        Dim added As New List(Of Tuple(Of RibbonMenu, RibbonControl))
        Try
            BuildFavourites(ribbon, added)
            ' Tag is an Object, so the shared Equals compares its value with "Words". One copy is
            ' expected in each favourites menu.
            Dim words = added.Where(Function(a) Equals(a.Item2.Tag, "Words")).Select(Function(a) DirectCast(a.Item2, RibbonButton)).ToList()
            Assert.Equal(2, words.Count)
            Dim ws = NewSheet({"one two three"})
            ws.Range("A1").Select()
            ' Each copy must run the Words tool itself: "one two three" gives 3.
            Assert.Equal({"Words : 3"}, Click(words(0)))
            Assert.Equal({"Words : 3"}, Click(words(1)))
        Finally
            For Each a In added
                a.Item1.Items.Remove(a.Item2)
            Next
            RestoreFavourite("Words", before)
        End Try
    End Sub

    <Fact>
    Public Sub ACellFormatFavouriteWithNoSavedButtonsShowsALabelledSubmenu()
        Const CKA = "Software\Symetra\Dose for Excel\Settings\CKA"
        Dim ribbon = DirectCast(Host.Ribbons.Single(), Ribbon1)
        Dim before = Registry.GetValue(FAVORITES, "Cell Format", Nothing)
        Dim saved As New Dictionary(Of String, Object)
        Using k = Registry.CurrentUser.OpenSubKey(CKA)
            ' All values under the key are read before it is deleted, so the Finally can write
            ' them back by name.
            If k IsNot Nothing Then saved = k.GetValueNames().ToDictionary(Function(n) n, Function(n) k.GetValue(n))
        End Using
        ' With the key gone there are no saved cell-format buttons, which is the case under test.
        Registry.CurrentUser.DeleteSubKeyTree(CKA, False)
        Registry.SetValue(FAVORITES, "Cell Format", "True")
        Dim added As New List(Of Tuple(Of RibbonMenu, RibbonControl))
        Try
            BuildFavourites(ribbon, added)
            ' Each of the two menus must gain one submenu carrying Menu4's label, even though it
            ' has no buttons to list.
            Assert.Equal({ribbon.Menu4.Label, ribbon.Menu4.Label}, added.Select(Function(a) a.Item2).OfType(Of RibbonMenu)().Select(Function(sm) sm.Label))
        Finally
            For Each a In added
                a.Item1.Items.Remove(a.Item2)
            Next
            RestoreFavourite("Cell Format", before)
            For Each kv In saved
                Registry.SetValue("HKEY_CURRENT_USER\" & CKA, kv.Key, kv.Value)
            Next
        End Try
    End Sub

    <Fact>
    Public Sub AfterTheRibbonLoadsEachFavouritesMenuOpensAddFavoritesAndHoldsTheSavedFavourites()
        Dim load = Host.Ribbons.Single()
        Dim ribbon = Globals.Ribbons.Ribbon1
        Dim before = Registry.GetValue(FAVORITES, "Words", Nothing)
        Registry.SetValue(FAVORITES, "Words", "True")
        Try
            ' Load rebuilds both favourites menus from the registry, with the Words favourite
            ' saved just above.
            load.RaiseLoad()
            For Each m In {ribbon.mnuFavorites, ribbon.mnuFavorites1}
                ' Item 0 is the Add Favorites button and item 1 a separator, so the saved
                ' favourites start at index 2.
                Assert.Equal("Add Favorites...", m.Items(0).Label)
                Assert.IsType(Of RibbonSeparator)(m.Items(1))
                Assert.Contains("Words", m.Items.Skip(2).Select(Function(i) CStr(i.Tag)))
                ' The Add button opens frmFavorites, which Cancel closes without storing anything.
                Assert.Equal({"frmFavorites"}, Click(DirectCast(m.Items(0), RibbonButton), DialogResult.Cancel))
            Next
        Finally
            RestoreFavourite("Words", before)
            ' A second Load after the favourite is restored rebuilds the menus without it.
            load.RaiseLoad()
        End Try
    End Sub

    ' ---- Panes ----

    <Fact>
    Public Sub EveryPaneButtonOpensItsPaneOnce()
        ' A selected cell is there so that tools needing a selection can open their panes.
        NewSheet({"a"}).Range("A1").Select()
        Dim panes = Globals.ThisAddIn.CustomTaskPanes
        For Each kv In New Dictionary(Of String, Type) From {
            {"btnBarcode", GetType(UCBarcode)},
            {"btnConvertHyperlinks", GetType(UCconverthyperlinks)},
            {"btnExtractText", GetType(UCextracttext)},
            {"btnfillbeforeafter", GetType(UCinsertbeforeafter)},
            {"btnFillBlankCells", GetType(UCfillblankcells)},
            {"btnInsertCheckBoxes", GetType(UCinsertcheckbox)},
            {"btnInsertOptionButtons", GetType(UCinsertoptionbuttons)},
            {"btnInsertTitleRows", GetType(UCinserttitlerows)},
            {"btnSelectInterval", GetType(UCselectinterval)},
            {"btnSelectSpecificCells", GetType(UCselectspecificcells)},
            {"btnShadeRowColumn", GetType(UCshadeeveryotherrow)},
            {"btnbackup", GetType(UCbackup)},
            {"btncalendarshow", GetType(UCcalendar)},
            {"btncellcolorsadd", GetType(UCcellformat)},
            {"btnchangecase", GetType(UCchangecase)},
            {"btncharsnumbers", GetType(UCchars_numbers)},
            {"btncolorduplicates", GetType(UCduplicatesformat)},
            {"btncolumns", GetType(UCdelete_columns)},
            {"btncommentsassistant", GetType(UCcomments)},
            {"btncountbycolor", GetType(UCcountbycolor)},
            {"btndatacleaning", GetType(UCdatacleaning)},
            {"btndeleteillustrations", GetType(UCdeleteillustrations)},
            {"btndeleterows", GetType(UCdeleterows)},
            {"btnexportsheets", GetType(UCexportsheets)},
            {"btnformulahelper", GetType(UCformulahelper)},
            {"btnfunctions", GetType(UCfunctions)},
            {"btnimportfilesnames", GetType(UCimportfilesnames)},
            {"btninsertempty", GetType(UCinsertempty)},
            {"btnlistscompare", GetType(UClistscompare)},
            {"btnmerge", GetType(UCmerge)},
            {"btnnavigation", GetType(UCnavigation)},
            {"btnrandomgenerator", GetType(UCrandomgenerator)},
            {"btnremovebyposition", GetType(UCremovebyposition)},
            {"btnremovespaces", GetType(UCremovespaces)},
            {"btnreversetextorder", GetType(UCreversetextorder)},
            {"btnrowtocolumn", GetType(UCrowtocol)},
            {"btnsortsheets", GetType(UCsortsheets)},
            {"btnsplit", GetType(UCsplit)},
            {"btnworksheetscompare", GetType(UCsheetscompare)},
            {"btnwriteoutamounts", GetType(UCwrite_out_amounts)}}
            ' A second click replaces the pane of the first.
            For Each p In panes.Where(Function(x) x.Control.GetType() Is kv.Value).ToList()
                ' Panes of this type left by earlier tests are removed first, so the count below
                ' covers only these two clicks.
                panes.Remove(p)
            Next
            Click(kv.Key)
            ' The second click must replace the pane of the first, so exactly one pane of this
            ' type is left, and it is visible.
            Click(kv.Key)
            Dim opened = panes.Where(Function(p) p.Control.GetType() Is kv.Value).ToList()
            Assert.True(opened.Count = 1, kv.Key & " left " & opened.Count & " panes")
            Assert.True(opened(0).Visible, kv.Key)
            ' Removing the pane keeps it from counting toward the next button's check.
            panes.Remove(opened(0))
        Next
    End Sub

    ' ---- Languages ----

    <Fact>
    Public Sub ALanguageButtonSwitchesTheLanguageMarksItselfAndRebuildsTheFavorites()
        Dim french = DirectCast(Find("btnfrench"), RibbonButton)
        Try
            ' The French button must set the language code, mark its own label with "✔ " and
            ' rebuild the favourites menus in French.
            french.PerformClick()
            Assert.Equal("fr", LocalizationService.Instance.CurrentLanguage)
            Assert.StartsWith("✔ ", french.Label)
            Assert.Equal("Ajouter des favoris...", Globals.Ribbons.Ribbon1.mnuFavorites.Items(0).Label)
        Finally
            ' Switching back to English in the Finally keeps French labels out of later tests,
            ' even when an assert fails.
            DirectCast(Find("btnenglish"), RibbonButton).PerformClick()
        End Try
        Assert.False(french.Label.StartsWith("✔ "))
    End Sub

    <Fact>
    Public Sub FrenchLabelsTheRibbonInFrenchAndEnglishBringsTheDesignersLabelsBack()
        Dim tabs = Host.Ribbons(0).Tabs
        ' The labels are read anew at each call, so the same lambda checks the state before and
        ' after the switch.
        Dim labels = Function() {tabs.First(Function(t) t.Name = "Tab1").Label,
                                 tabs.First(Function(t) t.Name = "TDH").Groups.First(Function(g) g.Name = "Group4").Label,
                                 Find("btnworkarea").Label}
        Try
            DirectCast(Find("btnfrench"), RibbonButton).PerformClick()
            Assert.Equal({"Accueil", "Affichage", "Zone de travail"}, labels())
        Finally
            DirectCast(Find("btnenglish"), RibbonButton).PerformClick()
        End Try
        ' English must bring back the labels set in the designer, not leave the French ones in
        ' place.
        Assert.Equal({"TabHome", "View", "Work Area"}, labels())
    End Sub

End Class
