Partial Public Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    ''' <summary>
    ''' The debugger steps over this constructor.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        ' MyClass.New runs this class's parameterless constructor, so the ribbon factory and
        ' InitializeComponent are already done before the ribbon joins the container.
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            ' Adding to the container lets the container dispose of this ribbon along with itself.
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        ' RibbonBase must be built with the ribbon factory from Globals. Every ribbon instance
        ' comes through this constructor.
        MyBase.New(Globals.Factory.GetRibbonFactory())

        'This call is required by the Component Designer.
        InitializeComponent()

        ' The handlers are attached only after InitializeComponent, because the control fields are
        ' Nothing before it runs. AddHandler binds to the object held at this moment, so if a
        ' field is later given a new control, that control gets no handler.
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
        ' This handler does nothing until Timer1 is enabled.
        AddHandler Timer1.Tick, AddressOf Timer1_Tick
        AddHandler btnselectmerge.Click, AddressOf btnselectmerge_Click
        AddHandler btnSelectInterval.Click, AddressOf btnSelectInterval_Click
        AddHandler btnSelectSpecificCells.Click, AddressOf btnSelectSpecificCells_Click
        AddHandler btnselectlastrow.Click, AddressOf btnselectlastrow_Click
        AddHandler btnselectlastcolumn.Click, AddressOf btnselectlastcolumn_Click
        AddHandler btninsertempty.Click, AddressOf btninsertempty_Click
        AddHandler btnrandomgenerator.Click, AddressOf btnrandomgenerator_Click

    End Sub

End Class
