''' <summary>
''' Counts the cells of the active worksheet's selection by background or font colour, totals their
''' numeric values per colour, and shows one list row per colour. A click on btngenerate passes the
''' two combo-box choices to CountByColor. CountByColor narrows the selection through ResolveInput,
''' PlainWork, CFCells, ContentBox and VisibleOf. It then walks each cell while HardenExcel has
''' events, calculation, screen updating and alerts switched off, and hands each counted colour to
''' Accumulate. Accumulate fills statsMap and statsOrder, which listview_fill draws in the order
''' colours were first met, and btnreport_Click copies the drawn rows onto a new first worksheet.
''' Control values are saved to, restored from and deleted from one registry key, each named by the
''' pane name plus the control name.
''' </summary>
Public Class UCcountbycolor
   ''' <summary>
   ''' Load sets this to the instance being loaded, so it points at the most recently loaded pane.
   ''' </summary>
   Public Shared f As UCcountbycolor

    ' ========= Engine state =========
    Private statsMap As New Dictionary(Of Integer, ColorStat)
    ''' <summary>
    ''' Holds the same ColorStat objects as statsMap, in the order their colours were first met, so
    ''' listview_fill shows colours in scan order while statsMap gives lookup by colour.
    ''' CountByColor clears both together before every run.
    ''' </summary>
    Private statsOrder As New List(Of ColorStat)
    ''' <summary>
    ''' Totals for one colour. Count counts every accepted cell, while NumCount counts only cells
    ''' with a numeric value, so the average is Sum divided by NumCount. MaxV and MinV mean
    ''' something only once HasNum is True.
    ''' </summary>
    Private Class ColorStat
        Public Colour As Integer
        Public Count As Long
        Public Sum As Double
        Public NumCount As Long
        Public MaxV As Double
        Public MinV As Double
        ''' <summary>
        ''' The first numeric value seeds both MaxV and MinV instead of comparing against the
        ''' default 0, so a colour whose values are all negative still gets the right maximum.
        ''' </summary>
        Public HasNum As Boolean
    End Class

    ''' <summary>
    ''' btngenerate_Click casts ccolormethod.SelectedIndex straight to this enum, so the combo items
    ''' must stay in this order.
    ''' </summary>
    Private Enum ColorMode
        StandardOnly = 0
        ConditionalOnly = 1
        Both = 2
    End Enum

    ''' <summary>
    ''' ccounttype.SelectedIndex is cast straight to this enum, so item 0 must mean background and
    ''' item 1 must mean font colour.
    ''' </summary>
    Private Enum ColorSource
        Background = 0
        FontColour = 1
    End Enum

    ''' <summary>
    ''' Snapshot of the application settings that HardenExcel changes and SoftenExcel puts back.
    ''' </summary>
    Private Structure ExcelState
        Public EnableEvents As Boolean
        Public Calculation As Microsoft.Office.Interop.Excel.XlCalculation
        Public ScreenUpdating As Boolean
        Public DisplayAlerts As Boolean
        Public Cursor As Microsoft.Office.Interop.Excel.XlMousePointer
    End Structure

    ''' <summary>
    ''' All five settings are read before any is changed, so the snapshot holds the user's values.
    ''' If any step throws, the rest of the Try is skipped silently, and fields not yet read keep
    ''' their default values in the returned structure.
    ''' </summary>
    Private Function HardenExcel(ByVal xl As Object) As ExcelState
        Dim r As New ExcelState()
        Try
            r.EnableEvents = xl.EnableEvents
            r.Calculation = xl.Calculation
            r.ScreenUpdating = xl.ScreenUpdating
            r.DisplayAlerts = xl.DisplayAlerts
            r.Cursor = xl.Cursor
            xl.EnableEvents = False
            xl.Calculation = Microsoft.Office.Interop.Excel.XlCalculation.xlCalculationManual
            xl.ScreenUpdating = False
            xl.DisplayAlerts = False
            xl.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlWait
        Catch
        End Try
        Return r
    End Function

    ''' <summary>
    ''' Writes the snapshot back. CountByColor and btnreport_Click call it from their Finally
    ''' blocks, so it also runs after an error or an Exit Sub inside the Try.
    ''' </summary>
    Private Sub SoftenExcel(ByVal xl As Object, ByVal prev As ExcelState)
        Try
            xl.Cursor = prev.Cursor
            xl.Calculation = prev.Calculation
            xl.EnableEvents = prev.EnableEvents
            xl.ScreenUpdating = prev.ScreenUpdating
            xl.DisplayAlerts = prev.DisplayAlerts
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Refresh repaints the label at once, so the text appears while the long cell loop keeps the
    ''' UI thread busy.
    ''' </summary>
    Private Sub UpdateLabel(ByVal text As String)
        Try
            Label5.Visible = True
            Label5.Text = text
            Label5.Refresh()
        Catch
        End Try
    End Sub

    Private Sub HideLabel()
        Try
            Label5.Visible = False
            Label5.Text = ""
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' lastPct is ByRef so the caller keeps it between calls, and the label changes only after a
    ''' rise of at least 5 points, or at 100. For example, with total 1000 and lastPct 10, current
    ''' 130 gives 13 and no update, while current 150 gives 15, updates the label and stores 15.
    ''' </summary>
    Private Sub ShowProgress(ByVal current As Long, ByVal total As Long, ByRef lastPct As Integer)
        If total <= 0 Then Return
        ' current * 100 is computed in Long before the integer division, so large cell counts do
        ' not overflow before being scaled down to 0..100.
        Dim pct As Integer = CInt(current * 100 \ total)
        If pct - lastPct >= 5 OrElse pct = 100 Then
            UpdateLabel(pct.ToString & LocalizationService.T(" % (Press 'ESC' to cancel)"))
            lastPct = pct
        End If
    End Sub

    ''' <summary>
    ''' Excel colour integers keep red in the low byte, green in the next byte and blue in the
    ''' third. 255 therefore becomes (255, 0, 0), and 65280 becomes (0, 255, 0).
    ''' ColorTranslator.ToOle in btnreport_Click converts back the other way.
    ''' </summary>
    Private Function OleToColor(ByVal c As Integer) As System.Drawing.Color
        Dim v As Integer = c And &HFFFFFF
        Return System.Drawing.Color.FromArgb(v Mod 256, (v \ 256) Mod 256, (v \ 65536) Mod 256)
    End Function

    ''' <summary>
    ''' If reading Count fails, c stays 0 and the range is treated as having more than one cell.
    ''' </summary>
    Private Function IsSingleCell(ByVal r As Microsoft.Office.Interop.Excel.Range) As Boolean
        Dim c As Long = 0
        Try
            c = r.Cells.Count
        Catch
        End Try
        Return (c = 1)
    End Function

    ''' <summary>
    ''' When the selection equals the whole sheet, the sheet's UsedRange is used instead, so
    ''' selecting all cells does not walk every row and column. Any failure returns Nothing, and
    ''' CountByColor then stops.
    ''' </summary>
    Private Function ResolveInput(ByVal xl As Object, ByVal ws As Microsoft.Office.Interop.Excel.Worksheet) As Microsoft.Office.Interop.Excel.Range
        Dim output As Microsoft.Office.Interop.Excel.Range = Nothing
        Try
            If ws.Range(ws.Cells(1), ws.Cells(ws.Rows.Count, ws.Columns.Count)).Address = xl.ActiveWindow.Selection.address Then
                output = ws.Range(xl.ActiveSheet.UsedRange.address)
            Else
                output = ws.Range(xl.ActiveWindow.Selection.address)
            End If
        Catch : End Try
        Return output
    End Function

    ''' <summary>
    ''' Clips the selection to the used range so that trailing empty rows and columns are not
    ''' walked. When the two do not overlap, Intersect gives Nothing and the selection is returned
    ''' unchanged.
    ''' </summary>
    Private Function PlainWork(ByVal xl As Object, ByVal z As Microsoft.Office.Interop.Excel.Range) As Microsoft.Office.Interop.Excel.Range
        Dim result As Microsoft.Office.Interop.Excel.Range = Nothing
        Try
            result = xl.Intersect(z, xl.ActiveSheet.UsedRange)
        Catch : End Try
        If result Is Nothing Then result = z
        Return result
    End Function

    ''' <summary>
    ''' Drops hidden rows and columns. A single cell is returned as it is because SpecialCells
    ''' called on one cell works over the sheet's used range instead. When no visible cells exist,
    ''' SpecialCells raises an error, and the full range is returned.
    ''' </summary>
    Private Function VisibleOf(ByVal plain As Microsoft.Office.Interop.Excel.Range) As Microsoft.Office.Interop.Excel.Range
        If plain Is Nothing Then Return Nothing
        If IsSingleCell(plain) Then Return plain
        Dim v As Microsoft.Office.Interop.Excel.Range = Nothing
        Try
            v = plain.SpecialCells(Microsoft.Office.Interop.Excel.XlCellType.xlCellTypeVisible)
        Catch : End Try
        If v Is Nothing Then Return plain
        Return v
    End Function

    ''' <summary>
    ''' Returns the cells that carry conditional-format rules, or Nothing. A single cell is tested
    ''' through its FormatConditions count, again because SpecialCells on one cell would search the
    ''' whole used range. When no cell has a rule, SpecialCells throws and the result stays Nothing.
    ''' </summary>
    Private Function CFCells(ByVal plain As Microsoft.Office.Interop.Excel.Range) As Microsoft.Office.Interop.Excel.Range
        If plain Is Nothing Then Return Nothing
        If IsSingleCell(plain) Then
            Dim t As Integer = 0
            Try
                t = plain.FormatConditions.Count
            Catch : End Try
            If t > 0 Then Return plain
            Return Nothing
        End If
        Dim cells As Microsoft.Office.Interop.Excel.Range = Nothing
        Try
            cells = plain.SpecialCells(Microsoft.Office.Interop.Excel.XlCellType.xlCellTypeAllFormatConditions)
        Catch : End Try
        Return cells
    End Function


    ''' <summary>
    ''' Both combo boxes are set to their first item before saved settings are restored, so those
    ''' values stand when nothing is stored. On Error Resume Next lets a failing step be skipped
    ''' without stopping the load.
    ''' </summary>
    Private Sub UCcountbycolor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        f = Me
        LocalizationService.Instance.ApplyTo(Me)
        ccolormethod.SelectedIndex = 0
        ccounttype.SelectedIndex = 0
        ' The list view built here is the one that listview_fill fills and btnreport_Click reads.
        ' ListView1 only lends its position and size and is then hidden.
        myListView = New ListView()
        With myListView
            .Location = New System.Drawing.Point(ListView1.Location.X, ListView1.Location.Y)
            .View = View.Details
            .Width = ListView1.Width
            .Height = ListView1.Height
            .GridLines = True
        End With
        With myListView
            ' Column order must match listview_fill, where the item text is the colour swatch and
            ' sub items 1 to 5 are Count, Sum, Average, Max and Min, and btnreport_Click reads sub
            ' items 1 to 5 in that order.
            .Columns.Add(LocalizationService.T("Color"), 90, HorizontalAlignment.Left)
            .Columns.Add(LocalizationService.T("Count"), 50, HorizontalAlignment.Center)
            .Columns.Add(LocalizationService.T("Sum"), 70, HorizontalAlignment.Center)
            .Columns.Add(LocalizationService.T("Average"), 90, HorizontalAlignment.Center)
            .Columns.Add(LocalizationService.T("Max"), 50, HorizontalAlignment.Center)
            .Columns.Add(LocalizationService.T("Min"), 50, HorizontalAlignment.Center)
        End With
        Me.Controls.Add(myListView)
        ListView1.Visible = False
        LoadRememberedSettings()
    End Sub
    ''' <summary>
    ''' Restores control values only when the settings key exists. The ccolormethod value is tested
    ''' first, and an empty stored string resets both combo boxes to their first item.
    ''' </summary>
    Private Sub LoadRememberedSettings()
        On Error Resume Next
        Dim regKey As Microsoft.Win32.RegistryKey
        ' The key is opened only to test that it exists and is closed at once. Values are read by
        ' full path through My.Computer.Registry.GetValue.
        regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)

        If Not regKey Is Nothing Then
            regKey.Close()
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "ccolormethod", True) = "" Then
                ccolormethod.SelectedIndex = 0
                ccounttype.SelectedIndex = 0
            Else
                ' For a group box, each of its child controls is restored. For a top-level control
                ' of a listed type, every top-level control of that type is restored, so those
                ' assignments repeat once per matching control with the same values.
                For Each ctl As Control In Controls
                    ' Process GroupBoxes.
                    If TypeOf ctl Is GroupBox Then
                        For Each o As ComboBox In ctl.Controls.OfType(Of ComboBox)()
                            ' RememberMySettings stores the index as a string. A missing value
                            ' defaults to 0, the first item.
                            o.SelectedIndex = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & o.Name, 0)
                        Next
                        For Each o As CheckBox In ctl.Controls.OfType(Of CheckBox)()
                            ' A missing value for a check box defaults to checked.
                            o.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & o.Name, True)
                        Next
                        For Each o As RadioButton In ctl.Controls.OfType(Of RadioButton)()
                            o.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & o.Name, True)
                        Next
                        For Each o As TextBox In ctl.Controls.OfType(Of TextBox)()
                            o.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & o.Name, "")
                        Next
                        For Each o As NumericUpDown In ctl.Controls.OfType(Of NumericUpDown)
                            ' The current value is used as the default, so a missing value leaves
                            ' the control unchanged.
                            o.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & o.Name, o.Value)
                        Next
                    End If
                    If TypeOf ctl Is ComboBox Then
                        For Each o As ComboBox In Me.Controls.OfType(Of ComboBox)()
                            o.SelectedIndex = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & o.Name, 0)
                        Next
                    End If
                    If TypeOf ctl Is CheckBox Then
                        For Each o As CheckBox In Me.Controls.OfType(Of CheckBox)()
                            o.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & o.Name, True)
                        Next
                    End If
                    If TypeOf ctl Is RadioButton Then
                        For Each o As RadioButton In Me.Controls.OfType(Of RadioButton)()
                            o.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & o.Name, True)
                        Next
                    End If
                    If TypeOf ctl Is TextBox Then
                        For Each o As TextBox In Me.Controls.OfType(Of TextBox)()
                            o.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & o.Name, "")
                        Next
                    End If
                    If TypeOf ctl Is NumericUpDown Then
                        For Each o As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)
                            o.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & o.Name, o.Value)
                        Next
                    End If
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' The combo indexes map directly onto ColorMode and ColorSource. If reading an index throws,
    ''' the default declared above is kept.
    ''' </summary>
    Private Sub btngenerate_Click(sender As Object, e As EventArgs) Handles btngenerate.Click
        Dim mode As ColorMode = ColorMode.StandardOnly
        Dim src As ColorSource = ColorSource.Background
        Try : mode = CType(ccolormethod.SelectedIndex, ColorMode) : Catch : End Try
        Try : src = CType(ccounttype.SelectedIndex, ColorSource) : Catch : End Try
        CountByColor(src, mode)
    End Sub

    ''' <summary>
    ''' The order of steps is: pick the range, run the prechecks, find the conditional-format cells,
    ''' shrink the range to the content and the visible cells, walk each cell, then draw the list.
    ''' listview_fill runs even after an error or an Esc cancel, so the list can show counts for
    ''' part of the range.
    ''' </summary>
    Private Sub CountByColor(ByVal src As ColorSource, ByVal mode As ColorMode)
        Dim xl = Globals.ThisAddIn.Application
        Dim activeWs As Microsoft.Office.Interop.Excel.Worksheet = Nothing
        Try : activeWs = xl.ActiveSheet : Catch : End Try
        ' If the active sheet is missing or cannot be taken as a worksheet, the assignment fails,
        ' activeWs stays Nothing and nothing runs.
        If activeWs Is Nothing Then Exit Sub

        Dim z As Microsoft.Office.Interop.Excel.Range = ResolveInput(xl, activeWs)
        If z Is Nothing Then Exit Sub

        Dim workRange = PlainWork(xl, z)
        If workRange Is Nothing Then Exit Sub

        '=============================================================================
        '                                                                     PRECHECK

        Dim mystring As String = ""

        ' Rule-1- No Merged cell
        Dim mergeState As Object = Nothing
        ' MergeCells is True only when every cell is merged, so only a range that is wholly merged
        ' is refused by this test.
        Try : mergeState = workRange.MergeCells : Catch : End Try
        If Not mergeState Is Nothing AndAlso TypeOf mergeState Is Boolean AndAlso CBool(mergeState) = True Then mystring &= LocalizationService.T("-This utility cannot apply to a range with merged cells.") & vbCrLf

        ' Rule-2- couting non-blank cells
        Dim acount As Long = 0
        ' CountA counts cells that are not empty. If the call fails, acount stays 0 and the
        ' blank-cell message is shown.
        Try : acount = xl.WorksheetFunction.CountA(workRange) : Catch : End Try
        If acount = 0 Then mystring &= LocalizationService.T("-Please select NON-Blank cells.") & vbCrLf

        ' Messages from both rules are collected first, so the user sees every failed rule at
        ' once.
        If Not mystring = "" Then
            MsgBox(mystring, MsgBoxStyle.Critical, LocalizationService.T("Count by Color"))
            Exit Sub
        End If

        '=============================================================================
        '     ColorSource.Background=0, ColorSource.FontColour=1

        ' src = 0 or 1  ->  bCol = True  or  False
        Dim bCol As Boolean = (src = ColorSource.Background)

        ' APPLY THE CONDITIONAL LOGICALITY -
        Dim cfAll As Microsoft.Office.Interop.Excel.Range = CFCells(workRange)
        ' isCF is True when any cell in the work range carries a conditional-format rule, whether
        ' or not that rule changes a colour.
        Dim isCF As Boolean = (cfAll IsNot Nothing)

        ' -----------------
        '   CONSTANT =>   
        Dim tempContentBox As Microsoft.Office.Interop.Excel.Range = ContentBox(xl, activeWs, workRange, cfAll)
        ' ContentBox gives Nothing when the range has no constants, formulas or conditional
        ' formats, or when its steps fail. In that case the whole work range is walked.
        If tempContentBox Is Nothing Then tempContentBox = workRange

        Dim visibleArea As Microsoft.Office.Interop.Excel.Range = VisibleOf(tempContentBox)
        If visibleArea Is Nothing Then Exit Sub
        Dim walkRange As Microsoft.Office.Interop.Excel.Range = visibleArea
        ' -----------------

        ' If ConditionalOnly is selected and no conditional formatting exists in range
        If mode = ColorMode.ConditionalOnly Then
            ' The CF cells may exist only outside the visible area, so the intersection below is
            ' checked separately.
            If Not isCF Then
                MsgBox(LocalizationService.T("-No conditional formatting was found in the selected range."), MsgBoxStyle.Information, LocalizationService.T("Count by Color"))
                Exit Sub
            End If
            ' Use only the cells that contain conditional formatting
            Dim cfVisible As Microsoft.Office.Interop.Excel.Range = Nothing
            ' Intersect gives Nothing when every CF cell is hidden, and the same message is shown.
            Try : cfVisible = xl.Intersect(visibleArea, cfAll) : Catch : End Try
            If cfVisible Is Nothing Then
                MsgBox(LocalizationService.T("-No conditional formatting was found in the selected range."), MsgBoxStyle.Information, LocalizationService.T("Count by Color"))
                Exit Sub
            End If
            walkRange = cfVisible
        End If

        ' Build cell-key set for Standard and Both modes
        Dim cellKeySet As HashSet(Of Long) = Nothing
        ' Keys are built only for Standard and Both modes, because ConditionalOnly marks every
        ' walked cell as CF without a lookup.
        If isCF AndAlso Not (mode = ColorMode.ConditionalOnly) Then
            cellKeySet = BuildCellKeySet(cfAll)
        End If

        ' Clear previous display data
        statsMap.Clear()
        ' The stats are cleared on every run so that results never carry over from an earlier
        ' selection.
        statsOrder.Clear()
        Dim totalCalc As Long = 0
        ' totalCalc is used only for progress. If the count fails, it stays 0 and ShowProgress
        ' returns at once.
        Try : totalCalc = walkRange.Cells.Count : Catch : End Try

        '=============================================================================
        '                                                               MAIN MAINFRAME

        Dim stateXL = HardenExcel(xl)
        ' get_out is cleared here and tested after each ScanKeyboard call. Once it is True, both
        ' the cell loop and the area loop stop, and the stats keep whatever was counted so far.
        get_out = False
        Try
            UpdateLabel(LocalizationService.T("Preparing..."))
            Dim doneCount As Long = 0
            Dim lastPct As Integer = 0

            ' Each rectangular area is handled separately because a multi-area range cannot be
            ' read as one value array.
            For Each aLoop As Microsoft.Office.Interop.Excel.Range In walkRange.Areas
                ScanKeyboard("")
                If get_out Then Exit For

                Dim rowsInArea As Long = aLoop.Rows.Count
                Dim colsInArea As Long = aLoop.Columns.Count
                Dim rowOffset As Long = 0
                Dim colOffset As Long = 0
                ' rowOffset and colOffset are the absolute sheet row and column of the area's
                ' top-left cell. They turn the relative position into the same key that
                ' BuildCellKeySet made.
                Try : rowOffset = aLoop.Row : colOffset = aLoop.Column : Catch : End Try
                Dim cellWs As Object = Nothing
                ' The area's values are read once into an array instead of one COM call per cell.
                ' For a multi-cell area this is a 1-based two-dimensional array, and for a single
                ' cell it is the scalar value.
                Try : cellWs = aLoop.Value : Catch : End Try
                Dim isOneCell As Boolean = (rowsInArea * colsInArea = 1)
                Dim relR As Long = 1
                Dim relC As Long = 0
                ' Cells are enumerated row by row, which is the order the relR and relC counter
                ' assumes. relC starts at 0, so in a 2x3 area the six cells get (1,1), (1,2),
                ' (1,3), (2,1), (2,2) and (2,3).
                For Each b As Microsoft.Office.Interop.Excel.Range In aLoop.Cells
                    relC += 1
                    If relC > colsInArea Then
                        relC = 1
                        relR += 1
                    End If

                    ' The test is true at doneCount 0, 256, 512 and so on, so Esc and progress are
                    ' checked on the first cell and then once every 256 cells.
                    If (doneCount And &HFF) = 0 Then ' each 256 self-checks
                        ScanKeyboard("")
                        If get_out Then Exit For
                        ShowProgress(doneCount, totalCalc, lastPct)
                    End If

                    Dim inCond As Boolean
                    If mode = ColorMode.ConditionalOnly Then
                        inCond = True
                    Else
                        If cellKeySet Is Nothing Then
                            inCond = False
                        Else
                            ' The key is the absolute row times 16384, the worksheet column count,
                            ' plus the absolute column. For example, row 3 column 2 gives 49154.
                            ' BuildCellKeySet must use the same formula or no cell would be found.
                            inCond = cellKeySet.Contains(CType(rowOffset + relR - 1, Long) * 16384L + (colOffset + relC - 1))
                        End If
                    End If

                    ' --- Read BKG OR FONTCOLOR ---
                    Dim stdColour As Integer = 0
                    Dim stdHave As Boolean = False
                    ' In Both mode, a CF cell skips the standard read. stdHave stays False, so
                    ' cfChangesColour is False and the displayed colour is always counted.
                    If Not (inCond AndAlso mode = ColorMode.Both) Then
                        Try
                            If bCol Then
                                ' The high byte is masked off so that keys in statsMap are plain
                                ' RGB integers. If the colour cannot be read or converted, the
                                ' Catch leaves stdHave False.
                                stdColour = CInt(b.Interior.Color) And &HFFFFFF
                            Else
                                stdColour = CInt(b.Font.Color) And &HFFFFFF
                            End If
                            stdHave = True
                        Catch : End Try
                    End If

                    ' --- Read Conditional BKG  OR  FONTCOLOR ---
                    Dim eff As Integer = stdColour
                    Dim haveEff As Boolean = stdHave
                    ' DisplayFormat gives the colour as shown on screen, including any
                    ' conditional-format result.
                    If inCond Then
                        ' haveEff is reset so that a failed DisplayFormat read drops the cell
                        ' instead of counting it under its standard colour.
                        haveEff = False
                        Try
                            If bCol Then
                                eff = CInt(b.DisplayFormat.Interior.Color) And &HFFFFFF
                            Else
                                eff = CInt(b.DisplayFormat.Font.Color) And &HFFFFFF
                            End If
                            haveEff = True
                        Catch : End Try
                    End If

                    ' -- FIltring the cells based on Color Mode Selection --
                    If haveEff Then
                        ' cfChangesColour is True only when conditional formatting actually changes the
                        ' cell's colour. ConditionalOnly counts just those cells. StandardOnly
                        ' counts all others, and for them eff equals the standard colour.
                        Dim cfChangesColour As Boolean = (inCond AndAlso stdHave AndAlso (stdColour <> eff))

                        ' In Both mode use stays True, so every cell with a colour that could be
                        ' read is counted.
                        Dim use As Boolean = True
                        If mode = ColorMode.ConditionalOnly Then
                            use = cfChangesColour
                        ElseIf mode = ColorMode.StandardOnly Then
                            use = Not cfChangesColour
                        End If

                        If use Then
                            Dim vv As Object = Nothing
                            If Not cellWs Is Nothing Then
                                Try
                                    ' The value comes from the area array at the cell's 1-based
                                    ' row and column. A single-cell area holds a scalar, so it is
                                    ' used directly.
                                    If isOneCell Then vv = cellWs Else vv = cellWs(relR, relC)
                                Catch : End Try
                            End If
                            ' eff is the displayed colour for CF cells and the standard colour
                            ' otherwise, so each cell lands under the colour that was read for it.
                            Accumulate(eff, vv)
                        End If
                    End If

                    ' Skipped cells are counted too, so doneCount moves toward totalCalc.
                    doneCount += 1
                Next
                If get_out Then Exit For
            Next

        Catch ex As Exception
            MsgBox(LocalizationService.T("Error:") & ex.Message, MsgBoxStyle.Critical, LocalizationService.T("Count by Color"))
        Finally
            HideLabel()
            ' Restoring in Finally returns the application settings to the user's values even when
            ' the loop throws or is cancelled.
            SoftenExcel(xl, stateXL)
        End Try

        '------------
        listview_fill()
    End Sub

    ''' <summary>
    ''' Builds the smallest rectangle that holds all constants, formulas and CF cells, then clips it
    ''' to plain. Empty rows and columns around the content are not walked, but blanks inside it
    ''' are. For example, constants in B2:B4 and a formula in D6 give B2:D6.
    ''' </summary>
    Private Function ContentBox(ByVal xl As Object, ByVal ws As Microsoft.Office.Interop.Excel.Worksheet, ByVal plain As Microsoft.Office.Interop.Excel.Range, ByVal cfAll As Microsoft.Office.Interop.Excel.Range) As Microsoft.Office.Interop.Excel.Range
        If plain Is Nothing Then Return Nothing
        If IsSingleCell(plain) Then Return plain

        '==========
        Dim sourceList As New List(Of Microsoft.Office.Interop.Excel.Range)
        Dim cons As Microsoft.Office.Interop.Excel.Range = Nothing
        Dim fml As Microsoft.Office.Interop.Excel.Range = Nothing
        ' SpecialCells raises an error when no cell matches, which leaves that part Nothing.
        Try : cons = plain.SpecialCells(Microsoft.Office.Interop.Excel.XlCellType.xlCellTypeConstants) : Catch : End Try
        Try : fml = plain.SpecialCells(Microsoft.Office.Interop.Excel.XlCellType.xlCellTypeFormulas) : Catch : End Try
        If Not cons Is Nothing Then sourceList.Add(cons)
        If Not fml Is Nothing Then sourceList.Add(fml)
        If Not cfAll Is Nothing Then sourceList.Add(cfAll)
        '==========

        If sourceList.Count = 0 Then Return Nothing
        ' The minimums start at Long.MaxValue so that the first area read replaces them.
        Dim minR As Long = Long.MaxValue
        Dim minC As Long = Long.MaxValue
        Dim maxR As Long = 0
        Dim maxC As Long = 0
        Dim got As Boolean = False
        For Each b As Microsoft.Office.Interop.Excel.Range In sourceList
            For Each c As Microsoft.Office.Interop.Excel.Range In b.Areas
                Dim r1 As Long
                Dim c1 As Long
                Dim r2 As Long
                Dim c2 As Long
                Try
                    r1 = c.Row
                    c1 = c.Column
                    r2 = c.Rows.Count
                    c2 = c.Columns.Count
                Catch
                    Continue For
                End Try
                If r1 < minR Then minR = r1
                If c1 < minC Then minC = c1
                ' The last row is the first row plus the row count minus one. An area starting at
                ' row 5 with 3 rows ends at row 7.
                If r1 + r2 - 1 > maxR Then maxR = r1 + r2 - 1
                If c1 + c2 - 1 > maxC Then maxC = c1 + c2 - 1
                got = True
            Next
        Next

        If Not got Then Return Nothing
        Dim whole As Microsoft.Office.Interop.Excel.Range = Nothing
        Try : whole = ws.Range(ws.Cells(minR, minC), ws.Cells(maxR, maxC)) : Catch : End Try
        If whole Is Nothing Then Return Nothing

        Dim contain As Microsoft.Office.Interop.Excel.Range = Nothing
        ' Intersecting with plain keeps only the selected cells, so gaps between the areas of a
        ' multi-area selection stay out of the rectangle.
        Try : contain = xl.Intersect(plain, whole) : Catch : End Try
        Return contain
    End Function

    ''' <summary>
    ''' Adds one key per cell of every area, so time and memory grow with the number of CF cells. If
    ''' an error stops the loop part-way, the keys added so far are returned.
    ''' </summary>
    Private Function BuildCellKeySet(ByVal rng As Microsoft.Office.Interop.Excel.Range) As HashSet(Of Long)
        Dim a As New HashSet(Of Long)
        Try
            For Each b As Microsoft.Office.Interop.Excel.Range In rng.Areas
                Dim r1 As Long = b.Row
                Dim c1 As Long = b.Column
                Dim r2 As Long = b.Rows.Count
                Dim c2 As Long = b.Columns.Count

                For x = 0 To r2 - 1
                    For y = 0 To c2 - 1
                        a.Add(CType(r1 + x, Long) * 16384L + (c1 + y))
                    Next
                Next
            Next
        Catch : End Try
        Return a
    End Function


    Private Sub Accumulate(ByVal oleColour As Integer, ByVal v As Object)
        Dim st As ColorStat = Nothing
        ' The first sighting of a colour creates its stat and appends it to statsOrder, which
        ' fixes that colour's row position in the list.
        If Not statsMap.TryGetValue(oleColour, st) Then
            st = New ColorStat()
            st.Colour = oleColour
            statsMap(oleColour) = st
            statsOrder.Add(st)
        End If

        ' Count rises before the numeric test, so text and blank cells are counted for their
        ' colour too.
        st.Count += 1
        ' IsNumeric also accepts numeric text such as "12", so such cells add to the sum. If the
        ' conversion still fails, the cell stays counted but adds nothing else.
        If Not v Is Nothing AndAlso IsNumeric(v) Then
            Dim x As Double = 0
            Try : x = CType(v, Double) : Catch : Exit Sub : End Try
            st.Sum += x
            st.NumCount += 1
            If Not st.HasNum Then
                st.MaxV = x
                st.MinV = x
                st.HasNum = True
            Else
                If x > st.MaxV Then st.MaxV = x
                If x < st.MinV Then st.MinV = x
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws one row per ColorStat in statsOrder inside BeginUpdate and EndUpdate, so the list
    ''' repaints only once.
    ''' </summary>
    Private Sub listview_fill()
        On Error Resume Next
        myListView.BeginUpdate()
        myListView.Items.Clear()

        Dim st As ColorStat
        For Each st In statsOrder
            ' The item text is blank padding, so the first column shows only as a colour swatch.
            Dim lvi As ListViewItem = myListView.Items.Add("                          ")
            ' With item style turned off for sub items, the BackColor colours only the swatch
            ' column.
            lvi.UseItemStyleForSubItems = False
            lvi.BackColor = OleToColor(st.Colour)
            lvi.SubItems.Add(CStr(st.Count))
            ' The numeric columns are filled only when a value was numeric, which also avoids
            ' dividing by zero. Five cells holding 2, 4, 6 and two texts give Count 5, Sum 12,
            ' Average 4, Max 6 and Min 2.
            If st.NumCount > 0 Then
                lvi.SubItems.Add(CStr(st.Sum))
                lvi.SubItems.Add(CStr(st.Sum / st.NumCount))
                lvi.SubItems.Add(CStr(st.MaxV))
                lvi.SubItems.Add(CStr(st.MinV))
            Else

                lvi.SubItems.Add("")
                lvi.SubItems.Add("")
                lvi.SubItems.Add("")
                lvi.SubItems.Add("")
            End If
        Next

        myListView.EndUpdate()
    End Sub


    ''' <summary>
    ''' Copies the shown list into a new worksheet: a bold header in A1:F1, the text of sub items 1
    ''' to 5 in B:F from row 2, and each A cell coloured with its row's swatch. Nothing happens when
    ''' the list is empty.
    ''' </summary>
    Private Sub btnreport_Click(sender As Object, e As EventArgs) Handles btnreport.Click
        Dim xl = Globals.ThisAddIn.Application
        Dim cnt As Integer = 0
        Try : cnt = myListView.Items.Count : Catch : End Try
        If cnt = 0 Then Exit Sub

        Dim state = HardenExcel(xl)
        get_out = False

        Try
            UpdateLabel(LocalizationService.T("Preparing..."))
            ' Passing the first worksheet as the Before argument inserts the new sheet ahead of
            ' it.
            Dim ws As Microsoft.Office.Interop.Excel.Worksheet = xl.ActiveWorkbook.Worksheets.Add(xl.ActiveWorkbook.Worksheets(1))

            Dim header(0, 5) As Object
            header(0, 0) = LocalizationService.T("Color")
            header(0, 1) = LocalizationService.T("Count")
            header(0, 2) = LocalizationService.T("Sum")
            header(0, 3) = LocalizationService.T("Average")
            header(0, 4) = LocalizationService.T("Max")
            header(0, 5) = LocalizationService.T("Min")
            ws.Range(ws.Cells(1, 1), ws.Cells(1, 6)).Value = header
            ws.Range(ws.Cells(1, 1), ws.Cells(1, 6)).Font.Bold = True

            ' A 0-based array with cnt rows and five columns fills B2 through F(cnt+1) in one
            ' write. For example, cnt 3 fills B2:F4.
            Dim aa(cnt - 1, 4) As Object
            Dim i As Integer
            For i = 0 To cnt - 1
                Dim lvi As ListViewItem = myListView.Items(i)
                aa(i, 0) = lvi.SubItems(1).Text
                aa(i, 1) = lvi.SubItems(2).Text
                aa(i, 2) = lvi.SubItems(3).Text
                aa(i, 3) = lvi.SubItems(4).Text
                aa(i, 4) = lvi.SubItems(5).Text
            Next
            ws.Range(ws.Cells(2, 2), ws.Cells(cnt + 1, 6)).Value = aa

            Dim pct As Integer = 0
            For i = 0 To cnt - 1
                ' Esc is checked every 256 rows. Exit Sub still runs the Finally block, so the
                ' application settings are restored.
                If (i And &HFF) = 0 Then
                    ScanKeyboard("")
                    If get_out Then Exit Sub
                End If

                Try
                    ' ToOle turns the swatch colour back into Excel's integer form, reversing
                    ' OleToColor.
                    ws.Cells(i + 2, 1).Interior.Color = Drawing.ColorTranslator.ToOle(myListView.Items(i).BackColor)
                Catch : End Try
                ShowProgress(i + 1, cnt, pct)
            Next
        Catch ex As Exception
            MsgBox(LocalizationService.T("Error:") & ex.Message, MsgBoxStyle.Critical, LocalizationService.T("Count by Color"))
        Finally
            HideLabel()
            SoftenExcel(xl, state)
        End Try

    End Sub

    ''' <summary>
    ''' Saves the width of CTP_countbycolor under a separate registry key on every resize, unless
    ''' PaneChrome.SuppressSave returns True for this pane.
    ''' </summary>
    Private Sub UCcountbycolor_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        On Error Resume Next
        If PaneChrome.SuppressSave(Me) Then Return
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCcountbycolor", CLng(CTP_countbycolor.Width))
    End Sub

    Private Sub btnslide_MouseDown(sender As Object, e As MouseEventArgs) Handles btnslide.MouseDown
        On Error Resume Next
        If e.Button = MouseButtons.Left Then
            ' A left click opens the settings menu at the point of the click on the button.
            ContextMenuStrip1.Show(Me.btnslide, e.Location)
        End If
    End Sub

    Private Sub RememberMySettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        On Error Resume Next
        ' Creates the settings key when it is missing, so the SetValue calls below always have a
        ' key to write under.
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DDF").Close()
        Dim registerKey As Microsoft.Win32.RegistryKey
        registerKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        registerKey.Close()
        For Each ctl As Control In Controls
            ' Process GroupBoxes.
            If TypeOf ctl Is GroupBox Then
                For Each o As ComboBox In ctl.Controls.OfType(Of ComboBox)()
                    ' Values are named after the pane name plus the control name. LoadRememberedSettings reads the
                    ' same names back, so renaming a control loses its saved value.
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & o.Name, CStr(o.SelectedIndex))
                Next
                For Each o As CheckBox In ctl.Controls.OfType(Of CheckBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & o.Name, o.Checked)
                Next
                For Each o As RadioButton In ctl.Controls.OfType(Of RadioButton)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & o.Name, o.Checked)
                Next
                For Each o As TextBox In ctl.Controls.OfType(Of TextBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & o.Name, o.Text)
                Next
                For Each o As NumericUpDown In ctl.Controls.OfType(Of NumericUpDown)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & o.Name, o.Value)
                Next
            End If
            If TypeOf ctl Is ComboBox Then
                For Each o As ComboBox In Me.Controls.OfType(Of ComboBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & o.Name, CStr(o.SelectedIndex))
                Next
            End If
            If TypeOf ctl Is CheckBox Then
                For Each o As CheckBox In Me.Controls.OfType(Of CheckBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & o.Name, o.Checked)
                Next
            End If
            If TypeOf ctl Is RadioButton Then
                For Each o As RadioButton In Me.Controls.OfType(Of RadioButton)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & o.Name, o.Checked)
                Next
            End If
            If TypeOf ctl Is TextBox Then
                For Each o As TextBox In Me.Controls.OfType(Of TextBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & o.Name, o.Text)
                Next
            End If
            If TypeOf ctl Is NumericUpDown Then
                For Each o As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & o.Name, o.Value)
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Resets both combo boxes and deletes each control's stored value. DeleteValue throws when a
    ''' value does not exist, and On Error Resume Next moves past it. Top-level deletions repeat
    ''' once per top-level control.
    ''' </summary>
    Private Sub ResetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetToolStripMenuItem.Click
        On Error Resume Next
        ccolormethod.SelectedIndex = 0
        ccounttype.SelectedIndex = 0
        For Each ctl As Control In Controls
            ' Process GroupBoxes.
            If TypeOf ctl Is GroupBox Then
                For Each o As Control In ctl.Controls.OfType(Of Control)()
                    Dim registerKey As Microsoft.Win32.RegistryKey
                    registerKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                    registerKey.DeleteValue(Me.Name & o.Name)
                    registerKey.Close()
                Next
            End If
            For Each o As Control In Me.Controls.OfType(Of Control)()
                Dim registerKey As Microsoft.Win32.RegistryKey
                registerKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                registerKey.DeleteValue(Me.Name & o.Name)
                registerKey.Close()
            Next
        Next
    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        On Error Resume Next
        ' Opens the help page through Navigate1.
        Navigate1("https://symetra.com/excel-count-by-color/")
    End Sub

    Private Sub ListView1_ColumnWidthChanging(sender As Object, e As ColumnWidthChangingEventArgs) Handles ListView1.ColumnWidthChanging
        On Error Resume Next
        ' Any attempt to resize a column of ListView1 is cancelled.
        e.Cancel = True
    End Sub

End Class
