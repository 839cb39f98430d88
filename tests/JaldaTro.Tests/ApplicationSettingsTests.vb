Imports System.ComponentModel
Imports System.IO
Imports JaldaTro
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.GridView
Imports Telerik.Windows.Data
Imports Xunit

''' <summary>
''' One class, so the tests run one after another on the one shared ApplicationSettings. Its file
''' goes under a temporary folder (XDG_CONFIG_HOME is where Mono puts ApplicationData).
''' </summary>
Public Class ApplicationSettingsTests

    ''' <summary>
    ''' A shared constructor runs once, before the class is first used, so every test here points
    ''' XDG_CONFIG_HOME at one new folder. The "N" Guid format gives 32 hex digits with no hyphens,
    ''' which keeps the folder name unique per run. The variable is set for the whole process.
    ''' </summary>
    Shared Sub New()
        Dim folder = Path.Combine(Path.GetTempPath(), "JaldaTro.Tests." & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", folder)
    End Sub

    ''' <summary>The shared settings with no saved file and no users.</summary>
    Private Shared Function Cleared() As ApplicationSettings
        ' GetInstance hands back the one shared instance. Earlier tests leave a saved file and
        ' user entries on it, so both the reset and the Clear are needed for each test to start
        ' empty.
        Dim settings = ApplicationSettings.GetInstance()
        settings.ResetState()
        settings.UserSettings.Clear()
        Return settings
    End Function

    ''' <summary>The next session's settings: a new instance that loads what was saved.</summary>
    Private Shared Function Reloaded() As ApplicationSettings
        ' Passing True lets Activator call the non-public parameterless constructor. This bypasses
        ' GetInstance and gives a second instance beside the shared one. Nothing is read until
        ' LoadState is called, so its values come only from the saved file.
        Dim settings = DirectCast(Activator.CreateInstance(GetType(ApplicationSettings), True), ApplicationSettings)
        settings.LoadState()
        Return settings
    End Function

    <Fact>
    Public Sub SavedSettingsAreReadByANewInstance()
        Dim settings = Cleared()
        settings.UserName = "anna"
        settings.UserID = 7
        settings.WSType = "O"
        settings.RememberMe = True
        settings.SaveState()

        Dim again = Reloaded()
        Assert.True(again.SettingsExists())
        Assert.Equal("anna", again.UserName)
        Assert.Equal(7, again.UserID)
        Assert.Equal("O", again.WSType)
        Assert.True(again.RememberMe)
        ' UserSettings was cleared first, so this checks that saving and reloading builds a
        ' current user entry for the user name that was set.
        Assert.Equal("anna", again.CurrentUserSetting.UserName)
    End Sub

    <Fact>
    Public Sub ResetRemovesTheSavedSettings()
        Dim settings = Cleared()
        settings.UserName = "anna"
        settings.WSType = "O"
        settings.SaveState()

        settings.ResetState()

        ' After ResetState the reloaded instance shows the defaults: an empty UserName, WSType "L"
        ' and no current user setting.
        Assert.False(settings.SettingsExists())
        Dim again = Reloaded()
        Assert.Equal("", again.UserName)
        Assert.Equal("L", again.WSType)
        Assert.Null(again.CurrentUserSetting)
    End Sub

    ''' <summary>
    ''' Each call builds a new grid with the same three bound columns in the same order. This lets a
    ''' layout taken from one grid be matched onto another grid's columns.
    ''' </summary>
    Private Shared Function LoanGrid() As RadGridView
        Dim grid As New RadGridView()
        For Each member In {"Name", "Amount", "Date"}
            grid.Columns.Add(New GridViewDataColumn With {.DataMemberBinding = New System.Windows.Data.Binding(member), .Header = member})
        Next
        Return grid
    End Function

    <Fact>
    Public Sub GridLayoutSavedFromOneGridRestoresOntoAnother()
        Dim settings = Cleared()
        settings.UserName = "grid user"
        Dim first = LoanGrid()
        Dim name = first.Columns(0), amount = first.Columns(1), dated = first.Columns(2)
        ' Moving Date to position 0 shifts the others along. Name goes from 0 to 1 and Amount from
        ' 1 to 2, giving the {1, 2, 0} checked below in column order Name, Amount, Date.
        dated.DisplayIndex = 0
        amount.Width = New GridViewLength(150)
        name.IsVisible = False
        first.FrozenColumnCount = 1
        first.SortDescriptors.Add(New ColumnSortDescriptor With {.Column = amount, .SortDirection = ListSortDirection.Descending})
        first.GroupDescriptors.Add(New ColumnGroupDescriptor With {.Column = dated, .SortDirection = ListSortDirection.Ascending})
        ' The Name column gets two kinds of filter at once: a field filter with only Filter1 set
        ' (StartsWith "Jo") and a distinct value "Joe". Both must survive the save.
        Dim filter As New ColumnFilterDescriptor(DirectCast(name, GridViewDataColumn))
        filter.FieldFilter.Filter1.Operator = FilterOperator.StartsWith
        filter.FieldFilter.Filter1.Value = "Jo"
        filter.DistinctFilter.FilterDescriptors.Add(New FilterDescriptor With {.Member = "Name", .Value = "Joe"})
        first.FilterDescriptors.Add(filter)
        ' The same call is used twice. Here it captures the first grid's layout under "loans";
        ' further down, on a reloaded instance that already holds "loans", it applies that layout
        ' onto the second grid.
        settings.AddOrUpdateGridViewSetting("loans", first)
        settings.SaveState()

        Dim second = LoanGrid()
        Reloaded().AddOrUpdateGridViewSetting("loans", second)

        Assert.Equal({1, 2, 0}, second.Columns.Select(Function(c) c.DisplayIndex))
        ' ActualWidth must equal the 150 set on the first grid's Amount column.
        Assert.Equal(150, second.Columns(1).ActualWidth)
        Assert.False(second.Columns(0).IsVisible)
        Assert.Equal(1, second.FrozenColumnCount)
        Dim sort = Assert.Single(second.SortDescriptors)
        ' Assert.Same requires the restored descriptors to point at the second grid's own column
        ' objects, not at copies or at the first grid's columns.
        Assert.Same(second.Columns(1), sort.Column)
        Assert.Equal(ListSortDirection.Descending, sort.SortDirection)
        Dim group = Assert.Single(second.GroupDescriptors)
        Assert.Same(second.Columns(2), group.Column)
        Dim restored = Assert.Single(second.FilterDescriptors)
        Assert.Same(second.Columns(0), restored.Column)
        Assert.Equal(FilterOperator.StartsWith, restored.FieldFilter.Filter1.Operator)
        Assert.Equal("Jo", restored.FieldFilter.Filter1.Value)
        ' Filter2 was never set, so it must still hold UnsetValue after the restore rather than
        ' some value.
        Assert.Same(FilterDescriptor.UnsetValue, restored.FieldFilter.Filter2.Value)
        Assert.Equal("Joe", Assert.Single(restored.DistinctFilter.FilterDescriptors).Value)
    End Sub

End Class
