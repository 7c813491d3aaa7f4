Imports Microsoft.Office.Tools.Ribbon

''' <summary>
''' Loads the add-in through the shared Host and checks the ribbon that loading builds.
''' </summary>
Public Class StartupTests
    <Fact>
    Public Sub LoadingTheAddInRunsStartupAndGivesTheDoseTab()
        Dim ribbon = Host.Ribbons.Single()
        ' Group1 is searched across every tab, and Single fails the test if that name is missing
        ' or appears more than once.
        Dim editing = ribbon.Tabs.SelectMany(Function(t) t.Groups).Single(Function(g) g.Name = "Group1")
        Dim mnuinsert = editing.Items.Single(Function(i) i.Name = "mnuinsert")
        Assert.Equal("InsertCellMenu", mnuinsert.OfficeImageId)
        Dim dose = ribbon.Tabs.Single(Function(t) t.Label = "DOSE")
        Assert.Equal({"Dose Favorites", "View", "Editing", "Sheets", "Info.", "Formula", "Data Cleaning", "Comparison", "Settings"},
                     dose.Groups.Select(Function(g) g.Label).ToArray())
    End Sub
End Class
