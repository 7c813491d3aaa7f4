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
            ' Registration is checked before the registry read and before the wait cursor is set.
            ' That way this early exit leaves Excel's cursor as it was and no pane is touched. A
            ' new registration form is created on every blocked click.
            Dim f As New frmregister : f.ShowDialog() : Exit Sub
        End If
        ' The width is read from HKCU under the Panes subkey, with one value name per pane. If the
        ' key or value is absent, GetValue gives Nothing, which converts to 0 and selects the
        ' computed default below. If the stored value cannot convert to Integer, Resume Next skips
        ' the assignment and savedWidth keeps 0, with the same result. Nothing in this handler
        ' writes the width back.
        Dim savedWidth As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCfunctions", Nothing)
        ' The wait cursor covers removing, creating, sizing and showing the pane. The xlDefault
        ' line at the end is the only place in the handler that clears it.
        Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlWait
        ' The pane stays hidden until width and dock position are set, so it first appears at its
        ' final size and place. The single-space title keeps the pane header blank.
        If CTP_functions IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_functions)
        ' CTP_functions is the only reference used to find the previous pane. Removing that pane
        ' before adding keeps at most one functions pane from this handler. Each click builds a
        ' new UCfunctions control instead of showing the old one again.
        CTP_functions = Globals.ThisAddIn.CustomTaskPanes.Add(New UCfunctions, " ") : CTP_functions.Visible = False
        ' IIf evaluates both branches, so f.Label3 is read even when a saved width exists. The
        ' default is the label width plus about a twenty-third, e.g. 250 + 250/23 = 260.87, stored
        ' as 261.
        CTP_functions.Width = IIf(savedWidth > 0, savedWidth, UCfunctions.f.Label3.Width + UCfunctions.f.Label3.Width / 23)
        ' CTP_dock_position is one setting read by every pane handler in this file, so all of
        ' these panes open on the same side of the window.
        CTP_functions.DockPosition = CTP_dock_position : CTP_functions.Visible = True
        ' PaneChrome.Attach is given the pane only after the pane is sized, docked and visible.
        ' Every pane handler here makes this call last, just before restoring the cursor.
        PaneChrome.Attach(CTP_functions)
        ' Because of Resume Next, this line still runs after a failure in any earlier step, so the
        ' cursor is not left on xlWait.
        Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
    End Sub

    ''' <summary>
    ''' Opens the formula helper pane through its own field CTP_formula_helper, reading its saved
    ''' width from the value name UCformulahelper.
    ''' </summary>
    Private Sub btnformulahelper_Click(sender As Object, e As RibbonControlEventArgs) Handles btnformulahelper.Click '####### FORMULA HELPER
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister : f.ShowDialog() : Exit Sub
        End If
        ' Same pattern as the functions pane, with its own saved-width value name.
        Dim savedWidth As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCformulahelper", Nothing)
        Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlWait
        ' Only the pane held in CTP_formula_helper is removed. Panes of other kinds stay open
        ' beside the new one.
        If CTP_formula_helper IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_formula_helper)
        CTP_formula_helper = Globals.ThisAddIn.CustomTaskPanes.Add(New UCformulahelper, " ") : CTP_formula_helper.Visible = False
        ' With no saved width, the default comes from UCformulahelper's own label, so each pane
        ' kind sizes itself from its own layout. For example, a label 230 wide gives 230 + 230/23
        ' = 240.
        CTP_formula_helper.Width = IIf(savedWidth > 0, savedWidth, UCformulahelper.f.Label3.Width + UCformulahelper.f.Label3.Width / 23)
        CTP_formula_helper.DockPosition = CTP_dock_position : CTP_formula_helper.Visible = True
        PaneChrome.Attach(CTP_formula_helper)
        Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
    End Sub

    ''' <summary>
    ''' Opens the UCdatacleaning pane through CTP_datacleaning, with the saved width under the value
    ''' name UCdatacleaning.
    ''' </summary>
    Private Sub btndatacleaning_Click(sender As Object, e As RibbonControlEventArgs) Handles btndatacleaning.Click '####### CELL DUPLICATIONS
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister : f.ShowDialog() : Exit Sub
        End If
        ' Same pattern as the functions pane, with its own saved-width value name.
        Dim savedWidth As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCdatacleaning", Nothing)
        Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlWait
        If CTP_datacleaning IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_datacleaning)
        CTP_datacleaning = Globals.ThisAddIn.CustomTaskPanes.Add(New UCdatacleaning, " ") : CTP_datacleaning.Visible = False
        ' Example of the default when no width is stored: a label 184 wide gives 184 + 184/23 =
        ' 192.
        CTP_datacleaning.Width = IIf(savedWidth > 0, savedWidth, UCdatacleaning.f.Label3.Width + UCdatacleaning.f.Label3.Width / 23)
        CTP_datacleaning.DockPosition = CTP_dock_position : CTP_datacleaning.Visible = True
        PaneChrome.Attach(CTP_datacleaning)
        Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
    End Sub

    ''' <summary>
    ''' The registry value name UCsheetscompare matches the control name, not the button name
    ''' btnworksheetscompare. Renaming the button therefore leaves the saved width where it is.
    ''' </summary>
    Private Sub btnworksheetscompare_Click(sender As Object, e As RibbonControlEventArgs) Handles btnworksheetscompare.Click '####### SHEETS-WORKBOOKS COMPARISONS
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister : f.ShowDialog() : Exit Sub
        End If
        ' Same pattern as the functions pane, with its own saved-width value name.
        Dim savedWidth As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCsheetscompare", Nothing)
        Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlWait
        If CTP_sheetscompare IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_sheetscompare)
        CTP_sheetscompare = Globals.ThisAddIn.CustomTaskPanes.Add(New UCsheetscompare, " ") : CTP_sheetscompare.Visible = False
        ' Example of the default when no width is stored: a label 299 wide gives 299 + 13 = 312.
        CTP_sheetscompare.Width = IIf(savedWidth > 0, savedWidth, UCsheetscompare.f.Label3.Width + UCsheetscompare.f.Label3.Width / 23)
        CTP_sheetscompare.DockPosition = CTP_dock_position : CTP_sheetscompare.Visible = True
        PaneChrome.Attach(CTP_sheetscompare)
        Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
    End Sub

    ''' <summary>
    ''' Shared, so it needs no ribbon instance. It returns True only when an HTTP connection to a
    ''' public search site can be opened, and False otherwise.
    ''' </summary>
    Public Shared Function CheckForInternetConnection() As Boolean
        Try
            Using client = New Net.WebClient()
                ' Opening the stream is enough to prove a connection; nothing is read. Any
                ' failure, such as DNS, proxy or timeout, lands in the Catch. The call blocks
                ' until it succeeds or times out.
                Using stream = client.OpenRead("http://www.google.com")
                    ' Returning inside the Using blocks still disposes the stream first and then
                    ' the client.
                    Return True
                End Using
            End Using
        Catch
            ' Every exception type maps to False, so the caller cannot tell a missing connection
            ' from any other failure, such as a malformed proxy setting.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens the lists comparison pane through CTP_listscompare, with the saved width under the
    ''' value name UClistscompare.
    ''' </summary>
    Private Sub btnlistscompare_Click(sender As Object, e As RibbonControlEventArgs) Handles btnlistscompare.Click '####### LISTS COMPARISON
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister : f.ShowDialog() : Exit Sub
        End If
        ' Same pattern as the functions pane, with its own saved-width value name.
        Dim savedWidth As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UClistscompare", Nothing)
        Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlWait
        ' Removing the earlier lists pane before adding a new one keeps a second click from
        ' stacking two copies.
        If CTP_listscompare IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_listscompare)
        CTP_listscompare = Globals.ThisAddIn.CustomTaskPanes.Add(New UClistscompare, " ") : CTP_listscompare.Visible = False
        CTP_listscompare.Width = IIf(savedWidth > 0, savedWidth, UClistscompare.f.Label3.Width + UClistscompare.f.Label3.Width / 23)
        CTP_listscompare.DockPosition = CTP_dock_position : CTP_listscompare.Visible = True
        PaneChrome.Attach(CTP_listscompare)
        Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
    End Sub

    ''' <summary>
    ''' Shows the update dialog modally, so this handler waits until the form closes. Errors from
    ''' creating or showing it are ignored.
    ''' </summary>
    Private Sub btnCheckUpdate_Click(sender As Object, e As RibbonControlEventArgs) Handles btnCheckUpdate.Click
        On Error Resume Next
        ' Unlike the other buttons, this one skips the registration check, so update checks work
        ' before registering.
        Dim f As New frmUpdateCheck : f.ShowDialog()
    End Sub

    ''' <summary>
    ''' Shared helper with no error handling of its own. A Nothing argument makes Split throw, and
    ''' the exception reaches the caller.
    ''' </summary>
    Public Shared Function split_string(ByVal LineOfText As String) As Array
        Dim arrString As Array
        ' Chr(44) is a comma. Consecutive commas give empty entries, and an empty line gives a
        ' one-element array holding an empty string.
        arrString = LineOfText.Split(Chr(44))
        ' The result is a String() returned as the weakly typed Array, so callers use late-bound
        ' element access. For example, "x,y,z" gives Length 3 with upper bound 2.
        Return arrString
    End Function

    ''' <summary>
    ''' Same body as btnFavorites_Click: registration check, then the favorites dialog.
    ''' </summary>
    Public Sub btnFavorites1_Click(sender As Object, e As RibbonControlEventArgs) Handles btnFavorites1.Click
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister : f.ShowDialog() : Exit Sub
        End If
        ' ShowDialog blocks until frmFavorites closes. A new form instance is made on each click.
        Dim f1 As New frmFavorites : f1.ShowDialog()
    End Sub

    ''' <summary>
    ''' The language handlers also attach this method to the rebuilt first menu item, because this
    ''' Handles clause covers only the button held in the btnFavorites field.
    ''' </summary>
    Public Sub btnFavorites_Click(sender As Object, e As RibbonControlEventArgs) Handles btnFavorites.Click
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister : f.ShowDialog() : Exit Sub
        End If
        Dim f1 As New frmFavorites : f1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the text extraction pane through CTP_extracttext, with the saved width under the value
    ''' name UCextracttext.
    ''' </summary>
    Private Sub btnExtractText_Click(sender As Object, e As RibbonControlEventArgs) Handles btnExtractText.Click '### TEXT EXTRACTION
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister : f.ShowDialog() : Exit Sub
        End If
        ' Same pattern as the functions pane, with its own saved-width value name.
        Dim savedWidth As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCextracttext", Nothing)
        Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlWait
        If CTP_extracttext IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_extracttext)
        CTP_extracttext = Globals.ThisAddIn.CustomTaskPanes.Add(New UCextracttext, " ") : CTP_extracttext.Visible = False
        ' Example of the default when no width is stored: a label 207 wide gives 207 + 9 = 216.
        CTP_extracttext.Width = IIf(savedWidth > 0, savedWidth, UCextracttext.f.Label3.Width + UCextracttext.f.Label3.Width / 23)
        CTP_extracttext.DockPosition = CTP_dock_position : CTP_extracttext.Visible = True
        PaneChrome.Attach(CTP_extracttext)
        Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
    End Sub

    ''' <summary>
    ''' Opens the barcode pane through CTP_barcode. Its value name UCBarcode has a capital B, but
    ''' Windows registry value names are case-insensitive.
    ''' </summary>
    Private Sub btnBarcode_Click(sender As Object, e As RibbonControlEventArgs) Handles btnBarcode.Click '####### BARCODE
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister : f.ShowDialog() : Exit Sub
        End If
        ' Same pattern as the functions pane, with its own saved-width value name.
        Dim savedWidth As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCBarcode", Nothing)
        Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlWait
        If CTP_barcode IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_barcode)
        CTP_barcode = Globals.ThisAddIn.CustomTaskPanes.Add(New UCBarcode, " ") : CTP_barcode.Visible = False
        ' Example of the default when no width is stored: a label 161 wide gives 161 + 7 = 168.
        CTP_barcode.Width = IIf(savedWidth > 0, savedWidth, UCBarcode.f.Label3.Width + UCBarcode.f.Label3.Width / 23)
        CTP_barcode.DockPosition = CTP_dock_position : CTP_barcode.Visible = True
        PaneChrome.Attach(CTP_barcode)
        Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
    End Sub

    ''' <summary>
    ''' Each language handler follows the same steps: it saves the code under HKCU, relabels the
    ''' ribbon, then rebuilds the favorites menu with a translated first button. The registry write
    ''' and the relabelling run before On Error Resume Next, so an error there leaves the handler before the
    ''' menu is touched.
    ''' </summary>
    Private Sub btnarabic_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnarabic.Click
        ' The language code goes under the DCMT subkey, separate from the Panes subkey that holds
        ' pane widths.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", "ar")
        ' ApplyToRibbon receives this ribbon instance, while the menu below is reached through
        ' Globals.Ribbons.Ribbon1.
        LocalizationService.Instance.SetLanguage("ar") : LocalizationService.Instance.ApplyToRibbon(Me)
        On Error Resume Next
        ' Clearing first lets the fixed button reuse the name btnFavorites and the separator reuse
        ' Separator15 without duplicates.
        Globals.Ribbons.Ribbon1.mnuFavorites.Items.Clear()
                ' Ribbon controls added at run time must come from the ribbon's Factory. The
                ' button is added to the menu before its handler is wired, and both happen before
                ' Favorites() runs.
                Dim btn As Microsoft.Office.Tools.Ribbon.RibbonButton = Globals.Ribbons.Ribbon1.Factory.CreateRibbonButton()
                btn.Label = "أضف إلى المفضلة..."
                btn.Tag = "أضف إلى المفضلة..."
                btn.Name = "btnFavorites"
                Globals.Ribbons.Ribbon1.mnuFavorites.Items.Add(btn)
                ' The button is a new object, so the click handler has to be attached again;
                ' handlers on the cleared button do not carry over.
                AddHandler btn.Click, AddressOf Globals.Ribbons.Ribbon1.btnFavorites_Click
                Dim btnsep15 As Microsoft.Office.Tools.Ribbon.RibbonSeparator = Globals.Ribbons.Ribbon1.Factory.CreateRibbonSeparator()
                btnsep15.Name = "Separator15"
                Globals.Ribbons.Ribbon1.mnuFavorites.Items.Add(btnsep15)
            ' Favorites() runs only after the fixed button and separator are in the menu, so those
            ' two stay first.
            Globals.Ribbons.Ribbon1.Favorites()

    End Sub

    ''' <summary>
    ''' Same steps as the Arabic handler, with the code en and an English caption.
    ''' </summary>
    Private Sub btnenglish_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnenglish.Click
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", "en")
        LocalizationService.Instance.SetLanguage("en") : LocalizationService.Instance.ApplyToRibbon(Me)
        On Error Resume Next
        Globals.Ribbons.Ribbon1.mnuFavorites.Items.Clear()
                Dim btn As Microsoft.Office.Tools.Ribbon.RibbonButton = Globals.Ribbons.Ribbon1.Factory.CreateRibbonButton()
                btn.Label = "Add Favorites..."
                btn.Tag = "Add Favorites..."
                btn.Name = "btnFavorites"
                Globals.Ribbons.Ribbon1.mnuFavorites.Items.Add(btn)
                AddHandler btn.Click, AddressOf Globals.Ribbons.Ribbon1.btnFavorites_Click
                Dim btnsep15 As Microsoft.Office.Tools.Ribbon.RibbonSeparator = Globals.Ribbons.Ribbon1.Factory.CreateRibbonSeparator()
                btnsep15.Name = "Separator15"
                Globals.Ribbons.Ribbon1.mnuFavorites.Items.Add(btnsep15)
            Globals.Ribbons.Ribbon1.Favorites()

    End Sub

    ''' <summary>
    ''' Same steps as the Arabic handler, with the code de and a German caption.
    ''' </summary>
    Private Sub btngerman_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btngerman.Click
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", "de")
        LocalizationService.Instance.SetLanguage("de") : LocalizationService.Instance.ApplyToRibbon(Me)
        On Error Resume Next
        Globals.Ribbons.Ribbon1.mnuFavorites.Items.Clear()
                Dim btn As Microsoft.Office.Tools.Ribbon.RibbonButton = Globals.Ribbons.Ribbon1.Factory.CreateRibbonButton()
                btn.Label = "Füge Favoriten hinzu..."
                btn.Tag = "Füge Favoriten hinzu..."
                btn.Name = "btnFavorites"
                Globals.Ribbons.Ribbon1.mnuFavorites.Items.Add(btn)
                AddHandler btn.Click, AddressOf Globals.Ribbons.Ribbon1.btnFavorites_Click
                Dim btnsep15 As Microsoft.Office.Tools.Ribbon.RibbonSeparator = Globals.Ribbons.Ribbon1.Factory.CreateRibbonSeparator()
                btnsep15.Name = "Separator15"
                Globals.Ribbons.Ribbon1.mnuFavorites.Items.Add(btnsep15)
            Globals.Ribbons.Ribbon1.Favorites()

    End Sub

    ''' <summary>
    ''' Same steps as the Arabic handler, with the code it and an Italian caption.
    ''' </summary>
    Private Sub btnitalian_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnitalian.Click
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", "it")
        LocalizationService.Instance.SetLanguage("it") : LocalizationService.Instance.ApplyToRibbon(Me)
        On Error Resume Next
        Globals.Ribbons.Ribbon1.mnuFavorites.Items.Clear()
                Dim btn As Microsoft.Office.Tools.Ribbon.RibbonButton = Globals.Ribbons.Ribbon1.Factory.CreateRibbonButton()
                btn.Label = "Aggiungi preferiti..."
                btn.Tag = "Aggiungi preferiti..."
                btn.Name = "btnFavorites"
                Globals.Ribbons.Ribbon1.mnuFavorites.Items.Add(btn)
                AddHandler btn.Click, AddressOf Globals.Ribbons.Ribbon1.btnFavorites_Click
                Dim btnsep15 As Microsoft.Office.Tools.Ribbon.RibbonSeparator = Globals.Ribbons.Ribbon1.Factory.CreateRibbonSeparator()
                btnsep15.Name = "Separator15"
                Globals.Ribbons.Ribbon1.mnuFavorites.Items.Add(btnsep15)
            Globals.Ribbons.Ribbon1.Favorites()

    End Sub

    ''' <summary>
    ''' Same steps as the Arabic handler, with the code es and a Spanish caption.
    ''' </summary>
    Private Sub btnspanish_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnspanish.Click
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", "es")
        LocalizationService.Instance.SetLanguage("es") : LocalizationService.Instance.ApplyToRibbon(Me)
        On Error Resume Next
        Globals.Ribbons.Ribbon1.mnuFavorites.Items.Clear()
                Dim btn As Microsoft.Office.Tools.Ribbon.RibbonButton = Globals.Ribbons.Ribbon1.Factory.CreateRibbonButton()
                btn.Label = "Agregar favoritos..."
                btn.Tag = "Agregar favoritos..."
                btn.Name = "btnFavorites"
                Globals.Ribbons.Ribbon1.mnuFavorites.Items.Add(btn)
                AddHandler btn.Click, AddressOf Globals.Ribbons.Ribbon1.btnFavorites_Click
                Dim btnsep15 As Microsoft.Office.Tools.Ribbon.RibbonSeparator = Globals.Ribbons.Ribbon1.Factory.CreateRibbonSeparator()
                btnsep15.Name = "Separator15"
                Globals.Ribbons.Ribbon1.mnuFavorites.Items.Add(btnsep15)
            Globals.Ribbons.Ribbon1.Favorites()

    End Sub

    ''' <summary>
    ''' Same steps as the Arabic handler, with the code fr and a French caption.
    ''' </summary>
    Private Sub btnfrench_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnfrench.Click
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", "fr")
        LocalizationService.Instance.SetLanguage("fr") : LocalizationService.Instance.ApplyToRibbon(Me)
        On Error Resume Next
        Globals.Ribbons.Ribbon1.mnuFavorites.Items.Clear()
                Dim btn As Microsoft.Office.Tools.Ribbon.RibbonButton = Globals.Ribbons.Ribbon1.Factory.CreateRibbonButton()
                btn.Label = "Ajouter des favoris..."
                btn.Tag = "Ajouter des favoris..."
                btn.Name = "btnFavorites"
                Globals.Ribbons.Ribbon1.mnuFavorites.Items.Add(btn)
                AddHandler btn.Click, AddressOf Globals.Ribbons.Ribbon1.btnFavorites_Click
                Dim btnsep15 As Microsoft.Office.Tools.Ribbon.RibbonSeparator = Globals.Ribbons.Ribbon1.Factory.CreateRibbonSeparator()
                btnsep15.Name = "Separator15"
                Globals.Ribbons.Ribbon1.mnuFavorites.Items.Add(btnsep15)
            Globals.Ribbons.Ribbon1.Favorites()

    End Sub

    ''' <summary>
    ''' Same steps as the Arabic handler, with the code pt and a Portuguese caption.
    ''' </summary>
    Private Sub btnportuguese_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnportuguese.Click
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", "pt")
        LocalizationService.Instance.SetLanguage("pt") : LocalizationService.Instance.ApplyToRibbon(Me)
        On Error Resume Next
        Globals.Ribbons.Ribbon1.mnuFavorites.Items.Clear()
                Dim btn As Microsoft.Office.Tools.Ribbon.RibbonButton = Globals.Ribbons.Ribbon1.Factory.CreateRibbonButton()
                btn.Label = "Adicionar favoritos..."
                btn.Tag = "Adicionar favoritos..."
                btn.Name = "btnFavorites"
                Globals.Ribbons.Ribbon1.mnuFavorites.Items.Add(btn)
                AddHandler btn.Click, AddressOf Globals.Ribbons.Ribbon1.btnFavorites_Click
                Dim btnsep15 As Microsoft.Office.Tools.Ribbon.RibbonSeparator = Globals.Ribbons.Ribbon1.Factory.CreateRibbonSeparator()
                btnsep15.Name = "Separator15"
                Globals.Ribbons.Ribbon1.mnuFavorites.Items.Add(btnsep15)
            Globals.Ribbons.Ribbon1.Favorites()

    End Sub

    ''' <summary>
    ''' Same steps as the Arabic handler. This is the only code here with a script subtag, zh-Hans,
    ''' and the same string goes to both the registry and SetLanguage.
    ''' </summary>
    Private Sub btnchinese_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnchinese.Click
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", "zh-Hans")
        LocalizationService.Instance.SetLanguage("zh-Hans") : LocalizationService.Instance.ApplyToRibbon(Me)
        On Error Resume Next
        Globals.Ribbons.Ribbon1.mnuFavorites.Items.Clear()
                Dim btn As Microsoft.Office.Tools.Ribbon.RibbonButton = Globals.Ribbons.Ribbon1.Factory.CreateRibbonButton()
                btn.Label = "添加收藏..."
                btn.Tag = "添加收藏..."
                btn.Name = "btnFavorites"
                Globals.Ribbons.Ribbon1.mnuFavorites.Items.Add(btn)
                AddHandler btn.Click, AddressOf Globals.Ribbons.Ribbon1.btnFavorites_Click
                Dim btnsep15 As Microsoft.Office.Tools.Ribbon.RibbonSeparator = Globals.Ribbons.Ribbon1.Factory.CreateRibbonSeparator()
                btnsep15.Name = "Separator15"
                Globals.Ribbons.Ribbon1.mnuFavorites.Items.Add(btnsep15)
            Globals.Ribbons.Ribbon1.Favorites()

    End Sub

    ''' <summary>
    ''' Same steps as the Arabic handler, with the code ja and a Japanese caption.
    ''' </summary>
    Private Sub btnjapanese_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnjapanese.Click
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", "ja")
        LocalizationService.Instance.SetLanguage("ja") : LocalizationService.Instance.ApplyToRibbon(Me)
        On Error Resume Next
        Globals.Ribbons.Ribbon1.mnuFavorites.Items.Clear()
                Dim btn As Microsoft.Office.Tools.Ribbon.RibbonButton = Globals.Ribbons.Ribbon1.Factory.CreateRibbonButton()
                btn.Label = "お気に入りに追加..."
                btn.Tag = "お気に入りに追加..."
                btn.Name = "btnFavorites"
                Globals.Ribbons.Ribbon1.mnuFavorites.Items.Add(btn)
                AddHandler btn.Click, AddressOf Globals.Ribbons.Ribbon1.btnFavorites_Click
                Dim btnsep15 As Microsoft.Office.Tools.Ribbon.RibbonSeparator = Globals.Ribbons.Ribbon1.Factory.CreateRibbonSeparator()
                btnsep15.Name = "Separator15"
                Globals.Ribbons.Ribbon1.mnuFavorites.Items.Add(btnsep15)
            Globals.Ribbons.Ribbon1.Favorites()

    End Sub

    ''' <summary>
    ''' Same steps as the Arabic handler, with the code ru and a Russian caption.
    ''' </summary>
    Private Sub btnrussian_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnrussian.Click
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", "ru")
        LocalizationService.Instance.SetLanguage("ru") : LocalizationService.Instance.ApplyToRibbon(Me)
        On Error Resume Next
        Globals.Ribbons.Ribbon1.mnuFavorites.Items.Clear()
                Dim btn As Microsoft.Office.Tools.Ribbon.RibbonButton = Globals.Ribbons.Ribbon1.Factory.CreateRibbonButton()
                btn.Label = "Добавить в избранное..."
                btn.Tag = "Добавить в избранное..."
                btn.Name = "btnFavorites"
                Globals.Ribbons.Ribbon1.mnuFavorites.Items.Add(btn)
                AddHandler btn.Click, AddressOf Globals.Ribbons.Ribbon1.btnFavorites_Click
                Dim btnsep15 As Microsoft.Office.Tools.Ribbon.RibbonSeparator = Globals.Ribbons.Ribbon1.Factory.CreateRibbonSeparator()
                btnsep15.Name = "Separator15"
                Globals.Ribbons.Ribbon1.mnuFavorites.Items.Add(btnsep15)
            Globals.Ribbons.Ribbon1.Favorites()

    End Sub

    ''' <summary>
    ''' Opens the registration form directly, which is the same form the other buttons show to users
    ''' who are not yet registered.
    ''' </summary>
    Private Sub btnregister_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnregister.Click
        ' Any error from creating or showing the dialog is ignored, and the click does nothing.
        On Error Resume Next
        Dim frm As New frmregister
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Shows the about dialog modally. Like the register and update buttons, it does not check
    ''' registration first.
    ''' </summary>
    Private Sub btnabout_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnabout.Click
        On Error Resume Next
        Dim frm As New frmabout
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Polls the asynchronous state of the Escape key on each tick and raises the shared get_out
    ''' flag. This file never reads that flag.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs)
        ' Any nonzero result counts as pressed. Nothing here sets get_out back to False.
        If GetAsyncKeyState(Keys.Escape) Then
            get_out = True
        End If
    End Sub

    ''' <summary>
    ''' Opens a share page whose target address is fixed in the query string and passed to Navigate
    ''' as written.
    ''' </summary>
    Private Sub btnshareFB_Click(sender As Object, e As RibbonControlEventArgs) Handles btnshareFB.Click
        Me.Navigate("https://www.facebook.com/sharer.php?u=http://www.symetra.com")
    End Sub

    ''' <summary>
    ''' Same pattern as the other share buttons, with a different share endpoint and the same fixed
    ''' target address.
    ''' </summary>
    Private Sub btnsharegoogle_Click(sender As Object, e As RibbonControlEventArgs) Handles btnsharegoogle.Click
        Me.Navigate("https://plus.google.com/share?url=http://www.symetra.com")
    End Sub

    Private Sub btnsharetwitter_Click(sender As Object, e As RibbonControlEventArgs) Handles btnsharetwitter.Click
        ' %20 encodes the spaces in the preset share text. The text and url parameters are both
        ' fixed.
        Me.Navigate("http://twitter.com/share?text=Dose%20for%20Excel%20Add-In&url=http://www.symetra.com")
    End Sub

    Private Sub btnonlinehelp_Click(sender As Object, e As RibbonControlEventArgs) Handles btnonlinehelp.Click
        ' Opens a fixed help page through the same Navigate call the share buttons use.
        Navigate("https://www.addinvendor.example/features")
    End Sub


    Private Sub btnYTtutorials_Click(sender As Object, e As RibbonControlEventArgs) Handles btnYTtutorials.Click
        ' Opens a fixed tutorial video page through Navigate.
        Navigate("https://www.youtube.com/watch?v=p-FdnfsZ3nE")
    End Sub

    Private Sub btnundo_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
    End Sub
End Class
