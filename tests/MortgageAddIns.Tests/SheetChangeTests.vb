Imports System.Reflection
Imports Xunit
Imports XL = Microsoft.Office.Interop.Excel

''' <summary>
''' A field dragged from the designer's tree onto a cell is added to what the cell held: the
''' SheetChange handler undoes the drop and writes old + "+" + dropped.
''' </summary>
<Collection("AddIn")>
Public Class SheetChangeTests

    Private ReadOnly f As AddInFixture
    ''' <summary>
    ''' The add-in's private dragTriggered flag is read and written by reflection, so a test can act
    ''' as if a drag finished without using the tree.
    ''' </summary>
    Private ReadOnly dragTriggered As FieldInfo

    Public Sub New(fixture As AddInFixture)
        f = fixture
        ' The flag the tree's drag sets once the drop is done.
        dragTriggered = f.Host.AddIn.GetType().GetField("dragTriggered", BindingFlags.Instance Or BindingFlags.NonPublic)
    End Sub

    ''' <summary>
    ''' Sets the flag, then writes the text, which raises the add-in's SheetChange. It returns the
    ''' flag as it is afterwards, so a test can see whether the handler cleared it.
    ''' </summary>
    Private Function Drop(cell As XL.Range, text As String) As Boolean
        dragTriggered.SetValue(f.Host.AddIn, True)
        cell.Value = text
        Return CBool(dragTriggered.GetValue(f.Host.AddIn))
    End Function

    <Fact>
    Public Sub ADropOntoAFormulaIsAddedToIt()
        f.Run(
            Sub()
                Dim book = f.OpenBook()
                Try
                    Dim cell As XL.Range = book.ActiveSheet.Range("C3")
                    cell.Formula = "=B3"
                    ' "=B3" with LB("Income") dropped onto it must become "=B3+LB("Income")", and
                    ' the flag must come back False.
                    Dim stillSet = Drop(cell, "LB(""Income"")")
                    Assert.Equal("=B3+LB(""Income"")", cell.Formula)
                    Assert.False(stillSet)
                Finally
                    book.Close(False)
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub ADropOntoAnEmptyCellIsKeptAsDropped()
        f.Run(
            Sub()
                Dim book = f.OpenBook()
                Try
                    Dim cell As XL.Range = book.ActiveSheet.Range("D4")
                    ' An empty cell has nothing to add to, so the formula stays exactly the
                    ' dropped text with no leading "+".
                    Drop(cell, "LB(""Tax"")")
                    Assert.Equal("LB(""Tax"")", cell.Formula)
                Finally
                    book.Close(False)
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub AnEditWithoutADragReplacesTheCell()
        f.Run(
            Sub()
                Dim book = f.OpenBook()
                Try
                    Dim cell As XL.Range = book.ActiveSheet.Range("E5")
                    cell.Formula = "=B5"
                    ' The flag is cleared here because the add-in is shared and may still hold
                    ' True. The write is then an ordinary edit, and "12" replaces "=B5" outright.
                    dragTriggered.SetValue(f.Host.AddIn, False)
                    cell.Value = "12"
                    Assert.Equal("12", CStr(cell.Formula))
                Finally
                    book.Close(False)
                End Try
            End Sub)
    End Sub

End Class
