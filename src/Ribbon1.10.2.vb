Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Tools.Excel
Imports Microsoft.Office.Interop
Imports System.Windows.Forms
Imports System.Security.Cryptography
Imports System.Math

Partial Public Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

#Region " Charts Numbers "
    ''' <summary>
    ''' Opens the character/number pane: when reading_layout is False it shows the registration form
    ''' modally and stops, otherwise it rebuilds the task pane from scratch.
    ''' </summary>
    Private Sub btncharsnumbers_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs)
        On Error Resume Next
        If Not reading_layout Then
            Dim frm As New frmregister
            frm.ShowDialog()
            Exit Sub
        End If
        Dim width As Integer
        ' The saved width comes from the Panes registry key; a missing value leaves width at 0,
        ' which selects the fallback width below.
        width = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCchars_numbers", Nothing)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        ' Any earlier pane is removed first so each click leaves a single, freshly created
        ' UCchars_numbers pane.
        If CTP_chars_numbers IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_chars_numbers)
        CTP_chars_numbers = Globals.ThisAddIn.CustomTaskPanes.Add _
                (New UCchars_numbers(), " ")

        ' The pane stays hidden while its width and dock position are set and is shown only
        ' afterwards.
        CTP_chars_numbers.Visible = False
        ' Fallback width is Label3's width plus a twenty-third of it, e.g. 230 + 230/23 = 240.
        CTP_chars_numbers.Width = IIf(width > 0, width, UCchars_numbers.f.Label3.Width + UCchars_numbers.f.Label3.Width / 23)
        CTP_chars_numbers.DockPosition = CTP_dock_position
        CTP_chars_numbers.Visible = True
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub
#End Region
#Region "Insert/Before/After/Replace"
    ''' <summary>
    ''' Same sequence as the character/number handler, but for the UCsplit pane and its own registry
    ''' width value.
    ''' </summary>
    Private Sub btnsplit_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs)
        On Error Resume Next
        If Not reading_layout Then
            Dim frm As New frmregister
            frm.ShowDialog()
            Exit Sub
        End If
        Dim width As Integer
        width = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCsplit", Nothing)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        If CTP_split IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_split)
        CTP_split = Globals.ThisAddIn.CustomTaskPanes.Add _
                  (New UCsplit(), " ")
        CTP_split.Visible = False
        CTP_split.Width = IIf(width > 0, width, UCsplit.f.Label3.Width + UCsplit.f.Label3.Width / 23)
        CTP_split.DockPosition = CTP_dock_position
        CTP_split.Visible = True
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault

    End Sub
#End Region

End Class
