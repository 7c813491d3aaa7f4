Imports System.Windows
Imports Dose_for_Excel.Licensing
Imports Microsoft.Office.Tools.Ribbon
Partial Public Class Ribbon1
    Inherits RibbonBase

    ' Ribbon tiklandi!
    Private Sub btnfunctions_Click(sender As Object, e As RibbonControlEventArgs) Handles btnfunctions.Click '####### FUNCTIONS
        ' With Resume Next, a failure in any step still reaches the cursor reset at the end, but
        ' it also leaves the pane partly set up without notice.
        On Error Resume Next
        ' Unregistered users get the registration dialog instead, and no pane is opened.
        If reading_layout = False Then
            Dim f As New frmregister : f.ShowDialog() : Exit Sub
        End If
        Dim ucl As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCfunctions", Nothing)
        Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlWait
        ' The pane stays hidden until width and dock position are set, so it first appears at its
        ' final size and place. The single-space title keeps the pane header blank.
        CTP_functions = Globals.ThisAddIn.CustomTaskPanes.Add(New UCfunctions, " ") : CTP_functions.Visible = False
        ' IIf evaluates both branches, so f.Label3 is read even when a saved width exists. The
        ' default is the label width plus about a twenty-third, e.g. 250 + 250/23 = 260.87, stored
        ' as 261.
        CTP_functions.Width = IIf(ucl > 0, ucl, UCfunctions.f.Label3.Width + UCfunctions.f.Label3.Width / 23)
        CTP_functions.DockPosition = CTP_dock_position : CTP_functions.Visible = True
        PaneChrome.Attach(CTP_functions)
        Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
    End Sub

    Private Sub btnformulahelper_Click(sender As Object, e As RibbonControlEventArgs) Handles btnformulahelper.Click '####### FORMULA HELPER
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister : f.ShowDialog() : Exit Sub
        End If
        ' Same pattern as the functions pane, with its own saved-width value name.
        Dim ucl As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCformulahelper", Nothing)
        Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlWait
        CTP_formula_helper = Globals.ThisAddIn.CustomTaskPanes.Add(New UCformulahelper, " ") : CTP_formula_helper.Visible = False
        CTP_formula_helper.Width = IIf(ucl > 0, ucl, UCformulahelper.f.Label3.Width + UCformulahelper.f.Label3.Width / 23)
        CTP_formula_helper.DockPosition = CTP_dock_position : CTP_formula_helper.Visible = True
        PaneChrome.Attach(CTP_formula_helper)
        Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
    End Sub

    Private Sub btndatacleaning_Click(sender As Object, e As RibbonControlEventArgs) Handles btndatacleaning.Click '####### CELL DUPLICATIONS
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister : f.ShowDialog() : Exit Sub
        End If
        ' Same pattern as the functions pane, with its own saved-width value name.
        Dim ucl As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCdatacleaning", Nothing)
        Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlWait
        CTP_datacleaning = Globals.ThisAddIn.CustomTaskPanes.Add(New UCdatacleaning, " ") : CTP_datacleaning.Visible = False
        CTP_datacleaning.Width = IIf(ucl > 0, ucl, UCdatacleaning.f.Label3.Width + UCdatacleaning.f.Label3.Width / 23)
        CTP_datacleaning.DockPosition = CTP_dock_position : CTP_datacleaning.Visible = True
        PaneChrome.Attach(CTP_datacleaning)
        Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
    End Sub

    Private Sub btnworksheetscompare_Click(sender As Object, e As RibbonControlEventArgs) Handles btnworksheetscompare.Click '####### SHEETS-WORKBOOKS COMPARISONS
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister : f.ShowDialog() : Exit Sub
        End If
        ' Same pattern as the functions pane, with its own saved-width value name.
        Dim ucl As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCsheetscompare", Nothing)
        Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlWait
        CTP_sheetscompare = Globals.ThisAddIn.CustomTaskPanes.Add(New UCsheetscompare, " ") : CTP_sheetscompare.Visible = False
        CTP_sheetscompare.Width = IIf(ucl > 0, ucl, UCsheetscompare.f.Label3.Width + UCsheetscompare.f.Label3.Width / 23)
        CTP_sheetscompare.DockPosition = CTP_dock_position : CTP_sheetscompare.Visible = True
        PaneChrome.Attach(CTP_sheetscompare)
        Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
    End Sub

    Public Shared Function CheckForInternetConnection() As Boolean
        Try
            Using client = New Net.WebClient()
                ' Opening the stream is enough to prove a connection; nothing is read. Any
                ' failure, such as DNS, proxy or timeout, lands in the Catch. The call blocks
                ' until it succeeds or times out.
                Using stream = client.OpenRead("http://www.google.com")
                    Return True
                End Using
            End Using
        Catch
            Return False
        End Try
    End Function

    Private Sub btnlistscompare_Click(sender As Object, e As RibbonControlEventArgs) Handles btnlistscompare.Click '####### LISTS COMPARISON
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister : f.ShowDialog() : Exit Sub
        End If
        ' Same pattern as the functions pane, with its own saved-width value name.
        Dim ucl As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UClistscompare", Nothing)
        Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlWait
        CTP_listscompare = Globals.ThisAddIn.CustomTaskPanes.Add(New UClistscompare, " ") : CTP_listscompare.Visible = False
        CTP_listscompare.Width = IIf(ucl > 0, ucl, UClistscompare.f.Label3.Width + UClistscompare.f.Label3.Width / 23)
        CTP_listscompare.DockPosition = CTP_dock_position : CTP_listscompare.Visible = True
        PaneChrome.Attach(CTP_listscompare)
        Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
    End Sub

    Private Sub btnCheckUpdate_Click(sender As Object, e As RibbonControlEventArgs) Handles btnCheckUpdate.Click
        On Error Resume Next
        ' Unlike the other buttons, this one skips the registration check, so update checks work
        ' before registering.
        Dim f As New frmUpdateCheck : f.ShowDialog()
    End Sub

    Public Shared Function split_string(ByVal LineOfText As String) As Array
        Dim arrString As Array
        ' Chr(44) is a comma. Consecutive commas give empty entries, and an empty line gives a
        ' one-element array holding an empty string.
        arrString = LineOfText.Split(Chr(44))
        Return arrString
    End Function

    Public Sub btnFavorites1_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister : f.ShowDialog() : Exit Sub
        End If
        Dim f1 As New frmFavorites : f1.ShowDialog()
    End Sub

    Public Sub btnFavorites_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister : f.ShowDialog() : Exit Sub
        End If
        Dim f1 As New frmFavorites : f1.ShowDialog()
    End Sub

    Private Sub btnExtractText_Click(sender As Object, e As RibbonControlEventArgs) Handles btnExtractText.Click '### TEXT EXTRACTION
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister : f.ShowDialog() : Exit Sub
        End If
        ' Same pattern as the functions pane, with its own saved-width value name.
        Dim ucl As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCextracttext", Nothing)
        Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlWait
        CTP_extracttext = Globals.ThisAddIn.CustomTaskPanes.Add(New UCextracttext, " ") : CTP_extracttext.Visible = False
        CTP_extracttext.Width = IIf(ucl > 0, ucl, UCextracttext.f.Label3.Width + UCextracttext.f.Label3.Width / 23)
        CTP_extracttext.DockPosition = CTP_dock_position : CTP_extracttext.Visible = True
        PaneChrome.Attach(CTP_extracttext)
        Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
    End Sub

    Private Sub btnBarcode_Click(sender As Object, e As RibbonControlEventArgs) Handles btnBarcode.Click '####### BARCODE
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister : f.ShowDialog() : Exit Sub
        End If
        ' Same pattern as the functions pane, with its own saved-width value name.
        Dim ucl As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCBarcode", Nothing)
        Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlWait
        CTP_barcode = Globals.ThisAddIn.CustomTaskPanes.Add(New UCBarcode, " ") : CTP_barcode.Visible = False
        CTP_barcode.Width = IIf(ucl > 0, ucl, UCBarcode.f.Label3.Width + UCBarcode.f.Label3.Width / 23)
        CTP_barcode.DockPosition = CTP_dock_position : CTP_barcode.Visible = True
        PaneChrome.Attach(CTP_barcode)
        Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
    End Sub
End Class
