Imports ZXing
Imports ZXing.Common
Imports ZXing.Windows.Compatibility
Imports ZXing.QrCode
Imports System.Text.RegularExpressions
Imports System.Drawing.Imaging
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Core
Imports Microsoft.Win32
Imports System.IO

Public Class UCBarcode
    Dim fnt As System.Drawing.Font
    ''' <summary>
    ''' Holds the instance that was loaded most recently; it is set on each Load.
    ''' </summary>
    Public Shared f As UCBarcode

    ' Localized strings
    Public msgPleaseSpecifySourceRange As String
    Public msgPleaseSpecifyDestinationRange As String
    Public msgInvalidRangeSpecified As String
    Public msgSourceRangeContainsNoData As String
    Public msgBarcodesGeneratedSuccessfully As String
    Public titleInsertBarcode As String
    Public lblPreparing As String
    Public lblFinalizing As String
    ''' <summary>
    ''' Appended directly to a percentage number, which is why the text starts with a space; 35 of
    ''' 100 cells done makes the label read "35 % (Press 'ESC' to cancel)".
    ''' </summary>
    Public lblProgressCancel As String

    ''' <summary>
    ''' These fields carry the settings from the controls to the generation code. btnGenerate_Click
    ''' overwrites them from the controls before each run, so values set here or by LoadSettings
    ''' only matter until then. The mode strings must match exactly the literals compared in
    ''' ValidateAndProcessData and InsertBarcodeIntoCell.
    ''' </summary>
    Private selectedBarcodeType As String = "Code128"
    Private sourceRange As String = ""
    Private destinationRange As String = ""
    Private showBarcodeText As Boolean = True
    Private barcodeWidth As Integer = 150
    Private barcodeHeight As Integer = 50
    Private validationMode As String = "DoNotVerify"

    ''' <summary>
    ''' Localization runs first, then defaults, then LoadSettings, then LoadRememberedSettings, so saved settings win
    ''' over defaults. Errors at any step are skipped.
    ''' </summary>
    Private Sub UCBarcode_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Assigned before error trapping starts, so the shared reference points at this instance
        ' even if localization below fails.
        f = Me
        On Error Resume Next

        LocalizationService.Instance.ApplyTo(Me)

        msgPleaseSpecifySourceRange = LocalizationService.T("Please specify source range.")
        msgPleaseSpecifyDestinationRange = LocalizationService.T("Please specify destination range.")
        msgInvalidRangeSpecified = LocalizationService.T("Invalid range specified.")
        msgSourceRangeContainsNoData = LocalizationService.T("Source range contains no data.")
        msgBarcodesGeneratedSuccessfully = LocalizationService.T("Barcodes generated successfully!")
        titleInsertBarcode = LocalizationService.T("Insert Barcode")
        lblPreparing = LocalizationService.T("Preparing...")
        lblFinalizing = LocalizationService.T("Finalizing...")
        lblProgressCancel = LocalizationService.T(" % (Press 'ESC' to cancel)")

        ' Item order matters. LoadRememberedSettings restores this combo by a stored index, so
        ' reordering the items changes what a remembered index selects. LoadSettings and
        ' btnGenerate_Click use the item text, which must match the Select Case labels in
        ' GenerateZXingBarcode and ValidateAndProcessData.
        cmbBarcodeType.Items.Clear()
        cmbBarcodeType.Items.Add("Code128")
        cmbBarcodeType.Items.Add("EAN13")
        cmbBarcodeType.Items.Add("EAN8")
        cmbBarcodeType.Items.Add("UPCA")
        cmbBarcodeType.Items.Add("UPCE")
        cmbBarcodeType.Items.Add("QRCode")
        cmbBarcodeType.SelectedIndex = 0

        ' These defaults match the field initialisers, and both registry loads below may overwrite
        ' them.
        rbDoNotVerify.Checked = True
        nudWidth.Value = 150
        nudHeight.Value = 50
        chkShowText.Checked = True

        LoadSettings()
        LoadRememberedSettings()
    End Sub

    Private Sub btnGenerate_Click(sender As Object, e As EventArgs) Handles btnGenerate.Click
        On Error Resume Next

        ' If the combo has no selection, SelectedItem is Nothing and ToString raises. Under Resume
        ' Next this statement is then skipped, and the previous barcode type stays in effect.
        selectedBarcodeType = cmbBarcodeType.SelectedItem.ToString()
        barcodeWidth = Convert.ToInt32(nudWidth.Value)
        barcodeHeight = Convert.ToInt32(nudHeight.Value)
        showBarcodeText = chkShowText.Checked

        ' Any state in which neither of the first two radio buttons is checked selects
        ' ShowBlankForInvalid.
        If rbDoNotVerify.Checked Then
            validationMode = "DoNotVerify"
        ElseIf rbRepairInvalid.Checked Then
            validationMode = "RepairInvalid"
        Else
            validationMode = "ShowBlankForInvalid"
        End If

        ' Only emptiness is checked here. Text that is not a valid address is caught later, when
        ' generateBarcodesProc resolves it on the active sheet.
        If txtSourceRange.Text.Trim() = "" Then
            MsgBox(msgPleaseSpecifySourceRange, MsgBoxStyle.Critical, titleInsertBarcode)
            Return
        End If

        If txtDestinationRange.Text.Trim() = "" Then
            MsgBox(msgPleaseSpecifyDestinationRange, MsgBoxStyle.Critical, titleInsertBarcode)
            Return
        End If

        ' Kept as trimmed address strings. They are resolved against whatever sheet is active when
        ' generateBarcodesProc runs.
        sourceRange = txtSourceRange.Text.Trim()
        destinationRange = txtDestinationRange.Text.Trim()

        generateBarcodesProc()

    End Sub

    Private Sub generateBarcodesProc()
        On Error Resume Next
        ' Every exit path below puts calculation back to automatic and turns events back on, so
        ' any new early exit has to do the same.
        Globals.ThisAddIn.Application.Calculation = XlCalculation.xlCalculationManual
        Globals.ThisAddIn.Application.EnableEvents = False
        ' A cancel left over from an earlier run must not hide this run's closing message.
        get_out = False

        Dim oWs As Worksheet
        Dim sourceRng As Range = Nothing
        Dim destRng As Range = Nothing

        Dim oarray As Array

        oWs = Globals.ThisAddIn.Application.ActiveSheet
        ' If the text is not an address the worksheet accepts, Range raises and Resume Next skips
        ' the assignment. The variable then stays Nothing, and the check below reports an invalid
        ' range.
        sourceRng = oWs.Range(sourceRange)
        destRng = oWs.Range(destinationRange)

        ' A single destination cell is stretched to the source's shape, so each source cell gets
        ' its own target. For example, source A1:B3 (3 rows, 2 columns) with destination D1
        ' becomes D1:E3.
        If destRng.Cells.Count = 1 And sourceRng.Cells.Count > 1 Then
            destRng = destRng.Resize(sourceRng.Rows.Count, sourceRng.Columns.Count)
        End If

        If (sourceRng Is Nothing) Or (destRng Is Nothing) Then
            MsgBox(msgInvalidRangeSpecified, MsgBoxStyle.Critical, titleInsertBarcode)
            Globals.ThisAddIn.Application.Calculation = XlCalculation.xlCalculationAutomatic
            Globals.ThisAddIn.Application.EnableEvents = True
            Exit Sub
        End If

        ' CountA counts every cell that is not empty, so a source with at least one filled cell
        ' passes this check even if that cell later yields no barcode.
        If Globals.ThisAddIn.Application.WorksheetFunction.CountA(sourceRng) = 0 Then
            MsgBox(msgSourceRangeContainsNoData, MsgBoxStyle.Critical, titleInsertBarcode)
            Globals.ThisAddIn.Application.Calculation = XlCalculation.xlCalculationAutomatic
            Globals.ThisAddIn.Application.EnableEvents = True
            Exit Sub
        End If

        Dim singlecell As Boolean = False

        Dim newrange As Range = Nothing
        ' Static locals keep their values between calls. i records whether the initial "0 %"
        ' progress text has already been shown in this run; the other three drive the percentage
        ' display.
        Static i As Integer = 0
        Static lpercent As Integer
        Static lpercenton5 As Integer
        Static totalCellsProcessed As Integer

        Dim acr As Range
        Dim totalCells As Long

        Dim rng As Range = Nothing

        ' Intersecting with the used range means a whole-column selection such as A:A is limited
        ' to the rows that hold data before VisibleCellsOf is applied.
        rng = VisibleCellsOf(Globals.ThisAddIn.Application.Intersect(sourceRng, Globals.ThisAddIn.Application.ActiveSheet.UsedRange))

        ' A single cell skips the progress label and the cancel checks, and goes straight to
        ' Finish, which shows the success message.
        If rng.Areas.Count = 1 And rng.Cells.Count = 1 Then
            singlecell = True
        End If

        ' When the filtered range is empty, this fallback walks the original source range cell by
        ' cell, without filtering and without progress or cancel checks.
        If rng.Areas.Count = 0 Or rng.Cells.Count = 0 Then
            For Each cel As Object In sourceRng
                If cel.Value IsNot Nothing Then
                    If cel.Value.ToString().Trim <> "" Then
                        Dim targetCell As Range = GetCorrespondingDestCell(cel, sourceRng, destRng)
                        ' Passing index 0 with a total of 1 means the test currentIndex <
                        ' totalCount - 1 (0 < 0) is false, so no caption is written below cells
                        ' handled by this path or by the single-cell path.
                        InsertBarcodeIntoCell(targetCell, cel.Value.ToString(), 0, 1, showBarcodeText)
                    End If
                End If
            Next
            rng = Nothing
            Globals.ThisAddIn.Application.EnableEvents = True
            Globals.ThisAddIn.Application.Calculation = XlCalculation.xlCalculationAutomatic
            ' Leaves without passing through Finish, so no success message appears after the
            ' fallback.
            Exit Sub
        End If

        If singlecell Then
            If rng.Value IsNot Nothing Then
                If rng.Value.ToString.Trim <> "" Then
                    Dim targetCell As Range = GetCorrespondingDestCell(rng, sourceRng, destRng)
                    InsertBarcodeIntoCell(targetCell, rng.Value.ToString(), 0, 1, showBarcodeText)
                End If
            End If
        Else
            ' Progress state is reset here as well as at Finish, because the Static values could
            ' be left over if an earlier run ended on an exit that skipped Finish.
            lpercent = 0
            lpercenton5 = 0
            acr = Nothing

            Static lCol As Long = 0

            totalCells = 0
            If Not singlecell Then
                Label5.Visible = True
                Label5.Text = lblPreparing
                Label5.Refresh()
                ' The number of cells after filtering is the denominator for every percentage
                ' shown below.
                totalCells = rng.Cells.Count

                With rng
                    ' Each area is one contiguous block of the filtered range. Cancellation is
                    ' tested before each area, after the call to ScanKeyboard.
                    For CntR As Long = 1 To .Areas.Count
                        ScanKeyboard("")
                        If get_out Then
                            Label5.Visible = False
                            GoTo Finish
                        End If
                        acr = .Areas.Item(CntR)
                        oarray = Nothing
                        ' A one-cell area is handled directly. Asking its Columns for an array
                        ' would not give the two-dimensional shape that the branch below expects.
                        If acr.Cells.Count = 1 Then
                            ' Shows "0 %" only once per run. i is set to 1 right after, and only
                            ' Finish sets it back to 0.
                            If i = 0 Then
                                Label5.Text = "0" & lblProgressCancel
                                Label5.Refresh()
                            End If

                            i = 1

                            If acr.Value IsNot Nothing Then
                                If acr.Value.ToString.Trim <> "" Then
                                    Dim targetCell As Range = GetCorrespondingDestCell(acr, sourceRng, destRng)
                                    ' The running count is passed as the index, so a caption is
                                    ' written only while the index is below totalCells - 1. With 4
                                    ' cells, indices 0, 1 and 2 get captions and the last cell
                                    ' does not.
                                    InsertBarcodeIntoCell(targetCell, acr.Value.ToString(), totalCellsProcessed, totalCells, showBarcodeText)
                                End If
                            End If

                            totalCellsProcessed = totalCellsProcessed + 1

                            ' With 20 cells, each cell adds 5 points and the label changes every
                            ' cell. With 200 cells, it changes every 10 cells. The label also
                            ' always updates at 100.
                            lpercent = CInt(totalCellsProcessed / totalCells * 100)
                            If (lpercent - lpercenton5 >= 5) Or (lpercent = 100) Then
                                Label5.Text = CInt(totalCellsProcessed / totalCells * 100) & lblProgressCancel
                                Label5.Refresh()
                                lpercenton5 = lpercent
                            End If
                        Else
                            ' A block is processed down each column before moving one column to
                            ' the right, so cells are visited column-major within an area.
                            lCol = acr.Columns.Count
                            For CntC As Long = 1 To lCol
                                ScanKeyboard("")
                                If get_out Then
                                    Label5.Text = lblFinalizing
                                    Label5.Refresh()
                                    GoTo Finish
                                End If
                                oarray = Nothing
                                ' This path counts the cell but does not refresh the percentage;
                                ' the label catches up at the next cell processed in the array
                                ' loop or in the one-cell-area branch.
                                If acr.Columns(CntC).Cells.Count = 1 Then
                                    If acr.Columns(CntC).Value IsNot Nothing Then
                                        If acr.Columns(CntC).Value.ToString.Trim <> "" Then
                                            Dim targetCell As Range = GetCorrespondingDestCell(acr.Columns(CntC), sourceRng, destRng)
                                            InsertBarcodeIntoCell(targetCell, acr.Columns(CntC).Value.ToString(), totalCellsProcessed, totalCells, showBarcodeText)
                                        End If
                                    End If
                                    totalCellsProcessed = totalCellsProcessed + 1
                                Else
                                    ' One column of a contiguous area is normally a single area,
                                    ' but the loop handles any number of areas.
                                    For CntA As Long = 1 To acr.Columns(CntC).Areas.Count
                                        ScanKeyboard("")
                                        If get_out Then
                                            Label5.Text = lblFinalizing
                                            Label5.Refresh()
                                            GoTo Finish
                                        End If

                                        newrange = acr.Columns(CntC).Areas(CntA)

                                        If newrange.Cells.Count = 1 Then
                                            If newrange.Value IsNot Nothing Then
                                                If newrange.Value.ToString.Trim <> "" Then
                                                    Dim targetCell As Range = GetCorrespondingDestCell(newrange, sourceRng, destRng)
                                                    InsertBarcodeIntoCell(targetCell, newrange.Value.ToString(), totalCellsProcessed, totalCells, showBarcodeText)
                                                End If
                                            End If
                                        Else
                                            oarray = Nothing

                                            ' Value of a multi-cell range is a 1-based
                                            ' two-dimensional array indexed (row, column). Reading
                                            ' it once fetches all values of the column in one call
                                            ' instead of one call per cell.
                                            oarray = CType(newrange.Value, Array)

                                            If i = 0 Then
                                                Label5.Text = "0" & lblProgressCancel
                                                Label5.Refresh()
                                            End If

                                            i = 1

                                            ' Because the range is a single column, only the first
                                            ' dimension varies and the column index is 1
                                            ' throughout.
                                            For Cnt As Long = LBound(oarray, 1) To UBound(oarray, 1)

                                                ScanKeyboard("")
                                                If get_out Then
                                                    Label5.Text = lblFinalizing
                                                    Label5.Refresh()
                                                    ' Lets pending window messages run so the
                                                    ' "Finalizing" text is painted. Calculation and
                                                    ' events are set off again, and Finish turns them
                                                    ' back on.
                                                    System.Windows.Forms.Application.DoEvents()
                                                    Globals.ThisAddIn.Application.EnableEvents = False
                                                    Globals.ThisAddIn.Application.Calculation = XlCalculation.xlCalculationManual
                                                    GoTo Finish
                                                End If

                                                If oarray(Cnt, 1) IsNot Nothing Then
                                                    If oarray(Cnt, 1).ToString().Trim() <> "" Then
                                                        ' In a single-column range, Cells(Cnt) is the Cnt-th
                                                        ' row, which is the same cell whose value is
                                                        ' oarray(Cnt, 1).
                                                        Dim targetCell As Range = GetCorrespondingDestCell(newrange.Cells(Cnt), sourceRng, destRng)
                                                        InsertBarcodeIntoCell(targetCell, oarray(Cnt, 1).ToString(), totalCellsProcessed, totalCells, showBarcodeText)
                                                    End If
                                                End If

                                                totalCellsProcessed = totalCellsProcessed + 1

                                                lpercent = CInt(totalCellsProcessed / totalCells * 100)
                                                If (lpercent - lpercenton5 >= 5) Or (lpercent = 100) Then
                                                    Label5.Text = CInt(totalCellsProcessed / totalCells * 100) & lblProgressCancel
                                                    Label5.Refresh()
                                                    lpercenton5 = lpercent
                                                End If

                                            Next Cnt

                                            oarray = Nothing
                                        End If

                                    Next CntA
                                End If
                            Next CntC

                            ' Covers a multi-cell area whose cells all took the
                            ' one-cell-per-column path, where i was not set.
                            If i = 0 Then
                                Label5.Text = "0" & lblProgressCancel
                                Label5.Refresh()
                            End If

                            ' i is only ever 0 or 1, so "Finalizing" appears here only when the
                            ' filtered range has exactly one area. A single 10-cell block shows
                            ' it; three separate blocks never do.
                            If i = .Areas.Count Then
                                Label5.Text = lblFinalizing
                                Label5.Refresh()
                            End If

                            i = 1
                        End If

                    Next CntR

                    ' On normal completion these clean-up steps run here and then again at Finish.
                    Label5.Visible = False
                End With

                rng = Nothing
                totalCellsProcessed = 0
                lpercent = 0
                lpercenton5 = 0
                Label5.Visible = False
                oarray = Nothing
            End If
        End If

' Reached after normal completion, after a single cell and after cancelling; the closing
' message appears only when the run was not cancelled. Resetting the Static counters here keeps the next run from
' starting mid-count.
Finish:
        ' Putting i back to 0 makes the next run show "0 %" again when it reaches its first
        ' multi-cell area.
        i = 0
        rng = Nothing
        acr = Nothing
        newrange = Nothing
        totalCellsProcessed = 0
        lpercent = 0
        lpercenton5 = 0
        Label5.Visible = False

        oarray = Nothing

        Globals.ThisAddIn.Application.Calculation = XlCalculation.xlCalculationAutomatic
        Globals.ThisAddIn.Application.EnableEvents = True

        ' get_out stays set after a cancelled run until the next run clears it at its start.
        If Not get_out Then
            MsgBox(msgBarcodesGeneratedSuccessfully, MsgBoxStyle.Information, titleInsertBarcode)
        End If

    End Sub

    ''' <summary>
    ''' Maps a source cell to the cell in the same relative position in the destination, measured
    ''' from the source's top-left corner. For source B2:B10, cell B5 gives a row offset of 3 and a
    ''' column offset of 0, so destination D1 yields D4. A multi-cell sourceCell contributes its own
    ''' top-left corner.
    ''' </summary>
    Private Function GetCorrespondingDestCell(sourceCell As Range, sourceRange As Range, destRange As Range) As Range
        On Error Resume Next
        Dim rowOffset As Integer = sourceCell.Row - sourceRange.Row
        Dim colOffset As Integer = sourceCell.Column - sourceRange.Column

        If destRange.Cells.Count = 1 Then

            ' Offset is not limited to the destination's size, so a single destination cell can
            ' map anywhere below or to the right of it.
            GetCorrespondingDestCell = destRange.Offset(rowOffset, colOffset)
        Else

            ' Offsets that fall outside a multi-cell destination all map to its first cell.
            ' Several overflowing values therefore share one target, and each new value replaces
            ' the previous cell value.
            If rowOffset < destRange.Rows.Count And colOffset < destRange.Columns.Count Then
                GetCorrespondingDestCell = destRange.Cells(rowOffset + 1, colOffset + 1)
            Else
                GetCorrespondingDestCell = destRange.Cells(1, 1)
            End If
        End If
    End Function

    ''' <summary>
    ''' Flow: normalise the text, render a bitmap, save it as a temporary PNG, embed it as a
    ''' picture, size the row and column, position the picture, delete the temporary files, then
    ''' optionally write a caption below. If rendering fails, a message is written into the cell; if
    ''' embedding fails, a plain-text fallback is written.
    ''' </summary>
    Private Sub InsertBarcodeIntoCell(cell As Range, value As String, currentIndex As Integer, totalCount As Integer, showText As Boolean)

        Dim processedValue As String = ValidateAndProcessData(value)

        ' In blank mode an invalid value leaves the target cell untouched; whatever it held stays.
        ' In the other modes, an empty result still goes on to rendering and ends in the failure
        ' message.
        If processedValue = "" And validationMode = "ShowBlankForInvalid" Then
            Return
        End If

        Dim barcodeImage As Bitmap = GenerateZXingBarcode(processedValue, showText)

        If barcodeImage IsNot Nothing Then
            ' The handler is only active from here on. An error raised earlier in this method goes
            ' back to the caller, whose Resume Next skips the whole call.
            On Error GoTo InsertFailed

            ' Clears the cell's text so that only the picture occupies it. This also clears any
            ' caption that an earlier barcode wrote into this cell.
            cell.Value = ""

            Dim shapes As Microsoft.Office.Interop.Excel.Shapes = cell.Worksheet.Shapes

            ' GetTempFileName creates an empty file. Appending .png gives a second path for the
            ' image, and both files are deleted below and in the failure handler.
            Dim tempBasePath As String = System.IO.Path.GetTempFileName()
            Dim tempFilePath As String = tempBasePath & ".png"
            barcodeImage.Save(tempFilePath, System.Drawing.Imaging.ImageFormat.Png)

            ' The picture is embedded rather than linked (msoFalse, msoCTrue), which is why the
            ' temporary file can be deleted straight after. Width and height are converted
            ' from pixels to points at 0.75, as in AutoFitCellToBarcode.
            Dim insertedShape As Microsoft.Office.Interop.Excel.Shape = shapes.AddPicture(tempFilePath, MsoTriState.msoFalse, MsoTriState.msoCTrue, 0, 0, CSng(barcodeWidth * 0.75), CSng(barcodeHeight * 0.75))

            ' The row and column are resized before the picture is placed, so its position is
            ' taken from the cell after resizing.
            AutoFitCellToBarcode(cell, barcodeWidth, barcodeHeight)

            ' Puts the picture 2 points inside the cell's top-left corner rather than centring it.
            insertedShape.Left = cell.Left + 2
            insertedShape.Top = cell.Top + 2

            System.IO.File.Delete(tempFilePath)
            System.IO.File.Delete(tempBasePath)

            If showText Then

                ' The caption goes into the cell directly below and replaces its content. If that
                ' cell is itself a later destination, inserting its own barcode clears the caption
                ' again.
                Dim textCell As Range = cell.Offset(1, 0)

                If currentIndex < totalCount - 1 Then

                    textCell.Value = processedValue
                    textCell.Font.Name = "Arial"
                    textCell.Font.Size = 8
                    textCell.Font.Bold = False
                    textCell.HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
                    textCell.VerticalAlignment = Microsoft.Office.Interop.Excel.XlVAlign.xlVAlignCenter

                    ' Math.Max keeps a row that is already taller than 20 points, such as one
                    ' resized for a barcode.
                    textCell.RowHeight = Math.Max(20, textCell.RowHeight)

                    textCell.ColumnWidth = cell.ColumnWidth
                End If
            End If

            barcodeImage.Dispose()
            Return

' Reached when embedding or sizing raises. File.Delete does not raise for a path that does not
' exist, so both deletes are harmless if the PNG was never written.
InsertFailed:
            If tempBasePath IsNot Nothing Then
                System.IO.File.Delete(tempFilePath)
                System.IO.File.Delete(tempBasePath)
            End If
            ' Writes the type and value as text, for example "Code128: ABC-42", so the data still
            ' shows even though no picture was placed.
            cell.Value = selectedBarcodeType & ": " & processedValue
            cell.Font.Name = "Courier New"
            cell.Font.Size = 8

            If barcodeImage IsNot Nothing Then
                barcodeImage.Dispose()
            End If
        Else
            ' Reached when GenerateZXingBarcode returns Nothing, which it does for any error
            ' inside ZXing.
            Dim errorMessage As String = "Barcode generation failed for " & selectedBarcodeType
            Select Case selectedBarcodeType
                Case "EAN13"
                    errorMessage = "EAN-13 generation failed (needs 12-13 digits)"
                Case "EAN8"
                    errorMessage = "EAN-8 generation failed (needs 7-8 digits)"
                Case "UPCA"
                    errorMessage = "UPC-A generation failed (needs 11-12 digits)"
                Case "UPCE"
                    errorMessage = "UPC-E generation failed (needs 6-8 digits)"
            End Select

            ' For example, EAN13 with "12345" in DoNotVerify mode writes "EAN-13 generation failed
            ' (needs 12-13 digits): 12345 (Length: 5)" in red.
            cell.Value = errorMessage & ": " & processedValue & " (Length: " & processedValue.Length & ")"
            cell.Font.Name = "Arial"
            cell.Font.Size = 8
            ' The red font stays on the cell, so any later value written there will also be red
            ' unless the colour is reset.
            cell.Font.Color = RGB(255, 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Code128, QRCode and any other type without a case return the trimmed text unchanged. The
    ''' retail types strip everything except digits and handle a wrong length according to
    ''' validationMode: RepairInvalid pads or truncates, ShowBlankForInvalid returns "", and
    ''' DoNotVerify passes the length through. They then append a computed check digit when it is
    ''' missing.
    ''' </summary>
    Private Function ValidateAndProcessData(value As String) As String
        Dim processedValue As String = value.Trim()

        Select Case selectedBarcodeType

            Case "EAN13"

                ' For example, "590-1234-12345" becomes "590123412345", which is 12 digits, and
                ' then 5901234123457 after the check digit is added.
                processedValue = Regex.Replace(processedValue, "[^0-9]", "")

                ' RepairInvalid pads "12345" to "000000012345" and cuts 15 digits down to their
                ' first 12. A length of exactly 13 counts as valid and is not repaired.
                If processedValue.Length <> 12 And processedValue.Length <> 13 Then
                    If validationMode = "RepairInvalid" Then
                        If processedValue.Length > 13 Then
                            processedValue = processedValue.Substring(0, 12)
                        Else
                            processedValue = processedValue.PadLeft(12, "0"c)
                        End If
                    ElseIf validationMode = "ShowBlankForInvalid" Then
                        Return ""
                    End If
                End If

                ' A 13-digit value is passed on as entered; its last digit is not recomputed here.
                If processedValue.Length = 12 Then
                    processedValue = processedValue & CalculateEAN13CheckDigit(processedValue)
                End If

            Case "EAN8"

                processedValue = Regex.Replace(processedValue, "[^0-9]", "")

                ' Repair pads a short value to 7 digits, and cuts more than 8 digits down to the
                ' first 7; 7 or 8 digits are accepted as they are.
                If processedValue.Length <> 7 And processedValue.Length <> 8 Then
                    If validationMode = "RepairInvalid" Then
                        If processedValue.Length > 8 Then
                            processedValue = processedValue.Substring(0, 7)
                        Else
                            processedValue = processedValue.PadLeft(7, "0"c)
                        End If
                    ElseIf validationMode = "ShowBlankForInvalid" Then
                        Return ""
                    End If
                End If

                ' For example, "9638507" gets check digit 4 and becomes 96385074.
                If processedValue.Length = 7 Then
                    processedValue = processedValue & CalculateEAN8CheckDigit(processedValue)
                End If

            Case "UPCA"

                processedValue = Regex.Replace(processedValue, "[^0-9]", "")

                ' Repair pads a short value to 11 digits, and cuts more than 12 digits down to the
                ' first 11; 11 or 12 digits are accepted as they are.
                If processedValue.Length <> 11 And processedValue.Length <> 12 Then
                    If validationMode = "RepairInvalid" Then
                        If processedValue.Length > 12 Then
                            processedValue = processedValue.Substring(0, 11)
                        Else
                            processedValue = processedValue.PadLeft(11, "0"c)
                        End If
                    ElseIf validationMode = "ShowBlankForInvalid" Then
                        Return ""
                    End If
                End If

                ' For example, "03600029145" gets check digit 2 and becomes 036000291452.
                If processedValue.Length = 11 Then
                    processedValue = processedValue & CalculateUPCACheckDigit(processedValue)
                End If

            Case "UPCE"

                processedValue = Regex.Replace(processedValue, "[^0-9]", "")

                ' Lengths 6, 7 and 8 are accepted. Repair cuts more than 8 digits down to the
                ' first 6 and pads shorter values to 6.
                If processedValue.Length <> 6 And processedValue.Length <> 7 And processedValue.Length <> 8 Then
                    If validationMode = "RepairInvalid" Then
                        If processedValue.Length > 8 Then
                            processedValue = processedValue.Substring(0, 6)
                        Else
                            processedValue = processedValue.PadLeft(6, "0"c)
                        End If
                    ElseIf validationMode = "ShowBlankForInvalid" Then
                        Return ""
                    End If
                End If

                ' Six digits are treated as the body. The check digit comes from the UPC-A
                ' expansion, and the result gains a leading number-system 0. For example, "425261"
                ' expands to 04210000526, whose check digit is 4, giving "04252614".
                If processedValue.Length = 6 Then

                    Dim upcaCode As String = ExpandUPCEToUPCA(processedValue)
                    Dim checkDigit As String = CalculateUPCACheckDigit(upcaCode.Substring(0, 11))
                    processedValue = "0" & processedValue & checkDigit

                ElseIf processedValue.Length = 7 Then

                    ' Seven digits starting with 0 are read as number system plus body, and only
                    ' the check digit is added.
                    If processedValue(0) = "0"c Then
                        Dim upcaCode As String = ExpandUPCEToUPCA(processedValue.Substring(1))
                        Dim checkDigit As String = CalculateUPCACheckDigit(upcaCode.Substring(0, 11))
                        processedValue = processedValue & checkDigit
                    Else

                        ' A 7-digit value with another leading digit is repaired by keeping its
                        ' first six digits behind a 0. For example, "1234567" becomes "0123456"
                        ' plus its check digit. In DoNotVerify mode it passes through unchanged.
                        If validationMode = "RepairInvalid" Then
                            processedValue = "0" & processedValue.Substring(0, 6)
                            Dim upcaCode As String = ExpandUPCEToUPCA(processedValue.Substring(1))
                            Dim checkDigit As String = CalculateUPCACheckDigit(upcaCode.Substring(0, 11))
                            processedValue = processedValue & checkDigit
                        ElseIf validationMode = "ShowBlankForInvalid" Then
                            Return ""
                        End If
                    End If

                ElseIf processedValue.Length = 8 Then

                    ' An 8-digit value starting with 0 is passed on as entered. Otherwise, repair
                    ' drops both the first and the last digit and recomputes: "12345678" becomes
                    ' "0234567" plus a new check digit.
                    If processedValue(0) <> "0"c Then
                        If validationMode = "RepairInvalid" Then
                            processedValue = "0" & processedValue.Substring(1, 6)
                            Dim upcaCode As String = ExpandUPCEToUPCA(processedValue.Substring(1, 6))
                            Dim checkDigit As String = CalculateUPCACheckDigit(upcaCode.Substring(0, 11))
                            processedValue = processedValue.Substring(0, 7) & checkDigit
                        ElseIf validationMode = "ShowBlankForInvalid" Then
                            Return ""
                        End If
                    End If

                End If

        End Select

        Return processedValue
    End Function

    ''' <summary>
    ''' Weights the 12 digits 1, 3, 1, 3, ... from the left. For 590123412345 the sum is 83, and (10
    ''' - 3) Mod 10 gives 7.
    ''' </summary>
    Private Function CalculateEAN13CheckDigit(code12 As String) As String
        Dim sum As Integer = 0
        Dim i As Integer
        For i = 0 To 11
            Dim digit As Integer = CInt(code12(i).ToString())
            If i Mod 2 = 0 Then
                sum += digit * 1
            Else
                sum += digit * 3
            End If
        Next
        ' The outer Mod 10 turns a remainder of 0 into check digit 0 instead of 10. For example, a
        ' sum of 80 gives (10 - 0) Mod 10 = 0.
        Dim checkDigit As Integer = (10 - (sum Mod 10)) Mod 10
        Return checkDigit.ToString()
    End Function

    ''' <summary>
    ''' Weights the 7 digits 3, 1, 3, ... from the left. For 9638507 the sum is 86, so the check
    ''' digit is 4.
    ''' </summary>
    Private Function CalculateEAN8CheckDigit(code7 As String) As String
        Dim sum As Integer = 0
        Dim i As Integer
        For i = 0 To 6
            Dim digit As Integer = CInt(code7(i).ToString())
            If i Mod 2 = 0 Then
                sum += digit * 3
            Else
                sum += digit * 1
            End If
        Next
        Dim checkDigit As Integer = (10 - (sum Mod 10)) Mod 10
        Return checkDigit.ToString()
    End Function

    ''' <summary>
    ''' Weights the 11 digits 3, 1, 3, ... from the left. For 03600029145 the sum is 58, so the
    ''' check digit is 2.
    ''' </summary>
    Private Function CalculateUPCACheckDigit(code11 As String) As String
        Dim sum As Integer = 0
        Dim i As Integer
        For i = 0 To 10
            Dim digit As Integer = CInt(code11(i).ToString())
            If i Mod 2 = 0 Then
                sum += digit * 3
            Else
                sum += digit * 1
            End If
        Next
        Dim checkDigit As Integer = (10 - (sum Mod 10)) Mod 10
        Return checkDigit.ToString()
    End Function

    ''' <summary>
    ''' Builds the 11-digit UPC-A body, number system 0 plus ten digits, from a six-digit UPC-E
    ''' body. The sixth digit decides where the run of zeros is inserted. A body of any other length
    ''' gives eleven zeros.
    ''' </summary>
    Private Function ExpandUPCEToUPCA(upceCode As String) As String
        On Error Resume Next
        If upceCode.Length <> 6 Then
            Return "00000000000"
        End If
        Dim lastDigit As Integer = CInt(upceCode(5).ToString())
        Dim upcaCode As String = "0"
        ' Examples: 425261 ends in 1 and gives 0 42 1 0000 526; 123453 gives 0 123 00000 45;
        ' 123454 gives 0 1234 00000 5; 123457 gives 0 12345 0000 7.
        Select Case lastDigit
            Case 0, 1, 2
                upcaCode &= upceCode.Substring(0, 2) & lastDigit & "0000" & upceCode.Substring(2, 3)
            Case 3
                upcaCode &= upceCode.Substring(0, 3) & "00000" & upceCode.Substring(3, 2)
            Case 4
                upcaCode &= upceCode.Substring(0, 4) & "00000" & upceCode.Substring(4, 1)
            Case 5, 6, 7, 8, 9
                upcaCode &= upceCode.Substring(0, 5) & "0000" & lastDigit
        End Select
        Return upcaCode
    End Function

    ''' <summary>
    ''' Runs ValidateAndProcessData as if testType were selected, then restores the previous type.
    ''' The result also depends on the current validationMode, which is not swapped.
    ''' </summary>
    Private Function TestValidation(testValue As String, testType As String) As String

        Dim originalType As String = selectedBarcodeType
        selectedBarcodeType = testType
        Dim result As String = ValidateAndProcessData(testValue)

        selectedBarcodeType = originalType
        Return result
    End Function

    ''' <summary>
    ''' Pixel sizes are converted to points at 0.75 (72/96), and column width in characters is
    ''' approximated as points / 5.25 (a character is 7 pixels). With 150 x 50 this gives 112.5 x
    ''' 37.5 points. The row becomes 52.5, then rises to the 60 minimum, and the column becomes
    ''' (112.5 + 10) / 5.25 = 23.3, wide enough for the picture. QR codes
    ''' get a square cell of the larger side plus 20 and skip the minimums. The whole row and column
    ''' are resized, so neighbouring cells change too.
    ''' </summary>
    Private Sub AutoFitCellToBarcode(cell As Range, width As Integer, height As Integer)
        On Error Resume Next

        Dim pointWidth As Double = CDbl(width) * 0.75
        Dim pointHeight As Double = CDbl(height) * 0.75

        Dim paddingHeight As Double = 15
        Dim paddingWidth As Double = 10

        cell.EntireRow.RowHeight = pointHeight + paddingHeight

        Dim columnChars As Double = (pointWidth + paddingWidth) / 5.25
        cell.EntireColumn.ColumnWidth = columnChars

        ' With the default 150 x 50 pixels, a QR cell becomes 112.5 + 20 = 132.5 points high and
        ' 132.5 / 5.25, about 25.2 characters, wide.
        If selectedBarcodeType = "QRCode" Then
            Dim dimension As Double = Math.Max(pointHeight, pointWidth) + 20
            cell.EntireRow.RowHeight = dimension
            cell.EntireColumn.ColumnWidth = dimension / 5.25
        End If

        ' For example, 80 x 20 pixels is 60 x 15 points, which gives a 30-point row raised to 60,
        ' and a column of (60 + 10) / 5.25, about 13.3, raised to 15.
        If selectedBarcodeType <> "QRCode" Then

            If cell.EntireRow.RowHeight < 60 Then
                cell.EntireRow.RowHeight = 60
            End If

            If cell.EntireColumn.ColumnWidth < 15 Then
                cell.EntireColumn.ColumnWidth = 15
            End If
        End If
    End Sub

    ''' <summary>
    ''' Centres the shape on the cell using the given sizes as point offsets, then pulls it back
    ''' inside the cell using the shape's real size. The right and bottom checks run last, so they
    ''' win when the shape is larger than the cell. For a cell at Left 100 that is 50 wide, with
    ''' width 150 and a 112.5-point shape, Left goes 50, then 102, then 150 - 112.5 - 2 = 35.5.
    ''' </summary>
    Private Sub CenterBarcodeInCell(shape As Microsoft.Office.Interop.Excel.Shape, cell As Range, barcodeWidth As Integer, barcodeHeight As Integer)
        On Error Resume Next

        Dim centerX As Double = cell.Left + (cell.Width / 2)
        Dim centerY As Double = cell.Top + (cell.Height / 2)

        Dim barcodeLeft As Double = centerX - (barcodeWidth / 2)
        Dim barcodeTop As Double = centerY - (barcodeHeight / 2)

        shape.Left = barcodeLeft
        shape.Top = barcodeTop

        If shape.Left < cell.Left Then
            shape.Left = cell.Left + 2
        End If

        If shape.Top < cell.Top Then
            shape.Top = cell.Top + 2
        End If

        If shape.Left + shape.Width > cell.Left + cell.Width Then
            shape.Left = cell.Left + cell.Width - shape.Width - 2
        End If

        If shape.Top + shape.Height > cell.Top + cell.Height Then
            shape.Top = cell.Top + cell.Height - shape.Height - 2
        End If
    End Sub

    ''' <summary>
    ''' Maps the selected type to a ZXing format and renders value at the configured pixel size. It
    ''' returns Nothing on any error, which InsertBarcodeIntoCell reports in the cell.
    ''' </summary>
    Private Function GenerateZXingBarcode(value As String, includeText As Boolean) As Bitmap
        On Error GoTo ErrorHandler

        Dim writer As New ZXing.BarcodeWriter()

        ' Set barcode format
        Select Case selectedBarcodeType
            Case "Code128"
                writer.Format = BarcodeFormat.CODE_128
            Case "EAN13"
                writer.Format = BarcodeFormat.EAN_13
            Case "EAN8"
                writer.Format = BarcodeFormat.EAN_8
            Case "UPCA"
                writer.Format = BarcodeFormat.UPC_A
            Case "UPCE"
                writer.Format = BarcodeFormat.UPC_E
            Case "QRCode"
                writer.Format = BarcodeFormat.QR_CODE
            ' Unrecognised type names render as Code 128.
            Case Else
                writer.Format = BarcodeFormat.CODE_128
        End Select

        ' Width and height are the same pixel values that InsertBarcodeIntoCell converts to points
        ' for the picture and the cell. Margin adds blank space around the symbol inside the
        ' image.
        writer.Options = New ZXing.Common.EncodingOptions() With {
            .Width = barcodeWidth,
            .Height = barcodeHeight,
            .Margin = 10
        }

        ' PureBarcode asks ZXing to draw only the symbol without the human-readable text, so the
        ' printed digits in the image follow the show-text box just as the caption cell does.
        If Not includeText Then
            writer.Options.PureBarcode = True
        End If

        If selectedBarcodeType = "QRCode" Then
            ' Medium error correction, and UTF-8 so that text outside ASCII can be encoded. The
            ' hints are added to a freshly created options object, so the keys are not already
            ' present.
            writer.Options.Hints.Add(ZXing.EncodeHintType.ERROR_CORRECTION, ZXing.QrCode.Internal.ErrorCorrectionLevel.M)
            writer.Options.Hints.Add(ZXing.EncodeHintType.CHARACTER_SET, "UTF-8")
        End If

        Return writer.Write(value)

ErrorHandler:
        Return Nothing
    End Function

    ''' <summary>
    ''' Reads the typed settings, each with a default for a missing value, and pushes them into the
    ''' controls. A missing key changes nothing. Load then runs LoadRememberedSettings, whose
    ''' per-control values replace what is set here.
    ''' </summary>
    Private Sub LoadSettings()
        On Error Resume Next
        Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\Barcode", False)
        If key IsNot Nothing Then
            selectedBarcodeType = key.GetValue("BarcodeType", "Code128").ToString()
            barcodeWidth = CInt(key.GetValue("Width", 150))
            barcodeHeight = CInt(key.GetValue("Height", 50))
            showBarcodeText = CBool(key.GetValue("ShowText", True))
            validationMode = key.GetValue("ValidationMode", "DoNotVerify").ToString()

            ' Matched by text, so a stored type that is not in the list leaves the combo selection
            ' unchanged.
            For i As Integer = 0 To cmbBarcodeType.Items.Count - 1
                If cmbBarcodeType.Items(i).ToString() = selectedBarcodeType Then
                    cmbBarcodeType.SelectedIndex = i
                    Exit For
                End If
            Next

            ' A value outside a NumericUpDown's Minimum to Maximum range raises, and Resume Next
            ' leaves that control as it was.
            nudWidth.Value = barcodeWidth
            nudHeight.Value = barcodeHeight
            chkShowText.Checked = showBarcodeText

            Select Case validationMode
                Case "RepairInvalid"
                    rbRepairInvalid.Checked = True
                Case "ShowBlankForInvalid"
                    rbShowBlank.Checked = True
                Case Else
                    rbDoNotVerify.Checked = True
            End Select

            key.Close()
        End If
    End Sub

    ''' <summary>
    ''' CreateSubKey opens the key if it exists and creates it otherwise, so the same value names
    ''' are overwritten on each save.
    ''' </summary>
    Private Sub SaveSettings()
        On Error Resume Next
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\Barcode")
        key.SetValue("BarcodeType", selectedBarcodeType)
        key.SetValue("Width", barcodeWidth)
        key.SetValue("Height", barcodeHeight)
        ' A Boolean is stored as the text True or False, which CBool in LoadSettings reads back.
        key.SetValue("ShowText", showBarcodeText)
        key.SetValue("ValidationMode", validationMode)
        key.Close()
    End Sub

    ''' <summary>
    ''' Opens Excel's InputBox with type 8, which returns a Range. It is prefilled with the current
    ''' address in absolute form and the workbook's reference style, or with the current selection
    ''' when the box is empty. Cancelling returns False instead of a Range, and the assignment error
    ''' jumps to L0 with the text box unchanged.
    ''' </summary>
    Private Sub btnselect1_Click(sender As Object, e As EventArgs) Handles btnselect1.Click
        On Error GoTo L0

        Dim MyRange As Microsoft.Office.Interop.Excel.Range
        MyRange = Globals.ThisAddIn.Application.Selection
        If txtSourceRange.Text <> "" Then
            Dim current As String
            current = txtSourceRange.Text
            current = Globals.ThisAddIn.Application.Range(current).Address(True, True, Globals.ThisAddIn.Application.ReferenceStyle)
            MyRange = Globals.ThisAddIn.Application.InputBox("Range", "Dose for Excel", current, , , , , 8)
        Else
            MyRange = Globals.ThisAddIn.Application.InputBox("Range", "Dose for Excel", MyRange.Address(True, True, Globals.ThisAddIn.Application.ReferenceStyle), , , , , 8)
        End If
        ' Writes a relative A1-style address, and the external flag includes the workbook and
        ' sheet name in it.
        txtSourceRange.Text = MyRange.Address(0, 0, XlReferenceStyle.xlA1, True)
L0:
    End Sub

    ''' <summary>
    ''' Works the same way as the source picker, but fills the destination box.
    ''' </summary>
    Private Sub btnselect_Click(sender As Object, e As EventArgs) Handles btnselect.Click
        On Error GoTo L0

        Dim MyRange As Microsoft.Office.Interop.Excel.Range
        MyRange = Globals.ThisAddIn.Application.Selection
        If txtDestinationRange.Text <> "" Then
            Dim current As String
            current = txtDestinationRange.Text
            current = Globals.ThisAddIn.Application.Range(current).Address(True, True, Globals.ThisAddIn.Application.ReferenceStyle)
            MyRange = Globals.ThisAddIn.Application.InputBox("Result Range", "Dose for Excel", current, , , , , 8)
        Else
            MyRange = Globals.ThisAddIn.Application.InputBox("Result Range", "Dose for Excel", MyRange.Address(True, True, Globals.ThisAddIn.Application.ReferenceStyle), , , , , 8)
        End If
        txtDestinationRange.Text = MyRange.Address(0, 0, XlReferenceStyle.xlA1, True)
L0:
    End Sub

    Private Sub btnslide_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles btnslide.MouseDown
        On Error Resume Next

        ' Only a left click opens the settings menu, at the point that was clicked.
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            ContextMenuStrip1.Show(btnslide, e.Location)
        End If
    End Sub

    ''' <summary>
    ''' Writes each control's state under a value named after the form plus the control. Combos
    ''' store their index as text, check boxes and radio buttons store True or False, text boxes
    ''' store their text, and NumericUpDowns store their value. Only direct children of the form and
    ''' children of its group boxes are covered.
    ''' </summary>
    Private Sub RememberMySettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        On Error Resume Next

        ' Creating and then reopening the key makes sure it exists before the SetValue calls,
        ' which address it by full path.
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DDF").Close()
        Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True).Close()
        For Each c As System.Windows.Forms.Control In Me.Controls
            If TypeOf c Is System.Windows.Forms.GroupBox Then
                For Each cb As System.Windows.Forms.ComboBox In c.Controls.OfType(Of System.Windows.Forms.ComboBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & cb.Name, CStr(cb.SelectedIndex))
                Next
                For Each chk As System.Windows.Forms.CheckBox In c.Controls.OfType(Of System.Windows.Forms.CheckBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chk.Name, chk.Checked)
                Next
                For Each rb As System.Windows.Forms.RadioButton In c.Controls.OfType(Of System.Windows.Forms.RadioButton)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rb.Name, rb.Checked)
                Next
                For Each txt As System.Windows.Forms.TextBox In c.Controls.OfType(Of System.Windows.Forms.TextBox)()
                    ' For the box named txtview, the name of its background colour is saved
                    ' instead of its text.
                    If txt.Name <> "txtview" Then
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txt.Name, txt.Text)
                    Else
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txt.Name, txt.BackColor.Name)
                    End If
                Next
                For Each txt As System.Windows.Forms.NumericUpDown In c.Controls.OfType(Of System.Windows.Forms.NumericUpDown)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txt.Name, txt.Value)
                Next
            End If
            ' Each time a top-level combo is met, all top-level combos are written again. The
            ' stored values are the same, only written more than once.
            If TypeOf c Is System.Windows.Forms.ComboBox Then
                For Each cb As System.Windows.Forms.ComboBox In Me.Controls.OfType(Of System.Windows.Forms.ComboBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & cb.Name, CStr(cb.SelectedIndex))
                Next
            End If
            If TypeOf c Is System.Windows.Forms.CheckBox Then
                For Each chk As System.Windows.Forms.CheckBox In Me.Controls.OfType(Of System.Windows.Forms.CheckBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chk.Name, chk.Checked)
                Next
            End If
            If TypeOf c Is System.Windows.Forms.RadioButton Then
                For Each rb As System.Windows.Forms.RadioButton In Me.Controls.OfType(Of System.Windows.Forms.RadioButton)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rb.Name, rb.Checked)
                Next
            End If
            If TypeOf c Is System.Windows.Forms.TextBox Then
                For Each txt As System.Windows.Forms.TextBox In Me.Controls.OfType(Of System.Windows.Forms.TextBox)()
                    If txt.Name <> "txtview" Then
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txt.Name, txt.Text)
                    Else
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txt.Name, txt.BackColor.Name)
                    End If
                Next
            End If
            If TypeOf c Is System.Windows.Forms.NumericUpDown Then
                For Each txt As System.Windows.Forms.NumericUpDown In Me.Controls.OfType(Of System.Windows.Forms.NumericUpDown)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txt.Name, txt.Value)
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Puts the controls back to the same defaults as Load, then deletes their remembered values.
    ''' The key read by LoadSettings is not touched.
    ''' </summary>
    Private Sub ResetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetToolStripMenuItem.Click
        On Error Resume Next

        rbDoNotVerify.Checked = True
        chkShowText.Checked = True
        nudWidth.Value = 150
        nudHeight.Value = 50
        txtSourceRange.Text = Nothing
        txtDestinationRange.Text = Nothing
        cmbBarcodeType.SelectedIndex = 0

        ' DeleteValue raises for a value that was never stored, and the key is Nothing if it was
        ' never created. Resume Next carries on past both, so each control is tried regardless.
        For Each c As System.Windows.Forms.Control In Me.Controls
            If TypeOf c Is System.Windows.Forms.GroupBox Then
                For Each cb As System.Windows.Forms.Control In c.Controls.OfType(Of System.Windows.Forms.Control)()
                    Dim RegKey As Microsoft.Win32.RegistryKey
                    RegKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                    RegKey.DeleteValue(Me.Name & cb.Name)
                    RegKey.Close()
                Next
            End If
            For Each cb As System.Windows.Forms.Control In Me.Controls.OfType(Of System.Windows.Forms.Control)()
                Dim RegKey As Microsoft.Win32.RegistryKey
                RegKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                RegKey.DeleteValue(Me.Name & cb.Name)
                RegKey.Close()
            Next
        Next

    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        On Error Resume Next

        Navigate1("https://symetra.com/excel-insert-barcode/")
    End Sub

    ''' <summary>
    ''' Restores the per-control values written by the remember menu item. It runs after
    ''' LoadSettings, so it has the final say over the controls; btnGenerate_Click then reads from
    ''' those controls.
    ''' </summary>
    Private Sub LoadRememberedSettings()

        On Error Resume Next
        Dim RegKey As Microsoft.Win32.RegistryKey
        RegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)

        If RegKey IsNot Nothing Then

            ' A stored show-text entry that reads as empty is taken as missing saved state, and
            ' the form falls back to its defaults.
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "chkShowText", True) = "" Then

                rbDoNotVerify.Checked = True
                chkShowText.Checked = True
                nudWidth.Value = 150
                nudHeight.Value = 50
                txtSourceRange.Text = Nothing
                txtDestinationRange.Text = Nothing
                cmbBarcodeType.SelectedIndex = 0

            Else

                For Each c As System.Windows.Forms.Control In Me.Controls
                    If TypeOf c Is System.Windows.Forms.GroupBox Then
                        For Each cb As System.Windows.Forms.ComboBox In c.Controls.OfType(Of System.Windows.Forms.ComboBox)()
                            ' The index comes back as the text saved by the remember item; a
                            ' missing entry selects the first item.
                            cb.SelectedIndex = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & cb.Name, 0)
                        Next
                        For Each chk As System.Windows.Forms.CheckBox In c.Controls.OfType(Of System.Windows.Forms.CheckBox)()
                            chk.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chk.Name, True)
                        Next
                        For Each rb As System.Windows.Forms.RadioButton In c.Controls.OfType(Of System.Windows.Forms.RadioButton)()
                            ' Setting Checked to True on a radio button unchecks the others in the
                            ' same container, so the one whose stored value is True ends up
                            ' selected.
                            rb.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rb.Name, True)
                        Next
                        For Each txt As System.Windows.Forms.TextBox In c.Controls.OfType(Of System.Windows.Forms.TextBox)()
                            ' The source and destination boxes get their saved addresses back, or
                            ' become empty when none is stored.
                            txt.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txt.Name, "")
                        Next
                        For Each txt As System.Windows.Forms.NumericUpDown In c.Controls.OfType(Of System.Windows.Forms.NumericUpDown)()
                            ' A missing value defaults to the control's current value, so the
                            ' width and height set earlier stay as they are.
                            txt.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txt.Name, txt.Value)
                        Next
                    End If
                    If TypeOf c Is System.Windows.Forms.ComboBox Then
                        For Each cb As System.Windows.Forms.ComboBox In Me.Controls.OfType(Of System.Windows.Forms.ComboBox)()
                            cb.SelectedIndex = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & cb.Name, 0)
                        Next
                    End If
                    If TypeOf c Is System.Windows.Forms.CheckBox Then
                        For Each chk As System.Windows.Forms.CheckBox In Me.Controls.OfType(Of System.Windows.Forms.CheckBox)()
                            chk.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chk.Name, True)
                        Next
                    End If
                    If TypeOf c Is System.Windows.Forms.RadioButton Then
                        For Each rb As System.Windows.Forms.RadioButton In Me.Controls.OfType(Of System.Windows.Forms.RadioButton)()
                            rb.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rb.Name, True)
                        Next
                    End If
                    If TypeOf c Is System.Windows.Forms.TextBox Then
                        For Each txt As System.Windows.Forms.TextBox In Me.Controls.OfType(Of System.Windows.Forms.TextBox)()
                            txt.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txt.Name, "")
                        Next
                    End If
                    If TypeOf c Is System.Windows.Forms.NumericUpDown Then
                        For Each txt As System.Windows.Forms.NumericUpDown In Me.Controls.OfType(Of System.Windows.Forms.NumericUpDown)()
                            txt.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txt.Name, txt.Value)
                        Next
                    End If
                Next
            End If
            ' The key was opened only to test that it exists; every read above uses the full
            ' registry path.
            RegKey.Close()
        End If

    End Sub


End Class
