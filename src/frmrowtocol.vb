' A form that shows a ListView of two-column rows, saves them to a fixed-width text file and
' prints them across pages. Printing runs through mnuprint_Click, which resets printRow and starts
' the job. PrintDocument1_PrintPage then draws rows from printRow, and when a page fills it stores
' the next row and asks for another page. Row 0 gets gray cells and later rows get blue and green
' cells, both on screen and on paper.
Imports System.Drawing.Printing
Imports System.IO

Public Class frmrowtocol
    ''' <summary>
    ''' Set to the current instance on Load, so it stays Nothing until the form has loaded.
    ''' </summary>
    Public Shared f As frmrowtocol
    ''' <summary>
    ''' Index of the first row not yet printed, carried from one PrintPage call to the next.
    ''' </summary>
    Private printRow As Integer

    Private Sub txtrowtocol_KeyPress(sender As Object, e As KeyPressEventArgs)
        e.Handled = True
    End Sub



    Private Sub mnuprint_Click(sender As Object, e As EventArgs) Handles mnuprint.Click
        PrintDocument1.PrinterSettings.Copies = 1
        printRow = 0
        PrintDocument1.Print()
    End Sub

    Private Sub mnusaveas_Click(sender As Object, e As EventArgs) Handles mnusaveas.Click
        SaveFileDialog1.DefaultExt = ".txt"
        SaveFileDialog1.AddExtension = True
        SaveFileDialog1.Filter = "Text Documents|*.txt"
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            Dim sw As StreamWriter
            sw = New StreamWriter(SaveFileDialog1.FileName, False)
            Try
            For Each item As ListViewItem In lvrowtocol.Items
                ' Pads the first subitem to 30 characters and the second to 50, left-aligned;
                ' longer text is not cut, so its columns shift. Needs at least two subitems per
                ' item.
                sw.WriteLine(String.Format("{0,-30}{1,-50}", item.SubItems(0).Text, item.SubItems(1).Text))
            Next
            Finally
                ' Closing in Finally releases the file even if a write throws.
                sw.Close()
            End Try
            FileClose(1)
        End If
    End Sub

    Private Sub frmrowtocol_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        f = Me

        LocalizationService.Instance.ApplyTo(Me)

        Me.TopMost = True
    End Sub

    Private Sub lvrowtocol_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles lvrowtocol.DrawSubItem
        ' Row 0 gets gray in both columns; later rows get blue in column 0 and green in column 1;
        ' other columns get no fill.
        Dim ColNum As Integer = e.ColumnIndex
        Dim RowNum As Integer = e.Item.Index
        If ColNum = 0 And RowNum = 0 Then
            e.Graphics.FillRectangle(Brushes.LightGray, e.Bounds)
        End If
        If ColNum = 1 And RowNum = 0 Then
            e.Graphics.FillRectangle(Brushes.LightGray, e.Bounds)
        End If
        If ColNum = 0 And RowNum <> 0 Then
            e.Graphics.FillRectangle(Brushes.LightBlue, e.Bounds)
        End If
        If ColNum = 1 And RowNum <> 0 Then
            e.Graphics.FillRectangle(Brushes.LightGreen, e.Bounds)
        End If
        TextRenderer.DrawText(e.Graphics, e.SubItem.Text, e.SubItem.Font, e.Bounds, e.SubItem.ForeColor, TextFormatFlags.[Default])

        ' The focus rectangle is drawn only on the first column of a selected row.
        If e.Item.Selected AndAlso e.Header.Index = 0 Then
            ControlPaint.DrawFocusRectangle(e.Graphics, e.Bounds)
        End If
        e.Graphics.DrawRectangle(Pens.Black, e.Bounds)
        TextRenderer.DrawText(e.Graphics, e.SubItem.Text, e.SubItem.Font, e.Bounds, e.SubItem.ForeColor, TextFormatFlags.[Default])
    End Sub

    Private Sub PrintDocument1_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim cellX As Integer = e.MarginBounds.Left
        Dim cellY As Integer = e.MarginBounds.Top
        Dim cellHeight As Integer = 20
        Dim columnWidths As New List(Of Integer)
        ' Printed column widths are copied from the ListView headers.
        For Each column As ColumnHeader In lvrowtocol.Columns
            Dim width As Integer = column.Width
            columnWidths.Add(width)
        Next
        For i As Integer = printRow To lvrowtocol.Items.Count - 1
            ' The i > printRow test puts at least one row on every page, so a row taller than the
            ' page can't loop forever. With Top 100, Bottom 150 and height 20, rows print at 100
            ' and 120, then 140 + 20 > 150 breaks.
            If i > printRow AndAlso cellY + cellHeight > e.MarginBounds.Bottom Then
                printRow = i
                e.HasMorePages = True
                Return
            End If

            Dim row As ListViewItem = lvrowtocol.Items(i)

            cellX = e.MarginBounds.Left

            For j As Integer = 0 To lvrowtocol.Columns.Count - 1
                ' A missing subitem leaves its cell blank but still advances cellX, so later
                ' columns stay aligned.
                If j < row.SubItems.Count Then

                    Dim cellBounds As New Rectangle(cellX, cellY, columnWidths(j), cellHeight)

                    Dim itemBackColor As Color


                    If i <> 0 Then
                        Select Case j
                            Case 0
                                itemBackColor = Color.LightBlue
                            Case 1
                                itemBackColor = Color.LightGreen
                            Case Else
                                itemBackColor = row.BackColor
                        End Select
                    Else
                        itemBackColor = Color.LightGray

                    End If

                    Dim itemForeColor As Color = row.ForeColor
                    Using backBrush As New SolidBrush(itemBackColor), foreBrush As New SolidBrush(itemForeColor), cellFormat As New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                    e.Graphics.FillRectangle(backBrush, cellBounds)

                    e.Graphics.DrawRectangle(Pens.Black, cellBounds)
                    e.Graphics.DrawString(row.SubItems(j).Text, row.Font, foreBrush, cellBounds, cellFormat)
                    End Using
                End If

                cellX += columnWidths(j)
            Next
            cellY += cellHeight
        Next

        ' Reset after the last page so the next job starts at the first row.
        printRow = 0
        e.HasMorePages = False
    End Sub


End Class
