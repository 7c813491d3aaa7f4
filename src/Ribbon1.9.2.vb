' Ribbon button handlers that open the add-in's tool panes and dialogs. Most handlers first test
' reading_layout; when it is False they show the registration form modally and stop. Otherwise
' each pane handler reads a saved width from the current user's registry and sets the wait cursor.
' It then replaces its previous task pane with a newly created user control, sizes, docks and
' shows it, and restores the cursor. Each CTP_ field holds the live pane for one tool, and
' CTP_dock_position sets the dock position of every pane. A web reachability check and a comma
' splitter are exposed as shared helpers.
Imports Excel = Microsoft.Office.Interop.Excel
Imports Office = Microsoft.Office.Core
Imports System.Security
Imports System.Net

Partial Public Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    ''' <summary>
    ''' Passes a fixed share address to Navigate, with its text parameter URL-encoded (%20 for
    ''' spaces). It has no registration gate.
    ''' </summary>
    Private Sub btnsharetwitter_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        Navigate("http://twitter.com/share?text=Dose%20for%20Excel%20Add-In&url=https://www.vendor.example")
    End Sub



    Private Sub btnfunctions_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        ' Any failing step below is skipped rather than raised, so one failed pane step does not
        ' stop the rest of the handler.
        On Error Resume Next
        ' When unregistered, the handler leaves before touching any pane or the cursor.
        If reading_layout = False Then
            Dim frm As New frmregister
            frm.ShowDialog()
            Exit Sub
        End If
        ' GetValue yields Nothing when the key or value is absent, and Nothing converts to 0 here,
        ' which selects the computed default width below. A non-numeric value fails the conversion
        ' and, under Resume Next, also leaves w at 0.
        Dim w As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCfunctions", Nothing)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        ' Each click removes any earlier pane and adds a new one, and CTP_functions then refers to it.
        If CTP_functions IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_functions)
        CTP_functions = Globals.ThisAddIn.CustomTaskPanes.Add(New Dose_for_Excel.UCfunctions, " ")
            ' The pane stays hidden while its width and dock position are applied and is shown
            ' only at the end, so it first appears at its final size and place.
            CTP_functions.Visible = False
            ' IIf evaluates both branches, so Label3 is read even when a saved width exists.
            ' Example: with no saved width and Label3.Width = 230, the width is 230 + 230/23 =
            ' 240. With 300, the Double 313.04 is rounded to 313 on assignment.
            CTP_functions.Width = IIf(w > 0, w, UCfunctions.f.Label3.Width + UCfunctions.f.Label3.Width / 23)
            CTP_functions.DockPosition = CTP_dock_position
            CTP_functions.Visible = True
        ' Runs whenever the wait cursor was set, because Resume Next lets control reach this line
        ' even after an earlier step failed.
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub

    ''' <summary>
    ''' Same flow as the functions button, for the formula helper pane. Its saved width comes from
    ''' the UCformulahelper registry value.
    ''' </summary>
    Private Sub btnformulahelper_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim frm As New frmregister
            frm.ShowDialog()
            Exit Sub
        End If
        Dim w As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCformulahelper", Nothing)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        If CTP_formula_helper IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_formula_helper)
        CTP_formula_helper = Globals.ThisAddIn.CustomTaskPanes.Add(New Dose_for_Excel.UCformulahelper, " ")
            CTP_formula_helper.Visible = False
            CTP_formula_helper.Width = IIf(w > 0, w, UCformulahelper.f.Label3.Width + UCformulahelper.f.Label3.Width / 23)
            CTP_formula_helper.DockPosition = CTP_dock_position
            CTP_formula_helper.Visible = True
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub

    ''' <summary>
    ''' Same flow, for the data cleaning pane, with its saved width read from UCdatacleaning.
    ''' </summary>
    Private Sub btndatacleaning_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim frm As New frmregister
            frm.ShowDialog()
            Exit Sub
        End If
        Dim w As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCdatacleaning", Nothing)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        If CTP_datacleaning IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_datacleaning)
        CTP_datacleaning = Globals.ThisAddIn.CustomTaskPanes.Add(New Dose_for_Excel.UCdatacleaning, " ")
            CTP_datacleaning.Visible = False
            CTP_datacleaning.Width = IIf(w > 0, w, UCdatacleaning.f.Label3.Width + UCdatacleaning.f.Label3.Width / 23)
            CTP_datacleaning.DockPosition = CTP_dock_position
            CTP_datacleaning.Visible = True
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub

    ''' <summary>
    ''' Same flow. The registry value and control are named UCsheetscompare, not after the button.
    ''' </summary>
    Private Sub btnworksheetscompare_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim frm As New frmregister
            frm.ShowDialog()
            Exit Sub
        End If
        Dim w As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCsheetscompare", Nothing)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        If CTP_sheetscompare IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_sheetscompare)
        CTP_sheetscompare = Globals.ThisAddIn.CustomTaskPanes.Add(New Dose_for_Excel.UCsheetscompare, " ")
            CTP_sheetscompare.Visible = False
            CTP_sheetscompare.Width = IIf(w > 0, w, UCsheetscompare.f.Label3.Width + UCsheetscompare.f.Label3.Width / 23)
            CTP_sheetscompare.DockPosition = CTP_dock_position
            CTP_sheetscompare.Visible = True
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub

    ''' <summary>
    ''' Reports the network as reachable when a read stream to one fixed web address opens. Any
    ''' exception, such as a failed name lookup, a timeout or an HTTP error status, returns False.
    ''' The Using blocks dispose the stream and client even on the early Return True. The caller is
    ''' blocked until the request succeeds or fails.
    ''' </summary>
    Public Shared Function CheckForInternetConnection() As Boolean
        Try

            Using client = New WebClient()
                Using stream = client.OpenRead("http://www.google.com")
                    Return True
                End Using
            End Using
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same flow, for the lists compare pane, with its saved width read from UClistscompare.
    ''' </summary>
    Private Sub btnlistscompare_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim frm As New frmregister
            frm.ShowDialog()
            Exit Sub
        End If
        Dim w As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UClistscompare", Nothing)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        If CTP_listscompare IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_listscompare)
        CTP_listscompare = Globals.ThisAddIn.CustomTaskPanes.Add(New Dose_for_Excel.UClistscompare, " ")
            CTP_listscompare.Visible = False
            CTP_listscompare.Width = IIf(w > 0, w, UClistscompare.f.Label3.Width + UClistscompare.f.Label3.Width / 23)
            CTP_listscompare.DockPosition = CTP_dock_position
            CTP_listscompare.Visible = True
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub

    ''' <summary>
    ''' Shows the update check dialog modally with no registration gate, so it works in either
    ''' state.
    ''' </summary>
    Private Sub btnCheckUpdate_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        On Error Resume Next
        Dim frm As New frmUpdateCheck
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Splits on commas only, without trimming. "a, b" gives "a" and " b", "a,,b" gives three items
    ''' including an empty one, and an empty string gives one empty item. The "," string is
    ''' converted to a Char for Split, and the String array is returned typed as Array.
    ''' </summary>
    Shared Function split_string(ByVal LineOfText As String) As Array
        Return LineOfText.Split(",")
    End Function

    ''' <summary>
    ''' After the registration gate, shows the favorites form modally, blocking until it closes.
    ''' </summary>
    Sub btnFavorites1_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim frm As New frmregister
            frm.ShowDialog()
            Exit Sub
        End If
        Dim frmFavs As New frmFavorites
            frmFavs.ShowDialog()
    End Sub

    ''' <summary>
    ''' Has the same body as btnFavorites1_Click, so both buttons behave alike.
    ''' </summary>
    Sub btnFavorites_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim frm As New frmregister
            frm.ShowDialog()
            Exit Sub
        End If
        Dim frmFavs As New frmFavorites
                frmFavs.ShowDialog()
    End Sub

    ''' <summary>
    ''' Same flow, for the extract text pane, with its saved width read from UCextracttext.
    ''' </summary>
    Private Sub btnExtractText_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim frm As New frmregister
            frm.ShowDialog()
            Exit Sub
        End If
        Dim w As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCextracttext", Nothing)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        If CTP_extracttext IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_extracttext)
        CTP_extracttext = Globals.ThisAddIn.CustomTaskPanes.Add(New Dose_for_Excel.UCextracttext, " ")
            CTP_extracttext.Visible = False
            CTP_extracttext.Width = IIf(w > 0, w, UCextracttext.f.Label3.Width + UCextracttext.f.Label3.Width / 23)
            CTP_extracttext.DockPosition = CTP_dock_position
            CTP_extracttext.Visible = True
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub
End Class
