' The start's window: the add-in's ribbon tabs, the active sheet as a grid whose selection is
' Application.Selection (shown as Excel shows it: displayed colours, sizes, hidden rows and columns,
' pictures and form controls at their cells), the sheet tabs, and the task panes the add-in makes visible.
Imports Microsoft.Office.Tools
Imports Microsoft.Office.Tools.Ribbon
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>
''' Mirrors the loaded add-in in a WinForms window. BuildRibbon makes one control for each ribbon
''' group and button once, and records each pair in bound. SyncAll then copies the ribbon state,
''' task panes, sheet tabs and grid from the add-in and workbook; it runs on a timer and after each
''' ribbon click. While a sync runs, the syncing flag stops it from re-entering and stops grid
''' selection events from writing back to the workbook.
''' </summary>
Public Class MainWindow
    Inherits Form

    Private ReadOnly host As AddInHost
    Private ReadOnly ribbonTabs As New TabControl With {.Dock = DockStyle.Top, .Height = 150}
    Private ReadOnly grid As New DataGridView With {.Dock = DockStyle.Fill, .VirtualMode = True, .AllowUserToAddRows = False}
    Private ReadOnly sheetTabs As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 30}
    Private ReadOnly paneArea As New Panel With {.Dock = DockStyle.Right, .AutoSize = True}
    Private ReadOnly leftPaneArea As New Panel With {.Dock = DockStyle.Left, .AutoSize = True}
    Private ReadOnly bound As New Dictionary(Of Control, RibbonControl)
    ''' <summary>
    ''' The window reads the ribbon and the workbook on this half-second tick and after its own
    ''' clicks, so a change the add-in makes elsewhere can show up to 500 ms late, unlike Excel.
    ''' </summary>
    Private ReadOnly ticker As New Timer With {.Interval = 500}
    Private syncing As Boolean

    Public Sub New(ByVal host As AddInHost)
        Me.host = host
        Text = "Excel (stand-in) - Dose for Excel"
        Bounds = Screen.PrimaryScreen.WorkingArea
        Controls.Add(grid)
        Controls.Add(paneArea)
        Controls.Add(leftPaneArea)
        Controls.Add(sheetTabs)
        Controls.Add(ribbonTabs)
        BuildRibbon()
        AddHandler grid.CellValueNeeded, AddressOf Grid_CellValueNeeded
        AddHandler grid.CellValuePushed, AddressOf Grid_CellValuePushed
        AddHandler grid.SelectionChanged, AddressOf Grid_SelectionChanged
        AddHandler grid.CellFormatting, AddressOf Grid_CellFormatting
        AddHandler grid.Paint, AddressOf Grid_Paint
        AddHandler ticker.Tick, Sub() SyncAll()
        ticker.Start()
        SyncAll()
    End Sub

    ' ---- Ribbon -------------------------------------------------------------------------------

    Private Sub BuildRibbon()
        For Each r In host.Ribbons
            For Each rtab In r.Tabs
                ' A built-in Office tab shows only the add-in's groups and none of Excel's own
                ' controls; its title is the Office id without "Tab", so "TabHome" gives "Home".
                Dim title = If(rtab.ControlId.ControlIdType = RibbonControlIdType.Office, rtab.ControlId.OfficeId.Replace("Tab", ""), rtab.Label)
                Dim page As New TabPage(title)
                Dim strip As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .WrapContents = False, .AutoScroll = True}
                page.Controls.Add(strip)
                For Each grp In rtab.Groups
                    Dim box As New GroupBox
                    bound(box) = grp
                    For Each item In grp.Items
                        Dim c = MakeControl(item)
                        If c IsNot Nothing Then box.Controls.Add(c)
                    Next
                    LayOut(box)
                    strip.Controls.Add(box)
                Next
                ribbonTabs.TabPages.Add(page)
            Next
        Next
    End Sub

    Private Shared Function Caption(ByVal item As RibbonControl) As String
        Return item.Label & If(TypeOf item Is RibbonMenu, " ▾", "")
    End Function

    ''' <summary>Three controls a column, as on Office's ribbon; laid out again when a label changes (a language).</summary>
    Private Sub LayOut(ByVal box As GroupBox)
        box.Text = bound(box).Label
        Dim x = 6, y = 18, colWidth = 0
        For Each c As Control In box.Controls
            c.Text = Caption(bound(c))
            If y > 18 + 2 * 28 Then
                x += colWidth + 4 : y = 18 : colWidth = 0
            End If
            c.Location = New Point(x, y)
            colWidth = Math.Max(colWidth, c.PreferredSize.Width)
            y += 28
        Next
        box.Size = New Size(Math.Max(x + colWidth + 8, TextRenderer.MeasureText(box.Text, box.Font).Width + 16), 18 + 3 * 28 + 4)
    End Sub

    Private Function MakeControl(ByVal item As RibbonControl) As Control
        Dim c As Control
        If TypeOf item Is RibbonToggleButton Then
            Dim t = DirectCast(item, RibbonToggleButton)
            Dim cb As New CheckBox With {.Appearance = Appearance.Button, .AutoSize = True}
            AddHandler cb.Click, Sub()
                                     t.Checked = cb.Checked
                                     RunClick(t)
                                 End Sub
            c = cb
        ElseIf TypeOf item Is RibbonButton Then
            Dim b As New Button With {.AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink, .FlatStyle = FlatStyle.Flat}
            AddHandler b.Click, Sub() RunClick(DirectCast(item, RibbonButton))
            c = b
        ElseIf TypeOf item Is RibbonMenu Then
            Dim m = DirectCast(item, RibbonMenu)
            Dim b As New Button With {.AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink, .FlatStyle = FlatStyle.Flat}
            AddHandler b.Click, Sub()
                                    Dim menu As New ContextMenuStrip
                                    FillMenu(menu.Items, m)
                                    menu.Show(b, New Point(0, b.Height))
                                End Sub
            c = b
        Else
            Return Nothing
        End If
        bound(c) = item
        Return c
    End Function

    ''' <summary>Menus are read when they open, so the add-in's dynamic items show as they are now.</summary>
    Private Sub FillMenu(ByVal target As ToolStripItemCollection, ByVal menu As RibbonMenu)
        For Each item In menu.Items
            If Not item.Visible Then Continue For
            If TypeOf item Is RibbonSeparator Then
                target.Add(New ToolStripSeparator)
            ElseIf TypeOf item Is RibbonMenu Then
                Dim sub1 As New ToolStripMenuItem(item.Label) With {.Enabled = item.Enabled}
                FillMenu(sub1.DropDownItems, DirectCast(item, RibbonMenu))
                target.Add(sub1)
            ElseIf TypeOf item Is RibbonButton Then
                Dim b = DirectCast(item, RibbonButton)
                Dim mi As New ToolStripMenuItem(b.Label) With {.Enabled = b.Enabled}
                If TypeOf b Is RibbonToggleButton Then mi.Checked = DirectCast(b, RibbonToggleButton).Checked
                AddHandler mi.Click, Sub()
                                         If TypeOf b Is RibbonToggleButton Then DirectCast(b, RibbonToggleButton).Checked = Not mi.Checked
                                         RunClick(b)
                                     End Sub
                target.Add(mi)
            End If
        Next
    End Sub

    Private Sub RunClick(ByVal b As RibbonButton)
        ' Like Office, an exception that leaves a ribbon callback is not shown; it is logged here.
        Try
            b.PerformClick()
        Catch ex As Exception
            Console.Error.WriteLine(ex.ToString())
        End Try
        SyncAll()
    End Sub

    ' ---- Keeping the window in step with the workbook and the ribbon ---------------------------

    Private Sub SyncAll()
        If syncing Then Return
        syncing = True
        Try
            Dim relabelled As New HashSet(Of GroupBox)
            For Each kv In bound
                kv.Key.Visible = kv.Value.Visible
                kv.Key.Enabled = kv.Value.Enabled
                If kv.Key.Text <> Caption(kv.Value) Then relabelled.Add(If(TryCast(kv.Key, GroupBox), DirectCast(kv.Key.Parent, GroupBox)))
                If TypeOf kv.Key Is CheckBox Then DirectCast(kv.Key, CheckBox).Checked = DirectCast(kv.Value, RibbonToggleButton).Checked
            Next
            For Each box In relabelled
                LayOut(box)
            Next
            SyncPanes()
            SyncSheetTabs()
            SyncGrid()
        Finally
            syncing = False
        End Try
    End Sub

    Private Sub SyncPanes()
        Dim panes = host.TaskPanes
        If panes Is Nothing Then Return
        For Each p As CustomTaskPane In panes
            ' Only left docking is honoured: a pane docked top, bottom or floating goes to the
            ' right-hand area, unlike Excel.
            Dim area = If(p.DockPosition = Microsoft.Office.Core.MsoCTPDockPosition.msoCTPDockPositionLeft, leftPaneArea, paneArea)
            If p.Visible AndAlso p.Control.Parent IsNot area Then
                p.Control.Dock = DockStyle.Left
                area.Controls.Add(p.Control)
            ElseIf Not p.Visible AndAlso p.Control.Parent IsNot Nothing Then
                p.Control.Parent.Controls.Remove(p.Control)
            End If
        Next
    End Sub

    Private Sub SyncSheetTabs()
        Dim wb = host.Application.ActiveWorkbook
        If wb Is Nothing Then Return
        Dim names As New List(Of String)
        ' Only worksheets get tabs, hidden ones included, whereas Excel also shows chart sheets
        ' and gives hidden sheets no tab.
        For i = 1 To wb.Worksheets.Count
            names.Add(wb.Worksheets(i).Name)
        Next
        Dim active As String = host.Application.ActiveSheet.Name
        Dim shown = sheetTabs.Controls.Cast(Of Control)().Where(Function(c) c.Tag Is Nothing).Select(Function(c) c.Text).ToList()
        If shown.SequenceEqual(names) Then
            For Each c As Control In sheetTabs.Controls
                c.Font = New Font(c.Font, If(c.Text = active, FontStyle.Bold, FontStyle.Regular))
            Next
            Return
        End If
        sheetTabs.Controls.Clear()
        For Each n In names
            Dim name = n
            ' A tab as in Excel: a click activates the sheet, a double-click renames it.
            Dim tab As New Label With {.Text = name, .AutoSize = True, .BorderStyle = BorderStyle.FixedSingle, .Padding = New Padding(6, 4, 6, 4)}
            If name = active Then tab.Font = New Font(tab.Font, FontStyle.Bold)
            AddHandler tab.Click, Sub()
                                      host.Application.ActiveWorkbook.Worksheets(name).Activate()
                                      SyncAll()
                                  End Sub
            AddHandler tab.DoubleClick, Sub()
                                            Dim newName = Interaction.InputBox("Sheet name:", "Rename Sheet", name)
                                            If newName <> "" Then host.Application.ActiveWorkbook.Worksheets(name).Name = newName
                                            SyncAll()
                                        End Sub
            sheetTabs.Controls.Add(tab)
        Next
        ' Excel's new-sheet button: a new sheet after the active one.
        Dim plus As New Button With {.Text = "+", .Tag = "new", .AutoSize = True, .FlatStyle = FlatStyle.Flat}
        AddHandler plus.Click, Sub()
                                   host.Application.ActiveWorkbook.Worksheets.Add(After:=Sheet)
                                   SyncAll()
                               End Sub
        sheetTabs.Controls.Add(plus)
    End Sub

    ' ---- The sheet grid --------------------------------------------------------------------------

    Private ReadOnly Property Sheet As Excel.Worksheet
        Get
            Return CType(host.Application.ActiveSheet, Excel.Worksheet)
        End Get
    End Property

    Private Sub SyncGrid()
        Dim ws = Sheet
        If ws Is Nothing Then Return
        Dim used = ws.UsedRange
        ' The grid covers at least 100 rows and 26 columns, or the used range plus 20 rows and 5
        ' columns, not the whole sheet: a used range of A1:C200 gives 221 rows and 26 columns.
        Dim rows = Math.Max(100, used.Row + used.Rows.Count + 20)
        Dim cols = Math.Max(26, used.Column + used.Columns.Count + 5)
        If grid.ColumnCount <> cols Then
            grid.ColumnCount = cols
            For c = 1 To cols
                grid.Columns(c - 1).HeaderText = ColumnName(c)
                grid.Columns(c - 1).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End If
        If grid.RowCount <> rows Then
            grid.RowCount = rows
            For r = 0 To rows - 1
                grid.Rows(r).HeaderCell.Value = (r + 1).ToString()
            Next
        End If
        ' Columns and rows take the sheet's sizes (a point is 4/3 pixel); hidden ones are hidden.
        For Each column As DataGridViewColumn In grid.Columns
            Dim w = Px(CType(ws.Columns(column.Index + 1), Excel.Range).Width)
            If column.Visible <> (w > 0) Then column.Visible = w > 0
            If w > 0 AndAlso column.Width <> w Then column.Width = w
        Next
        For Each row As DataGridViewRow In grid.Rows
            Dim h = Px(CType(ws.Rows(row.Index + 1), Excel.Range).RowHeight)
            If row.Visible <> (h > 0) Then row.Visible = h > 0
            If h > 0 AndAlso row.Height <> h Then row.Height = h
        Next
        ShowSelection()
        grid.Invalidate()
    End Sub

    Private Shared Function Px(ByVal points As Object) As Integer
        Return CInt(CDbl(points) * 4 / 3)
    End Function

    ''' <summary>When the add-in selects cells, the grid shows that selection.</summary>
    Private Sub ShowSelection()
        Dim sel = TryCast(host.Application.Selection, Excel.Range)
        If sel Is Nothing Then Return
        Dim wanted As New HashSet(Of Point)
        For Each area As Excel.Range In sel.Areas
            Dim r1 = area.Row, c1 = area.Column
            ' Selected cells outside the grid are left out, unlike Excel.
            Dim r2 = Math.Min(r1 + area.Rows.Count - 1, grid.RowCount), c2 = Math.Min(c1 + area.Columns.Count - 1, grid.ColumnCount)
            For r = r1 To r2
                For c = c1 To c2
                    wanted.Add(New Point(c - 1, r - 1))
                Next
            Next
        Next
        Dim have = grid.SelectedCells.Cast(Of DataGridViewCell)().Select(Function(x) New Point(x.ColumnIndex, x.RowIndex)).ToList()
        If have.Count = wanted.Count AndAlso have.All(Function(p) wanted.Contains(p)) Then Return
        grid.ClearSelection()
        For Each p In wanted
            grid(p.X, p.Y).Selected = True
        Next
    End Sub

    Private Sub Grid_CellValueNeeded(ByVal sender As Object, ByVal e As DataGridViewCellValueEventArgs)
        e.Value = Sheet.Cells(e.RowIndex + 1, e.ColumnIndex + 1).Text
    End Sub

    Private Sub Grid_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs)
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
        Dim cell = Sheet.Cells(e.RowIndex + 1, e.ColumnIndex + 1)
        ' The colours shown, as Excel shows them: conditional formats over the cell's own.
        Dim shown = cell.DisplayFormat
        Dim fill = shown.Interior.Color
        If IsNumeric(fill) AndAlso CInt(fill) <> &HFFFFFF Then e.CellStyle.BackColor = ColorTranslator.FromOle(CInt(fill))
        Dim fore = shown.Font.Color
        If IsNumeric(fore) AndAlso CInt(fore) <> 0 Then e.CellStyle.ForeColor = ColorTranslator.FromOle(CInt(fore))
        ' Only fill colour, font colour and bold are shown; italics, font name and size, borders
        ' and alignment are not.
        If cell.Font.Bold = True Then e.CellStyle.Font = New Font(grid.Font, FontStyle.Bold)
    End Sub

    ''' <summary>The active sheet's pictures, check boxes and option buttons, drawn at their cells.</summary>
    Private Sub Grid_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        Dim ws = Sheet
        If ws Is Nothing Then Return
        For Each p In ws.Pictures()
            Dim box = Place(p)
            If box.HasValue Then
                Using m As New IO.MemoryStream(ws.PictureOf(p)), img = Image.FromStream(m)
                    e.Graphics.DrawImage(img, box.Value)
                End Using
            End If
        Next
        For Each kind In {ws.CheckBoxes(), ws.OptionButtons()}
            For Each c In kind
                Dim box = Place(c)
                If Not box.HasValue Then Continue For
                Dim b = box.Value, y = b.Y + (b.Height - 13) \ 2
                Dim state = If(CInt(c.Value) = 1, ButtonState.Checked, ButtonState.Normal)
                If TypeOf c Is Excel.CheckBox Then ControlPaint.DrawCheckBox(e.Graphics, b.X + 2, y, 13, 13, state) Else ControlPaint.DrawRadioButton(e.Graphics, b.X + 2, y, 13, 13, state)
                TextRenderer.DrawText(e.Graphics, CStr(c.Caption), grid.Font, New Rectangle(b.X + 18, b.Y, b.Width - 18, b.Height), Color.Black, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
            Next
        Next
    End Sub

    ''' <summary>Where a shape shows in the grid: at its top-left cell, if that cell is in view.</summary>
    Private Function Place(ByVal s As Object) As Rectangle?
        Dim cell As Excel.Range = s.TopLeftCell
        ' A shape whose top-left cell is scrolled out of view is not drawn at all, even where
        ' Excel would show part of it.
        If s.Visible = 0 OrElse cell.Row > grid.RowCount OrElse cell.Column > grid.ColumnCount Then Return Nothing
        Dim at = grid.GetCellDisplayRectangle(cell.Column - 1, cell.Row - 1, False)
        If at.IsEmpty Then Return Nothing
        Return New Rectangle(at.X + Px(s.Left - cell.Left), at.Y + Px(s.Top - cell.Top), Px(s.Width), Px(s.Height))
    End Function

    ''' <summary>An edit is a typed cell value, as in Excel ("=..." is a formula).</summary>
    Private Sub Grid_CellValuePushed(ByVal sender As Object, ByVal e As DataGridViewCellValueEventArgs)
        Dim text = CStr(If(e.Value, ""))
        Dim cell = Sheet.Cells(e.RowIndex + 1, e.ColumnIndex + 1)
        If text.StartsWith("=") Then
            cell.Formula = text
        ElseIf IsNumeric(text) Then
            cell.Value = CDbl(text)
        Else
            cell.Value = text
        End If
    End Sub

    ''' <summary>The grid's selection is Application.Selection: one area per selected block.</summary>
    Private Sub Grid_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs)
        If syncing OrElse grid.SelectedCells.Count = 0 Then Return
        Dim cells = grid.SelectedCells.Cast(Of DataGridViewCell)().ToList()
        Dim r1 = cells.Min(Function(x) x.RowIndex) + 1, r2 = cells.Max(Function(x) x.RowIndex) + 1
        Dim c1 = cells.Min(Function(x) x.ColumnIndex) + 1, c2 = cells.Max(Function(x) x.ColumnIndex) + 1
        Dim address As String
        ' A full rectangle becomes one area such as "A1:C3"; any other selection is sent as one
        ' area per cell, such as "A1,A2,C3", where Excel keeps each block as one area.
        If cells.Count = (r2 - r1 + 1) * (c2 - c1 + 1) Then
            address = ColumnName(c1) & r1 & ":" & ColumnName(c2) & r2
        Else
            address = String.Join(",", cells.Select(Function(x) ColumnName(x.ColumnIndex + 1) & (x.RowIndex + 1)))
        End If
        syncing = True
        Try
            Sheet.Range(address).Select()
        Finally
            syncing = False
        End Try
    End Sub

    Private Shared Function ColumnName(ByVal col As Integer) As String
        Dim s = ""
        While col > 0
            s = Chr(65 + (col - 1) Mod 26) & s
            col = (col - 1) \ 26
        End While
        Return s
    End Function

    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        ticker.Stop()
        host.Close()
        MyBase.OnFormClosed(e)
    End Sub
End Class
