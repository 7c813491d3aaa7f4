' Sets up the ribbon when it loads by reading per-user registry settings for Excel and for the
' add-in, storing them in fields, and showing or hiding groups and menus to match. Each step sits
' in its own Try with an empty Catch, so a step that fails leaves its fields at their defaults and
' the next step still runs. Excel's options are read before load_settings, so the add-in's saved
' visibility values are the ones that finally apply to the favourites groups. Each recent-file
' button keeps a registry value name in its Tag, and RecentFile_Click reads the path back from the
' registry when it is clicked. Tools keeps named string values that the load passes in.
Imports Microsoft.Win32
Imports Microsoft.Office.Tools.Ribbon
Partial Public Class Ribbon1
    Inherits RibbonBase

    ''' <summary>
    ''' True only when VBAWarnings reads 0. It stays False when the Security key or the value is
    ''' missing, because the read defaults to 1.
    ''' </summary>
    Dim vbaWarningsDisabled As Boolean
    Dim screenHeight, screenWidth As Integer
    Dim thisRibbon As Ribbon1
    Dim compSetting As String
    Dim isLoadingFinished As Boolean
    Dim ribbonCustomizationEnabled, viewRibbon, reporterTab As Boolean
    Dim fileFormatPrompt As String
    ''' <summary>
    ''' Typed Object because Registry.GetValue returns Object and the fallback below is the integer
    ''' 0, not a path string.
    ''' </summary>
    Dim path__, temp_drive, temp_drive1, temp_drive2 As Object
    Dim programsPath, startMenuPath, startupPath, programfiles___ As String

    ''' <summary>
    ''' Step order matters: check_reg runs after its counter is reset, and the favourites menus are
    ''' cleared before they are rebuilt.
    ''' </summary>
    Private Sub Ribbon1_Load(ByVal sender As Object, ByVal e As RibbonUIEventArgs) Handles Me.Load
        Try
            ' Only creates the key when opening it returns Nothing, so an existing key and its
            ' values are left alone.
            Dim folder As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Dose", False)
            If folder Is Nothing Then
                Dim newFolder As RegistryKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\Dose")
            End If
        Catch ex As Exception
        End Try
        Dim key As RegistryKey
        Try
            ' Application.Version gives a string such as "16.0", so the path points at the running
            ' Excel's own key.
            key = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Office\" & Globals.ThisAddIn.Application.Version & "\Excel\Security", False)
        Catch ex As Exception
        End Try
        Try
            If Not key Is Nothing Then
                ' The default of 1 means a missing value never counts as disabled. The Object
                ' result is compared to 0 through late binding.
                If Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Microsoft\Office\" & Globals.ThisAddIn.Application.Version & "\Excel\Security", "VBAWarnings", 1) = 0 Then vbaWarningsDisabled = True
            End If
        Catch
        End Try
        Try
            frmbackup.show_hide_tabs()
        Catch ex As Exception
        End Try
        ' WorkingArea leaves out the taskbar, so these are the usable height and width of the
        ' primary screen.
        screenHeight = Screen.PrimaryScreen.WorkingArea.Height
        screenWidth = Screen.PrimaryScreen.WorkingArea.Width
        thisRibbon = Me
        Try
            ' GetValue returns Nothing when the key is missing. CStr(Nothing) is Nothing, and VB
            ' treats Nothing <> "" as False, so both a missing value and an empty one skip
            ' ApplyValue.
            compSetting = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\Fabrikam", "Comp25", Nothing))
        Catch ex As Exception
        End Try
        If compSetting <> "" Then
            Try
                Tools.ApplyValue("Comp", compSetting)
            Catch
            End Try
        End If
        ' Both are reset before check_reg runs, so its counting starts at zero on every load.
        reg_count_finished = 0
        isLoadingFinished = False
        Try
            check_reg()
        Catch ex As Exception
        End Try
        Dim key1 As RegistryKey
        Try
            ' The presence of this key picks the branch below: if it exists the options are read,
            ' otherwise defaults are written.
            key1 = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\" + Globals.ThisAddIn.Application.Version + "\Excel\Resiliency\DocumentRecovery", False)
        Catch ex As Exception
        End Try
        Try
            If Not key1 Is Nothing Then
                ' SetValue stores Booleans as the strings "True" and "False", and VB's conversion
                ' makes those compare equal to True and False here. A missing value falls back to
                ' False.
                If Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Office\" + Globals.ThisAddIn.Application.Version + "\Excel\Options", "EnableRibbonCustomizationUI", False) = True Then
                    ribbonCustomizationEnabled = True
                Else
                    ribbonCustomizationEnabled = False
                End If
                If Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Office\" + Globals.ThisAddIn.Application.Version + "\Excel\Options", "ViewDoseRibbon", False) = True Then
                    viewRibbon = True
                    mnuFavorites.Visible = True
                    Group3.Visible = True
                Else
                    viewRibbon = False
                    mnuFavorites.Visible = False
                    Group3.Visible = False
                End If
                If Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Office\" + Globals.ThisAddIn.Application.Version + "\Excel\Options", "DoseReporterTab", False) = True Then
                    reporterTab = True
                    Group2.Visible = True
                Else
                    reporterTab = False
                    Group2.Visible = False
                End If
            Else
                ' Writes the defaults and sets the fields to match. mnuFavorites and Group2 are
                ' not changed in this branch; load_settings sets their visibility next.
                Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Office\" + Globals.ThisAddIn.Application.Version + "\Excel\Options", "EnableRibbonCustomizationUI", False)
                Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Office\" + Globals.ThisAddIn.Application.Version + "\Excel\Options", "MrgVewBar", True)
                ribbonCustomizationEnabled = False
                Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Office\" + Globals.ThisAddIn.Application.Version + "\Excel\Options", "ViewDoseRibbon", True)
                Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Office\" + Globals.ThisAddIn.Application.Version + "\Excel\Options", "DoseReporterTab", True)
                viewRibbon = True
                Group3.Visible = True
                reporterTab = True
            End If
        Catch
        End Try
        ' After Excel's own options, so the favourites groups show where Settings keeps them.
        Try
            load_settings()
        Catch ex As Exception
        End Try
        Try
            If Not Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\" & Globals.ThisAddIn.Application.Version & "\Common\General", False) Is Nothing Then
                ' A non-empty stored value is kept. An empty one makes the field take the
                ' binary-workbook label.
                If Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Office\" + Globals.ThisAddIn.Application.Version + "\Common\General", "ShownFileFmtPrompt", "") <> "" Then
                    fileFormatPrompt = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Office\" + Globals.ThisAddIn.Application.Version + "\Common\General", "ShownFileFmtPrompt", False))
                Else
                    fileFormatPrompt = "Microsoft Office Excel 2007 Binary Workbook"
                End If
            Else
                ' Only the registry is written here, so fileFormatPrompt stays unset for this load
                ' when the General key was missing.
                Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Office\" + Globals.ThisAddIn.Application.Version + "\Common\General", "ShownFileFmtPrompt", "Microsoft Office Excel 2007 Binary Workbook")
            End If
        Catch
        End Try
        Dim folder1 As RegistryKey
        Dim key2 As String()
        Dim i As Integer
        Dim mnuTmp As RibbonButton
        Try
            folder1 = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Office\" & Globals.ThisAddIn.Application.Version & "\Excel\recent files", False)
            If folder1 IsNot Nothing Then
                ' One button per value name: Name and Tag hold the value name, and Label holds the
                ' data stored under it.
                key2 = folder1.GetValueNames
                For i = 0 To key2.Length - 1
                    Dim item As String = key2(i)
                    Dim RecentList() As String = Split("item1|item2|item3", item)
                    mnuTmp = Me.Factory.CreateRibbonButton
                    mnuTmp.Name = item
                    mnuTmp.Label = CStr(Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Microsoft\Office\" & Globals.ThisAddIn.Application.Version & "\Excel\recent files", item, Nothing))
                    mnuTmp.Tag = item
                    Me.Menu4.Items.Add(mnuTmp)
                    ' RecentFile_Click looks the path up again at click time, so it opens whatever
                    ' the value holds by then.
                    AddHandler mnuTmp.Click, AddressOf Me.RecentFile_Click
                Next
            End If
        Catch ex As Exception
        End Try
        Try
            ' ToList takes a copy, so items can be removed while looping. "Add Favorites..." and its
            ' separator are kept, and every other item is cleared before Favorites rebuilds the menu.
            For Each item As RibbonControl In Me.mnuFavorites.Items.ToList()
                If Not item.Name Like "btnFavorites*" AndAlso TypeOf item IsNot RibbonSeparator Then Me.mnuFavorites.Items.Remove(item)
            Next
        Catch ex As Exception
        End Try
        Try
            Me.Favorites()
        Catch ex As Exception
        End Try
        Try
            ' Same pruning as the favourites menu above, done before Favorites1 fills
            ' mnuFavorites1 again, so loading twice does not leave duplicate items.
            For Each bttn1 As RibbonControl In Me.mnuFavorites1.Items.ToList()
                If Not bttn1.Name Like "btnFavorites*" AndAlso TypeOf bttn1 IsNot RibbonSeparator Then Me.mnuFavorites1.Items.Remove(bttn1)
            Next
        Catch ex As Exception
        End Try
        Try
            Me.Favorites1()
        Catch ex As Exception
        End Try
        Try
            ' CreateSubKey opens the key or creates it, so the check below normally succeeds and
            ' the Else branch is reached only if the open still fails.
            Dim folder2 As RegistryKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandBlock")
            If Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandBlock", False) IsNot Nothing Then
                ' A value that is missing gives the default instead: 0 for these four, and a fixed
                ' folder path for the four below.
                path__ = Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\user shell folders", "AppData", 0)
                temp_drive = Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\user shell folders", "LOCALAPPDATA", 0)
                temp_drive1 = Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\user shell folders", "Cache", 0)
                temp_drive2 = Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\user shell folders", "Cookies", 0)
                ' The fallback paths keep %UserName% as literal text; nothing in this file expands
                ' it.
                programsPath = Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\user shell folders", "Programs", "C:\Users\Public\Desktop\Microsoft Office\")
                startMenuPath = Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\user shell folders", "StartMenu", "C:\Users\%UserName%\AppData\Roaming\Microsoft\Windows\Start Menu\")
                startupPath = Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\user shell folders", "Startup", "C:\Users\%UserName%\AppData\Roaming\Microsoft\Windows\Start Menu\Programs\Startup\")
                programfiles___ = Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\user shell folders", "ProgramFilesPath", "C:\Program Files\")
            Else
                ' Uses the same fallbacks as the reads above, so the fields hold the same values
                ' whether a value was missing or this branch ran.
                path__ = 0
                temp_drive = 0
                temp_drive1 = 0
                temp_drive2 = 0
                programsPath = "C:\Users\Public\Desktop\Microsoft Office\"
                startMenuPath = "C:\Users\%UserName%\AppData\Roaming\Microsoft\Windows\Start Menu\"
                startupPath = "C:\Users\%UserName%\AppData\Roaming\Microsoft\Windows\Start Menu\Programs\Startup\"
                programfiles___ = "C:\Program Files\"
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Reads back what the settings dialog stores (frmbackup's OK): the reading-layout colours,
    ''' the side the panes dock on and the tabs the favourites group shows on, with the same defaults.
    ''' </summary>
    Private Sub load_settings()
        ' Each read passes a default that is used when the value or key is missing: 1 or 0 for the
        ' option states and a colour name or hex code for the text fields.
        cHighlightCellBackcolor1 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "cHighlightCellBackcolor", 1)
        cHighlightCellFontcolor1 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "cHighlightCellFontcolor", 1)
        cHighlightCrossBackcolor1 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "cHighlightCrossBackcolor", 1)
        cHighlightCrossFontcolor1 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "cHighlightCrossFontcolor", 0)
        txtHighlightCrossBackcolor1 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "txtHighlightCrossBackcolor", "#ffefe6")
        txtHighlightCellBackcolor1 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "txtHighlightCellBackcolor", "LightSkyBlue")
        txtHighlightCellFontcolor1 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "txtHighlightCellFontcolor", "Red")
        txtHighlightCrossFontcolor1 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEReadingLayout", "txtHighlightCrossFontcolor", "Red")
        ' Right (2) unless the dialog saved Left, as frmbackup shows it by default.
        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\CTPdockpos", "CTPright", True) = True Then
            CTP_dock_position = 2
        Else
            CTP_dock_position = 0
        End If
        ' The DOSE tab's group and menu, and Home's group, as OK sets them (DOSE only by default).
        CTP_Favrites_Dose_show = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\CTPdockpos", "CTP_Favrites_Dose_show", True)
        CTP_Favrites_Home_show = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\CTPdockpos", "CTP_Favrites_Home_show", False)
        ' These overwrite the visibility set earlier from Excel's options, so the saved add-in
        ' settings decide what is finally shown.
        mnuFavorites.Visible = CTP_Favrites_Dose_show
        Group3.Visible = CTP_Favrites_Dose_show
        Group2.Visible = CTP_Favrites_Home_show
    End Sub

    ''' <summary>
    ''' Opens the workbook of a recent-files button; its Tag names the value under "recent files"
    ''' that holds the path.
    ''' </summary>
    Private Sub RecentFile_Click(ByVal sender As Object, ByVal e As RibbonControlEventArgs)
        ' Any error, such as a sender that is not a RibbonButton or a failed Open, moves on to the
        ' next statement without a message.
        On Error Resume Next
        Dim path As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Microsoft\Office\" & Globals.ThisAddIn.Application.Version & "\Excel\recent files", CStr(CType(sender, RibbonButton).Tag), Nothing))
        ' A missing value gives Nothing, and Nothing <> "" is False, so no workbook is opened.
        If path <> "" Then Globals.ThisAddIn.Application.Workbooks.Open(path)
    End Sub
End Class

''' <summary>
''' Values that the ribbon takes at load from outside settings, kept by name.
''' </summary>
Friend NotInheritable Class Tools
    ''' <summary>
    ''' Shared, so one dictionary serves every caller for the life of the process.
    ''' </summary>
    Friend Shared ReadOnly Values As New Dictionary(Of String, String)

    Friend Shared Sub ApplyValue(ByVal name As String, ByVal value As String)
        ' The indexer adds a new name or overwrites an existing one, so a name given twice keeps
        ' the last value. A Nothing name throws, and the only caller shown catches that.
        Values(name) = value
    End Sub
End Class
