' Draws the bar's current percentage as black text centred over wnd's ProgressBar1.
Imports System.Drawing

Partial Public Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

#Region " Windows Form Designer generated code "
#End Region
#Region "Function"
    Private Sub UpdatePBar()
        'This routine prints a percentage value on the progress bar
        On Error Resume Next
        Dim Prop As Double
        Dim str As String
        Dim locx As Single
        Dim locy As Single
        ' For example, Value 30 with Maximum 120 gives 25, shown as "25%".
        Prop = (wnd.ProgressBar1.Value / wnd.ProgressBar1.Maximum) * 100
        str = CInt(Prop).ToString & "%"
        ' Text drawn through CreateGraphics is not kept, so a repaint of the bar erases it.
        Dim g As Graphics = wnd.ProgressBar1.CreateGraphics()
        Dim objSizeF As SizeF = g.MeasureString(str, wnd.ProgressBar1.Font, wnd.ProgressBar1.Width)
        ' Half the bar's size minus half the text's size centres the text on both axes.
        locx = (wnd.ProgressBar1.Width / 2) - (objSizeF.Width / 2)
        locy = (wnd.ProgressBar1.Height / 2) - (objSizeF.Height / 2)

        g.DrawString(str, wnd.ProgressBar1.Font, Brushes.Black, locx, locy)
        g.Dispose()
    End Sub

#End Region
End Class
