Imports Add_Ins_Helper
Imports Xunit

''' <summary>
''' The groups live in the shared TemplateDesignerData.arrrepeatablegroup, so these tests run in
''' one class, one after another.
''' </summary>
Public Class ValidateReptableGroupTests

    Private ReadOnly validator As New ValidateReptableGroup

    Public Sub New()
        ' This runs before every fact, so groups added by an earlier fact are not counted as
        ' overlaps.
        TemplateDesignerData.arrrepeatablegroup.Clear()
    End Sub

    Private Shared Sub AddGroup(name As String, range As String, sheet As String)
        Dim group As New RepeatableGroup(name, "", range, "", "", "")
        group.SheetName = sheet
        ' The throwaway TemplateDesignerData serves only to reach AddRepatableGrop, which puts the
        ' group in the shared list the validator reads.
        Call New TemplateDesignerData().AddRepatableGrop(group)
    End Sub

    <Fact>
    Public Sub NewGroupIsRefusedOnOverlapOrDuplicateNameAndAcceptedWhenFree()
        AddGroup("Wages", "B2:D10", "Sheet1")

        ' C5:F20 shares C5:D10 with B2:D10, and "SHEET1" still matches "Sheet1". The result is the
        ' clashing group's name, or Nothing when the range is free.
        Assert.Equal("Wages", validator.ValidateRangeName("C5:F20", "SHEET1"))
        Assert.False(validator.ValidateName("Wages"))

        Assert.Null(validator.ValidateRangeName("E1:F3", "Sheet1"))
        Assert.True(validator.ValidateName("Interest"))
    End Sub

    <Fact>
    Public Sub OverlapCountsEnclosingAndCrossingRangesAndSingleCellsOnTheSameSheetOnly()
        AddGroup("Wages", "B2:D10", "Sheet1")

        ' A1:Z99 encloses the whole group.
        Assert.False(validator.ValidateRange("A1:Z99", "Sheet1"))
        ' D10 is the group's bottom-right corner, so a single cell on the edge counts.
        Assert.False(validator.ValidateRange("D10", "Sheet1"))
        ' A wide, short range crossing the group, with no corner of either inside the other.
        Assert.False(validator.ValidateRange("A5:F6", "Sheet1"))
        ' The same range on another sheet is free.
        Assert.True(validator.ValidateRange("A1:Z99", "Sheet2"))
    End Sub

    <Fact>
    Public Sub ColumnsOrderByLengthFirstAndRowsByNumber()
        AddGroup("Dividends", "Y2:AB10", "Sheet1")

        ' Y < Z < AB and 2 < 3 < 10, though "Z" > "AB" and "3" > "10" as text.
        Assert.Equal("Dividends", validator.ValidateRangeName("Z3", "Sheet1"))
        ' AC lies one column past AB, and Z11 lies one row below row 10.
        Assert.Null(validator.ValidateRangeName("AC3", "Sheet1"))
        Assert.Null(validator.ValidateRangeName("Z11", "Sheet1"))
    End Sub

    <Fact>
    Public Sub CellTakesTheIdOfTheGroupItLiesIn()
        Dim groups As New DataSet
        groups.Tables.Add().Columns.AddRange({New DataColumn("Id", GetType(Integer)), New DataColumn("Range"), New DataColumn("Sheet")})
        groups.Tables(0).Rows.Add(4, "A1:A3", "Sheet1")
        groups.Tables(0).Rows.Add(7, "B2:D10", "Sheet1")

        ' C4 lies in B2:D10 (Id 7), not in A1:A3 (Id 4), and the result comes from the Id column.
        ' When no group on the sheet holds the cell, the result is 0.
        Assert.Equal(7, validator.ReturnRepeatableGroupid("C4", groups, "Sheet1"))
        Assert.Equal(0, validator.ReturnRepeatableGroupid("C4", groups, "Sheet2"))
    End Sub

End Class
