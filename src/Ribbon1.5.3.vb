' Extends the ribbon class with three jobs: building a favorites menu from registry values,
' reading the Excel version through a new COM instance, and switching most ribbon controls on or
' off together. Favorites_Copy turns each value name under the current user's Favorites key into a
' button under mnuFavorites, but only if a value with the same name in the parent key reads as
' true. disable_all_ribbon and enable_all_ribbon set the same controls in the same order, so a
' control added to one list must also be added to the other.
Imports System.Management
Imports Microsoft.Win32
Imports Microsoft.Office.Tools.Ribbon

Partial Public Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    Sub Favorites_Copy()
        ' The key is opened for writing, but only read here; if it is missing, no buttons are
        ' added.
        Dim Key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Dose\Favorites", True)
        If Not Key Is Nothing Then
            ' Each value name becomes one button, so the order of buttons follows the order in
            ' which the registry returns the names.
            Dim arrManagers() As String = Key.GetValueNames()
            For Each strManager As String In arrManagers
                Dim arrFiles() As String = Split(Key.GetValue("Favorites"), strManager)
                Dim btn As RibbonButton = Me.Factory.CreateRibbonButton
                btn.Label = strManager
                ' The Tag keeps the value name so the shared click handler can tell which favorite
                ' was pressed.
                btn.Tag = strManager
                ' A name with no matching value in the parent key gives Nothing, which converts to
                ' False, so that favorite is hidden.
                Dim enabled As Boolean = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Dose", strManager, Nothing)
                ' An empty label comes from the key's unnamed default value, and that value is
                ' always skipped.
                If btn.Label <> "" And enabled Then
                    ' Every favorite button gets the same Name and the same click handler, so the
                    ' Tag is the only thing that tells them apart.
                    btn.Name = "btncopy"
                    btn.Image = Me.btncountbycolor.Image
                    mnuFavorites.Items.Add(btn)
                    AddHandler btn.Click, AddressOf btncopy_Click
                End If
            Next
        End If
    End Sub

    Public Shared Function GetExcelVersion() As Integer
        Dim objExcel As Object = Nothing
        Dim excelVersion As Integer = 0
        Try
            ' A fresh Excel instance is started just to read its version, so the call is slow and
            ' needs Excel to be installed.
            objExcel = CreateObject("Excel.Application")
            excelVersion = objExcel.Version()
            Dim officeBuildNumber As Integer = objExcel.Build

        Catch ex As Exception

        Finally
            Try
                ' If CreateObject failed, objExcel is Nothing and ReleaseComObject throws; the
                ' empty Catch swallows that error.
                Dim IsExcelReleased = System.Runtime.InteropServices.Marshal.ReleaseComObject(objExcel)
            Catch
            End Try
            ' The forced collection lets the released COM wrapper be finalized straight away
            ' rather than later.
            GC.Collect()
        End Try

        Return excelVersion
    End Function


    Public Sub disable_all_ribbon()

        btndeleterows.Enabled = False
        btnremovespaces.Enabled = False
        btnmerge.Enabled = False
        btnsplit.Enabled = False
        btnchangecase.Enabled = False
        btnfillbeforeafter.Enabled = False
        btnExtractText.Enabled = False
        btnsheetsname.Enabled = False
        btncalendarshow.Enabled = False
        btnrowtocolumn.Enabled = False
        btnworkarea.Enabled = False
        btnreadinglayout.Enabled = False
        btnnavigation.Enabled = False
        btninsertempty.Enabled = False
        btncolorduplicates.Enabled = False
        btndeleteblanksheets.Enabled = False
        btnsortsheets.Enabled = False
        btncommentsassistant.Enabled = False
        btnfilter.Enabled = False
        btnclear.Enabled = False
        Menu4.Enabled = False
        btnsettings.Enabled = False
        btnimportfilesnames.Enabled = False
        btnexportsheets.Enabled = False
        btnbackup.Enabled = False
        btncharsnumbers.Enabled = False
        btnwriteoutamounts.Enabled = False
        btnrandomgenerator.Enabled = False
        btncolumns.Enabled = False
        btncountsheets.Enabled = False
        btncountwords.Enabled = False
        btncountchars.Enabled = False
        btncountbycolor.Enabled = False
        btnformulahelper.Enabled = False
        btnfunctions.Enabled = False
        btndatacleaning.Enabled = False
        btnworksheetscompare.Enabled = False

        ' The menus are switched off as well as the buttons, so nothing inside them can be opened
        ' while the ribbon is disabled.
        mnuselect.Enabled = False
        mnuinsert.Enabled = False
        mnudelete.Enabled = False
        mnutext.Enabled = False

    End Sub

    Public Sub enable_all_ribbon()

        btndeleterows.Enabled = True
        btnremovespaces.Enabled = True
        btnmerge.Enabled = True
        btnsplit.Enabled = True
        btnchangecase.Enabled = True
        btnfillbeforeafter.Enabled = True
        btnExtractText.Enabled = True
        btnsheetsname.Enabled = True
        btncalendarshow.Enabled = True
        btnrowtocolumn.Enabled = True
        btnworkarea.Enabled = True
        btnreadinglayout.Enabled = True
        btnnavigation.Enabled = True
        btninsertempty.Enabled = True
        btncolorduplicates.Enabled = True
        btndeleteblanksheets.Enabled = True
        btnsortsheets.Enabled = True
        btncommentsassistant.Enabled = True
        btnfilter.Enabled = True
        btnclear.Enabled = True
        Menu4.Enabled = True
        btnsettings.Enabled = True
        btnimportfilesnames.Enabled = True
        btnexportsheets.Enabled = True
        btnbackup.Enabled = True
        btncharsnumbers.Enabled = True
        btnwriteoutamounts.Enabled = True
        btnrandomgenerator.Enabled = True
        btncolumns.Enabled = True
        btncountsheets.Enabled = True
        btncountwords.Enabled = True
        btncountchars.Enabled = True
        btncountbycolor.Enabled = True
        btnformulahelper.Enabled = True
        btnfunctions.Enabled = True
        btndatacleaning.Enabled = True
        btnworksheetscompare.Enabled = True

        mnuselect.Enabled = True
        mnuinsert.Enabled = True
        mnudelete.Enabled = True
        mnutext.Enabled = True
    End Sub


End Class
