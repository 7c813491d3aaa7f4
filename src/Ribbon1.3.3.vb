' Handles the ribbon's button clicks for an Excel add-in: it opens modal dialogs, switches the
' interface language, rebuilds the favorites menu and shows feature task panes. Each language
' button stores its choice under a per-user registry key, relabels the ribbon through
' mod_languages.langs, and then rebuilds mnuFavorites from scratch. Each feature button checks
' reading_layout first, and when it is False it shows frmregister instead of the feature.
' Otherwise the button swaps its shared CTP_ reference for a new custom task pane, sized from a
' saved registry width or a label-based fallback and docked at CTP_dock_position. Most handlers
' run under On Error Resume Next, so a failing step is skipped and the rest of the handler still
' runs.
Imports System.IO
Imports Microsoft.Office.Core
Imports System.Runtime.InteropServices
Imports excel = Microsoft.Office.Interop.Excel
Imports System.Net

Partial Public Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    ''' <summary>
    ''' Hands a prebuilt share address to Navigate; the text parameter is already percent-encoded,
    ''' so any edit to it must keep that encoding, for example spaces written as %20.
    ''' </summary>
    Private Sub btnsharetwitter_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        Navigate("http://twitter.com/share?text=Dose%20for%20Excel%20Add-In&url=https://addin-vendor.example")
    End Sub

    ''' <summary>
    ''' ShowDialog blocks this handler until frmregister closes, and with On Error Resume Next any
    ''' failure in creating or showing the form is skipped without a message.
    ''' </summary>
    Private Sub btnregister_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        On Error Resume Next
        Dim csFenster As New frmregister
        csFenster.ShowDialog()
    End Sub

    ''' <summary>
    ''' Uses the same modal pattern as btnregister_Click, with frmabout.
    ''' </summary>
    Private Sub btnabout_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        On Error Resume Next

        Dim csFenster As New frmabout
        csFenster.ShowDialog()
    End Sub

    ''' <summary>
    ''' Switches to Arabic; the four handlers below repeat these steps and change only the stored
    ''' value and the menu label, so any change to the menu layout must be made in all five.
    ''' </summary>
    Private Sub btnarabic_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)

        ' The registry write and the langs call come before On Error Resume Next, so if either one
        ' fails the exception leaves the handler and the favorites menu is not touched.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", "arabic")
        Call mod_languages.langs("Ribbon1", "arabic")

        ' From this point errors are skipped, so a failure while rebuilding the menu leaves it
        ' partly built instead of stopping the handler.
        On Error Resume Next
        ' Clearing first stops a second fixed button and separator from piling up each time the
        ' language changes.
        Globals.Ribbons.Ribbon1.mnuFavorites.Items.Clear()
        Dim csBtn As Microsoft.Office.Tools.Ribbon.RibbonButton
        csBtn = Globals.Ribbons.Ribbon1.Factory.CreateRibbonButton
        ' Tag keeps a copy of the localized label, while Name stays btnFavorites in every
        ' language.
        csBtn.Label = "أضف إلى المفضلة..." : csBtn.Tag = csBtn.Label : csBtn.Name = "btnFavorites"
        Globals.Ribbons.Ribbon1.mnuFavorites.Items.Add(csBtn)
        ' The click handler has to be attached to each newly created button, because the earlier
        ' button was removed by the Clear above.
        AddHandler csBtn.Click, AddressOf Globals.Ribbons.Ribbon1.btnFavorites_Click

        Dim newSeparator2 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
        newSeparator2 = Globals.Ribbons.Ribbon1.Factory.CreateRibbonSeparator
        newSeparator2.Name = "Separator15"
        Globals.Ribbons.Ribbon1.mnuFavorites.Items.Add(newSeparator2)
        ' Runs only after the fixed button and separator are in place, so any items it adds to
        ' mnuFavorites come after them.
        Globals.Ribbons.Ribbon1.Favorites()
    End Sub
    ''' <summary>
    ''' Follows the same steps as btnarabic_Click with the value "english".
    ''' </summary>
    Private Sub btnenglish_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)

        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", "english")
        Call mod_languages.langs("Ribbon1", "english")

        On Error Resume Next
        Globals.Ribbons.Ribbon1.mnuFavorites.Items.Clear()
        Dim csBtn As Microsoft.Office.Tools.Ribbon.RibbonButton
        csBtn = Globals.Ribbons.Ribbon1.Factory.CreateRibbonButton
        csBtn.Label = "Add Favorites..." : csBtn.Tag = csBtn.Label : csBtn.Name = "btnFavorites"
        Globals.Ribbons.Ribbon1.mnuFavorites.Items.Add(csBtn)
        AddHandler csBtn.Click, AddressOf Globals.Ribbons.Ribbon1.btnFavorites_Click

        Dim newSeparator2 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
        newSeparator2 = Globals.Ribbons.Ribbon1.Factory.CreateRibbonSeparator
        newSeparator2.Name = "Separator15"
        Globals.Ribbons.Ribbon1.mnuFavorites.Items.Add(newSeparator2)
        Globals.Ribbons.Ribbon1.Favorites()
    End Sub
    ''' <summary>
    ''' Follows the same steps as btnarabic_Click with the value "german".
    ''' </summary>
    Private Sub btngerman_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)

        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", "german")
        Call mod_languages.langs("Ribbon1", "german")

        On Error Resume Next
        Globals.Ribbons.Ribbon1.mnuFavorites.Items.Clear()
        Dim csBtn As Microsoft.Office.Tools.Ribbon.RibbonButton
        csBtn = Globals.Ribbons.Ribbon1.Factory.CreateRibbonButton
        csBtn.Label = "Füge Favoriten hinzu..." : csBtn.Tag = csBtn.Label : csBtn.Name = "btnFavorites"
        Globals.Ribbons.Ribbon1.mnuFavorites.Items.Add(csBtn)
        AddHandler csBtn.Click, AddressOf Globals.Ribbons.Ribbon1.btnFavorites_Click

        Dim newSeparator2 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
        newSeparator2 = Globals.Ribbons.Ribbon1.Factory.CreateRibbonSeparator
        newSeparator2.Name = "Separator15"
        Globals.Ribbons.Ribbon1.mnuFavorites.Items.Add(newSeparator2)
        Globals.Ribbons.Ribbon1.Favorites()
    End Sub
    ''' <summary>
    ''' Follows the same steps as btnarabic_Click with the value "italian".
    ''' </summary>
    Private Sub btnitalian_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)

        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", "italian")
        Call mod_languages.langs("Ribbon1", "italian")

        On Error Resume Next
        Globals.Ribbons.Ribbon1.mnuFavorites.Items.Clear()
        Dim csBtn As Microsoft.Office.Tools.Ribbon.RibbonButton
        csBtn = Globals.Ribbons.Ribbon1.Factory.CreateRibbonButton
        csBtn.Label = "Aggiungi preferiti..." : csBtn.Tag = csBtn.Label : csBtn.Name = "btnFavorites"
        Globals.Ribbons.Ribbon1.mnuFavorites.Items.Add(csBtn)
        AddHandler csBtn.Click, AddressOf Globals.Ribbons.Ribbon1.btnFavorites_Click

        Dim newSeparator2 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
        newSeparator2 = Globals.Ribbons.Ribbon1.Factory.CreateRibbonSeparator
        newSeparator2.Name = "Separator15"
        Globals.Ribbons.Ribbon1.mnuFavorites.Items.Add(newSeparator2)
        Globals.Ribbons.Ribbon1.Favorites()
    End Sub
    ''' <summary>
    ''' Follows the same steps as btnarabic_Click with the value "spanish".
    ''' </summary>
    Private Sub btnspanish_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)

        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", "spanish")
        Call mod_languages.langs("Ribbon1", "spanish")

        On Error Resume Next
        Globals.Ribbons.Ribbon1.mnuFavorites.Items.Clear()
        Dim csBtn As Microsoft.Office.Tools.Ribbon.RibbonButton
        csBtn = Globals.Ribbons.Ribbon1.Factory.CreateRibbonButton
        csBtn.Label = "Agregar favoritos..." : csBtn.Tag = csBtn.Label : csBtn.Name = "btnFavorites"
        Globals.Ribbons.Ribbon1.mnuFavorites.Items.Add(csBtn)
        AddHandler csBtn.Click, AddressOf Globals.Ribbons.Ribbon1.btnFavorites_Click

        Dim newSeparator2 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
        newSeparator2 = Globals.Ribbons.Ribbon1.Factory.CreateRibbonSeparator
        newSeparator2.Name = "Separator15"
        Globals.Ribbons.Ribbon1.mnuFavorites.Items.Add(newSeparator2)
        Globals.Ribbons.Ribbon1.Favorites()
    End Sub

    ''' <summary>
    ''' Shows the functions pane; the five other pane buttons below follow these same steps, each
    ''' with its own CTP_ reference, user control and registry value name.
    ''' </summary>
    Private Sub btnfunctions_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        On Error Resume Next

        Dim width As Integer

        ' When reading_layout is False, only the register form appears and no pane is created or
        ' removed.
        If reading_layout = False Then
            Dim csFenster As New frmregister
            csFenster.ShowDialog()
        Else
            ' GetValue returns Nothing when the key or the value is absent, and assigning Nothing
            ' to the Integer gives 0, which selects the fallback width. A non-numeric value fails
            ' to convert, the line is skipped, and width also stays 0.
            width = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCfunctions", Nothing)
            ' The wait cursor is reset at the end of this branch; since errors in between are
            ' skipped, that reset still runs after a failed step.
            Globals.ThisAddIn.Application.Cursor = excel.XlMousePointer.xlWait

            ' Removing the previous pane before adding a new one keeps one functions pane tracked
            ' in CTP_functions, and each click builds a new UCfunctions.
            If CTP_functions IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_functions)
            CTP_functions = Globals.ThisAddIn.CustomTaskPanes.Add(New UCfunctions, " ")
            ' The pane stays hidden while its width and dock position are set, and it becomes
            ' visible only after both are applied.
            CTP_functions.Visible = False
            ' With no saved width and a Label3.Width of 230, this gives 230 + 230/23 = 240, while
            ' a saved value of 300 is used as it is. IIf evaluates both branches, so
            ' UCfunctions.f.Label3 is read even when a saved width exists.
            CTP_functions.Width = IIf(width > 0, width, UCfunctions.f.Label3.Width + (UCfunctions.f.Label3.Width / 23))
            CTP_functions.DockPosition = CTP_dock_position
            CTP_functions.Visible = True
            Globals.ThisAddIn.Application.Cursor = excel.XlMousePointer.xlDefault
        End If
    End Sub

    ''' <summary>
    ''' Uses the pane pattern of btnfunctions_Click, tracked in CTP_formula_helper with its width
    ''' read from the UCformulahelper value.
    ''' </summary>
    Private Sub btnformulahelper_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        On Error Resume Next
        Dim width As Integer
        If reading_layout = False Then
            Dim csFenster As New frmregister
            csFenster.ShowDialog()
        Else
            width = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCformulahelper", Nothing)
            Globals.ThisAddIn.Application.Cursor = excel.XlMousePointer.xlWait

            If CTP_formula_helper IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_formula_helper)
            CTP_formula_helper = Globals.ThisAddIn.CustomTaskPanes.Add(New UCformulahelper, " ")
            CTP_formula_helper.Visible = False
            CTP_formula_helper.Width = IIf(width > 0, width, UCformulahelper.f.Label3.Width + (UCformulahelper.f.Label3.Width / 23))
            CTP_formula_helper.DockPosition = CTP_dock_position
            CTP_formula_helper.Visible = True
            Globals.ThisAddIn.Application.Cursor = excel.XlMousePointer.xlDefault
        End If
    End Sub

    ''' <summary>
    ''' Uses the pane pattern of btnfunctions_Click, tracked in CTP_datacleaning with its width read
    ''' from the UCdatacleaning value.
    ''' </summary>
    Private Sub btndatacleaning_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        On Error Resume Next
        Dim width As Integer
        If reading_layout = False Then
            Dim csFenster As New frmregister
            csFenster.ShowDialog()
        Else
            width = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCdatacleaning", Nothing)
            Globals.ThisAddIn.Application.Cursor = excel.XlMousePointer.xlWait

            If CTP_datacleaning IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_datacleaning)
            CTP_datacleaning = Globals.ThisAddIn.CustomTaskPanes.Add(New UCdatacleaning, " ")
            CTP_datacleaning.Visible = False
            CTP_datacleaning.Width = IIf(width > 0, width, UCdatacleaning.f.Label3.Width + (UCdatacleaning.f.Label3.Width / 23))
            CTP_datacleaning.DockPosition = CTP_dock_position
            CTP_datacleaning.Visible = True
            Globals.ThisAddIn.Application.Cursor = excel.XlMousePointer.xlDefault
        End If
    End Sub
    ''' <summary>
    ''' Uses the pane pattern of btnfunctions_Click; the registry value name here is
    ''' UCsheetscompare, which matches the control name and not the button name.
    ''' </summary>
    Private Sub btnworksheetscompare_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        On Error Resume Next
        Dim width As Integer
        If reading_layout = False Then
            Dim csFenster As New frmregister
            csFenster.ShowDialog()
        Else
            width = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCsheetscompare", Nothing)
            Globals.ThisAddIn.Application.Cursor = excel.XlMousePointer.xlWait

            If CTP_sheetscompare IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_sheetscompare)
            CTP_sheetscompare = Globals.ThisAddIn.CustomTaskPanes.Add(New UCsheetscompare, " ")
            CTP_sheetscompare.Visible = False
            CTP_sheetscompare.Width = IIf(width > 0, width, UCsheetscompare.f.Label3.Width + (UCsheetscompare.f.Label3.Width / 23))
            CTP_sheetscompare.DockPosition = CTP_dock_position
            CTP_sheetscompare.Visible = True
            Globals.ThisAddIn.Application.Cursor = excel.XlMousePointer.xlDefault
        End If
    End Sub

    ''' <summary>
    ''' Returns True as soon as a read stream to the web address opens, and False on any exception
    ''' such as no network, a failed name lookup or an HTTP error. The Using blocks dispose the
    ''' stream and the client on both paths. Because the function is Shared, it can be called
    ''' without a ribbon instance.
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
    ''' Uses the pane pattern of btnfunctions_Click, tracked in CTP_listscompare with its width read
    ''' from the UClistscompare value.
    ''' </summary>
    Private Sub btnlistscompare_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        On Error Resume Next
        Dim width As Integer
        If reading_layout = False Then
            Dim csFenster As New frmregister
            csFenster.ShowDialog()
        Else
            width = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UClistscompare", Nothing)
            Globals.ThisAddIn.Application.Cursor = excel.XlMousePointer.xlWait

            If CTP_listscompare IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_listscompare)
            CTP_listscompare = Globals.ThisAddIn.CustomTaskPanes.Add(New UClistscompare, " ")
            CTP_listscompare.Visible = False
            CTP_listscompare.Width = IIf(width > 0, width, UClistscompare.f.Label3.Width + (UClistscompare.f.Label3.Width / 23))
            CTP_listscompare.DockPosition = CTP_dock_position
            CTP_listscompare.Visible = True
            Globals.ThisAddIn.Application.Cursor = excel.XlMousePointer.xlDefault
        End If
    End Sub

    ''' <summary>
    ''' Shows frmUpdateCheck modally, and any error in creating or showing it is skipped.
    ''' </summary>
    Private Sub btnCheckUpdate_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        On Error Resume Next
        Dim csFenster As New frmUpdateCheck
        csFenster.ShowDialog()
    End Sub


    ''' <summary>
    ''' Splits on every comma with no trimming and no quote handling, so "a, b,,c" gives "a", " b",
    ''' "" and "c", and an empty string gives one empty element. A Nothing argument throws, because
    ''' this function has no error handling.
    ''' </summary>
    Shared Function split_string(ByVal LineOfText As String) As Array
        Dim Values() As String = LineOfText.Split(New Char() {","c})
        Return (Values)
    End Function

    ''' <summary>
    ''' Behaves the same as btnFavorites_Click; the language handlers attach the rebuilt menu button
    ''' to btnFavorites_Click, not to this method.
    ''' </summary>
    Sub btnFavorites1_Click(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        On Error Resume Next
        Dim csFenster As frmFavorites
        If reading_layout = False Then
            Dim csFenster1 As New frmregister
            csFenster1.ShowDialog()
        Else
            csFenster = New frmFavorites
            csFenster.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' Attached at run time to the btnFavorites button that the language handlers create, and gated
    ''' by reading_layout in the same way as the pane buttons.
    ''' </summary>
    Sub btnFavorites_Click(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        On Error Resume Next
        Dim csFenster As frmFavorites
        If reading_layout = False Then
            Dim csFenster1 As New frmregister
            csFenster1.ShowDialog()
        Else
            csFenster = New frmFavorites
            csFenster.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Uses the pane pattern of btnfunctions_Click, tracked in CTP_extracttext with its width read
    ''' from the UCextracttext value.
    ''' </summary>
    Private Sub btnExtractText_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        On Error Resume Next
        Dim width As Integer
        If reading_layout = False Then
            Dim csFenster As New frmregister
            csFenster.ShowDialog()
        Else
            width = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCextracttext", Nothing)
            Globals.ThisAddIn.Application.Cursor = excel.XlMousePointer.xlWait

            If CTP_extracttext IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_extracttext)
            CTP_extracttext = Globals.ThisAddIn.CustomTaskPanes.Add(New UCextracttext, " ")
            CTP_extracttext.Visible = False
            CTP_extracttext.Width = IIf(width > 0, width, UCextracttext.f.Label3.Width + (UCextracttext.f.Label3.Width / 23))
            CTP_extracttext.DockPosition = CTP_dock_position
            CTP_extracttext.Visible = True
            Globals.ThisAddIn.Application.Cursor = excel.XlMousePointer.xlDefault
        End If
    End Sub

End Class
