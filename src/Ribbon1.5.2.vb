' Ribbon button handlers for the active worksheet: a crosshair highlight of the selected cell's
' row and column, toggle and refresh of that highlight, filtering by the active cell's value,
' clearing that filter, and two custom task panes. Every handler runs under On Error Resume Next
' and first checks the shared reading_layout flag, showing frmregister modally instead of acting
' when it is False. The highlight relies on conditional-format rules marked by the always-true
' formula "=ROW()>0", which the next click finds and deletes. Pane handlers share
' CTP_dock_position and keep one pane each in CTP_comments and CTP_importfilesnames.
Imports Microsoft.Office.Tools.Ribbon
Imports System.Data
Imports Microsoft.Office.Core
Imports MySql.Data.MySqlClient
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.Devices
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class Ribbon1
    Inherits RibbonBase

    Public Sub btnreadinglayout_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister
            f.ShowDialog()
        Else
            Dim ws As Excel.Worksheet = Globals.ThisAddIn.Application.ActiveSheet
            readinglayout_prev = ws.Cells

            ' Walks backwards because deleting a rule renumbers the rules after it; only rules
            ' carrying the marker formula are removed, so other conditional formats on the sheet
            ' survive.
            For i As Integer = readinglayout_prev.FormatConditions.Count To 1 Step -1
                Dim c As Microsoft.Office.Interop.Excel.FormatCondition = readinglayout_prev.FormatConditions(i)
                If c.Type = Microsoft.Office.Interop.Excel.XlFormatConditionType.xlExpression And c.Formula1 = "=ROW()>0" Then
                    c.Delete()
                End If
            Next

            ' When the button is unchecked, only the removal above runs, which switches the
            ' highlight off.
            If Globals.Ribbons.Ribbon1.btnreadinglayout.Checked = True Then
                Dim rngcurrentrow As Excel.Range = ws.Range(Globals.ThisAddIn.Application.ActiveWindow.Selection.address)

                Dim celladdress As String
                With rngcurrentrow
                    If .Count = 1 Then
                        ' Builds the cell, its row and its column, e.g. $C$5 gives
                        ' InStr(2,"$C$5","$")=3, Left(...,2)="$C", so "$C$5,5:5,$C:$C"; for a
                        ' multi-cell selection celladdress stays unset and the later calls fail
                        ' silently.
                        celladdress = .Address(ReferenceStyle:=Excel.XlReferenceStyle.xlA1) & "," & .Row & ":" & .Row & "," & Left(.Address(ReferenceStyle:=Excel.XlReferenceStyle.xlA1), InStr(2, .Address(ReferenceStyle:=Excel.XlReferenceStyle.xlA1), "$") - 1) & ":" & Left(.Address(ReferenceStyle:=Excel.XlReferenceStyle.xlA1), InStr(2, .Address(ReferenceStyle:=Excel.XlReferenceStyle.xlA1), "$") - 1)
                    End If
                End With
                Dim fc1 As Excel.FormatCondition = ws.Range(celladdress).FormatConditions.Add(Excel.XlFormatConditionType.xlExpression, Formula1:="=ROW()>0")

                With fc1
                    If cHighlightCrossBackcolor1 = 1 Then
                        ' Under On Error Resume Next a failing parse is skipped, so whichever of
                        ' the two forms of the stored value parses last is the colour kept.
                        .Interior.Color = System.Drawing.ColorTranslator.FromHtml("#" & txtHighlightCrossBackcolor1)
                        .Interior.Color = System.Drawing.ColorTranslator.FromHtml(txtHighlightCrossBackcolor1)
                    End If
                    If cHighlightCrossFontcolor1 = 1 Then
                        .Font.Color = System.Drawing.ColorTranslator.FromHtml("#" & txtHighlightCrossFontcolor1)
                        .Font.Color = System.Drawing.ColorTranslator.FromHtml(txtHighlightCrossFontcolor1)
                    End If
                End With
                ' The crosshair rule goes to the top before the cell rule is added, so the cell
                ' rule raised next ends above it.
                fc1.SetFirstPriority()

                ' Added on the selected cell alone and raised to first priority, so its colours
                ' override the crosshair on that cell; without stored settings it defaults to
                ' light sky blue with red text.
                Dim fc As Excel.FormatCondition = rngcurrentrow.FormatConditions.Add(Excel.XlFormatConditionType.xlExpression, Formula1:="=ROW()>0")

                With fc
                    If cHighlightCellBackcolor1 = 1 Then
                        .Interior.Color = System.Drawing.ColorTranslator.FromHtml("#" & txtHighlightCellBackcolor1)
                        .Interior.Color = System.Drawing.ColorTranslator.FromHtml(txtHighlightCellBackcolor1)
                    Else
                        .Interior.Color = System.Drawing.Color.LightSkyBlue
                    End If
                    If cHighlightCellFontcolor1 = 1 Then
                        .Font.Color = System.Drawing.ColorTranslator.FromHtml("#" & txtHighlightCellFontcolor1)
                        .Font.Color = System.Drawing.ColorTranslator.FromHtml(txtHighlightCellFontcolor1)
                    Else
                        .Font.Color = System.Drawing.Color.Red
                    End If
                End With
                fc.SetFirstPriority()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Flips the button's checked state and reruns the click handler, so code outside the ribbon
    ''' can toggle the highlight.
    ''' </summary>
    Public Sub btnreadinglayout_Click1()
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister
            f.ShowDialog()
        Else
            Dim ws As Excel.Worksheet = Globals.ThisAddIn.Application.ActiveSheet

            If Globals.Ribbons.Ribbon1.btnreadinglayout.Checked = True Then
                Globals.Ribbons.Ribbon1.btnreadinglayout.Checked = False
            Else
                Globals.Ribbons.Ribbon1.btnreadinglayout.Checked = True
            End If
            Globals.Ribbons.Ribbon1.btnreadinglayout_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub btncommentsassistant_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister
            f.ShowDialog()
        Else
            ' A missing registry value returns Nothing, which converts to 0 and selects the
            ' fallback width below.
            Dim w As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCcomments", Nothing)
            Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlWait
            ' Each click replaces the previous pane with a new one.
            If CTP_comments IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_comments)
            CTP_comments = Globals.ThisAddIn.CustomTaskPanes.Add(New UCcomments, " ")
            ' The pane stays hidden while width and dock position are set, then is shown once.
            CTP_comments.Visible = False
            ' Fallback width is the label width plus one twenty-third of it, e.g. 230 gives 240.
            CTP_comments.Width = IIf(w > 0, w, UCcomments.f.Label3.Width + UCcomments.f.Label3.Width / 23)
            CTP_comments.DockPosition = CTP_dock_position
            CTP_comments.Visible = True
            Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
        End If
    End Sub

    Private Sub btnfilter_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister
            f.ShowDialog()
        Else
            Dim ws As Excel.Worksheet = Globals.ThisAddIn.Application.ActiveSheet

            Dim autofiltermode As Boolean
            ' The Boolean receives True here; it is cleared only if a temporary header is written.
            autofiltermode = 1
            Dim ultimariga As Long = ws.Cells(ws.Rows.Count, 1).End(Excel.XlDirection.xlUp).Row
            Dim ultimacolonna As Long = ws.Cells(1, ws.Columns.Count).End(Excel.XlDirection.xlToLeft).Column
            ' AutoFilter needs a header in A1; an empty A1 gets a placeholder that is removed
            ' again after filtering.
            If ws.Range("A1").Value Is Nothing Then
                ws.Range("A1").Value = "Autofilter"
                autofiltermode = 0
            End If
            ' Spans A1 to the last row and column of the used range, so column numbers equal field
            ' numbers and the active cell's column can be passed directly as Field.
            Dim rngcurrentrow As Excel.Range = ws.Range("A1", ws.Cells(ws.UsedRange.Rows(ws.UsedRange.Rows.Count).Row, ws.UsedRange.Columns(ws.UsedRange.Columns.Count).column).address)
            ' Filters that column to the active cell's value.
            rngcurrentrow.AutoFilter(Field:=Globals.ThisAddIn.Application.ActiveCell.Column, Criteria1:=Globals.ThisAddIn.Application.ActiveCell.Value, Operator:=Excel.XlAutoFilterOperator.xlFilterValues)
            If autofiltermode = 0 Then
                ws.Range("A1").Value = Nothing
            End If
        End If
    End Sub

    Private Sub btnclear_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister
            f.ShowDialog()
        Else
            Dim ws As Excel.Worksheet = Globals.ThisAddIn.Application.ActiveSheet
            ' ShowAllData is attempted only when an AutoFilter exists; with no filter applied the
            ' error it raises is skipped.
            If ws.AutoFilterMode = True Then
                ws.ShowAllData()
            End If
        End If
    End Sub

    Private Sub btnimportfilesnames_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister
            f.ShowDialog()
        Else
            ' Same pane sequence as the comments pane, with its own registry width and pane
            ' variable.
            Dim w As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCimportfilesnames", Nothing)
            Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlWait
            If CTP_importfilesnames IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_importfilesnames)
            CTP_importfilesnames = Globals.ThisAddIn.CustomTaskPanes.Add(New UCimportfilesnames, " ")
            CTP_importfilesnames.Visible = False
            CTP_importfilesnames.Width = IIf(w > 0, w, UCimportfilesnames.f.Label3.Width + UCimportfilesnames.f.Label3.Width / 23)
            CTP_importfilesnames.DockPosition = CTP_dock_position
            CTP_importfilesnames.Visible = True
            Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
        End If
    End Sub

End Class
