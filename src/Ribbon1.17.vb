' An Excel ribbon class that builds itself through the VSTO ribbon factory, lets the designer's
' InitializeComponent create its controls, then attaches a handler to each button's Click event
' and to Timer1's Tick event. Its fields hold state shared by those handlers: a MySQL connection,
' command and reader, a WebClient, a calendar control and progress form, plus counters and string
' buffers. Dispose releases the designer's component list before handing off to the base ribbon.
Imports System.Net
Imports Microsoft.Office.Core
Imports MySql.Data.MySqlClient

Partial Public Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    ''' <summary>
    ''' Shared, so a single value is held for every Ribbon1 instance and can be reached without an
    ''' instance reference.
    ''' </summary>
    Public Shared f As Ribbon1
    ''' <summary>
    ''' Field initializers run whenever an instance is constructed, so both the calendar control and
    ''' the progress form exist even if no handler ever shows them.
    ''' </summary>
    Dim cld As UCcalendar = New UCcalendar()
    Dim wnd As frmprograsbar = New frmprograsbar()

    Dim rng As Microsoft.Office.Interop.Excel.Range
    Public reg_count_finished As Integer
    Public reg_completed As Integer

    Dim mysqlconnection As MySqlConnection

    Public sql As String
    Public dbcomm As MySqlCommand
    Public dbread As MySqlDataReader

    Dim myRibbon As IRibbonUI

    Dim readValue2 As String
    Dim readValue6 As String

    Dim check_reg_load As Integer

    Dim E_collect As String
    Dim readValue As String
    Dim readValue_d1, readValue_d2 As String

    Dim version As String
    ''' <summary>
    ''' Read once from the executing assembly when the instance is constructed.
    ''' </summary>
    Dim VersionNo As System.Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version

    Dim create_new_user As Boolean

    ''' <summary>
    ''' Declaring the upper bound as 10 gives eleven slots, indexes 0 through 10.
    ''' </summary>
    Dim split_buffer1(10) As String
    Dim wClient As New WebClient()
    ''' <summary>
    ''' Starts at zero, so the first progress value compared against it counts as new.
    ''' </summary>
    Dim pbLastPct As Integer = 0
    Dim g As String
    Private h As Integer

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        ' MyClass.New calls this class's parameterless constructor, so the controls are built and
        ' every handler is attached before the ribbon is added to the container.
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        ' The base ribbon class cannot be constructed without the factory supplied by the add-in's
        ' Globals.
        MyBase.New(Globals.Factory.GetRibbonFactory())

        'This call is required by the Component Designer.
        InitializeComponent()

        ' These handlers must be attached after InitializeComponent, because the button objects
        ' are created there. Each AddHandler adds one subscription, so attaching the same handler
        ' again elsewhere would make it run twice per click.
        AddHandler btnrowtocolumn.Click, AddressOf btnrowtocolumn_Click
        AddHandler btnworkarea.Click, AddressOf btnworkarea_Click
        AddHandler btnreadinglayout.Click, AddressOf btnreadinglayout_Click
        AddHandler btnexportsheets.Click, AddressOf btnexportsheets_Click
        AddHandler btnbackup.Click, AddressOf btnbackup_Click
        AddHandler btndeleteblanksheets.Click, AddressOf btndeleteblanksheets_Click
        AddHandler btnsortsheets.Click, AddressOf btnsortsheets_Click
        AddHandler btnnavigation.Click, AddressOf btnnavigation_Click
        AddHandler btnsettings.Click, AddressOf btnsettings_Click
        AddHandler btncountsheets.Click, AddressOf btncountsheets_Click
        AddHandler btncountwords.Click, AddressOf btncountwords_Click
        AddHandler btncountchars.Click, AddressOf btncountchars_Click
        AddHandler btncommentsassistant.Click, AddressOf btncommentsassistant_Click
        AddHandler btnimportfilesnames.Click, AddressOf btnimportfilesnames_Click
        AddHandler btnfilter.Click, AddressOf btnfilter_Click
        AddHandler btnclear.Click, AddressOf btnclear_Click
        AddHandler btnselectrange.Click, AddressOf btnselectrange_Click
        ' This only subscribes to the Tick event; Tick fires only while the timer is enabled.
        AddHandler Timer1.Tick, AddressOf Timer1_Tick
        AddHandler btnselectmerge.Click, AddressOf btnselectmerge_Click
        AddHandler btnSelectInterval.Click, AddressOf btnSelectInterval_Click
        AddHandler btnSelectSpecificCells.Click, AddressOf btnSelectSpecificCells_Click
        AddHandler btnselectlastrow.Click, AddressOf btnselectlastrow_Click
        AddHandler btnselectlastcolumn.Click, AddressOf btnselectlastcolumn_Click
        AddHandler btninsertempty.Click, AddressOf btninsertempty_Click
        AddHandler btnrandomgenerator.Click, AddressOf btnrandomgenerator_Click
        AddHandler btnInsertTitleRows.Click, AddressOf btnInsertTitleRows_Click
        AddHandler btncalendarshow.Click, AddressOf btncalendarshow_Click
        AddHandler btnFillBlankCells.Click, AddressOf btnFillBlankCells_Click
        AddHandler btnInsertCheckBoxes.Click, AddressOf btnInsertCheckBoxes_Click
        AddHandler btnInsertOptionButtons.Click, AddressOf btnInsertOptionButtons_Click
        AddHandler btndeleterows.Click, AddressOf btndeleterows_Click
        AddHandler btncolumns.Click, AddressOf btncolumns_Click
        AddHandler btndeleteillustrations.Click, AddressOf btndeleteillustrations_Click
        AddHandler btnDeleteCheckBoxes.Click, AddressOf btnDeleteCheckBoxes_Click
        AddHandler btnDeleteOptionButtons.Click, AddressOf btnDeleteOptionButtons_Click
        AddHandler btnRemoveallMacro.Click, AddressOf btnRemoveallMacro_Click
        AddHandler btnremovespaces.Click, AddressOf btnremovespaces_Click
        AddHandler btnchangecase.Click, AddressOf btnchangecase_Click
        AddHandler btncharsnumbers.Click, AddressOf btncharsnumbers_Click
        AddHandler btnsplit.Click, AddressOf btnsplit_Click
        AddHandler btnfillbeforeafter.Click, AddressOf btnfillbeforeafter_Click
        AddHandler btnremovebyposition.Click, AddressOf btnremovebyposition_Click
        AddHandler btnreversetextorder.Click, AddressOf btnreversetextorder_Click
        AddHandler btnShadeRowColumn.Click, AddressOf btnShadeRowColumn_Click
        AddHandler btncellcolorsadd.Click, AddressOf btncellcolorsadd_Click
        AddHandler btncolorduplicates.Click, AddressOf btncolorduplicates_Click
        AddHandler btncountbycolor.Click, AddressOf btncountbycolor_Click
        AddHandler btnmerge.Click, AddressOf btnmerge_Click
        AddHandler btnwriteoutamounts.Click, AddressOf btnwriteoutamounts_Click
        AddHandler btnConvertHyperlinks.Click, AddressOf btnConvertHyperlinks_Click
        AddHandler btnsheetsname.Click, AddressOf btnsheetsname_Click

    End Sub

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally ensures the base ribbon is disposed even if disposing the component list
        ' throws.
        Try
            ' When disposing is False, the call comes from finalization, so the managed component
            ' list is left alone and only the base class cleans up.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
