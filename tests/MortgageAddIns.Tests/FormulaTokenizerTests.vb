Imports System.Reflection
Imports Xunit
Imports XL = Microsoft.Office.Interop.Excel

''' <summary>
''' The upload reads each formula cell through GalleVik's FormulaParsing (SaveCellData calls it, cell by cell): the
''' formula's tokens give the cell references and the LB("FAX...") fields the template stores. The add-in is started
''' by the host as Excel would start it (the tests' one add-in), and the ribbon's own FormulaParsing runs on a cell of the workbook.
''' </summary>
<Collection("AddIn")>
Public Class FormulaTokenizerTests

    Private ReadOnly f As AddInFixture

    Public Sub New(fixture As AddInFixture)
        f = fixture
    End Sub

    Private Function DesignerRows(ByVal formula As String) As String()
        Dim book As XL.Workbook = f.OpenBook()
        Try
            Dim cell As XL.Range = DirectCast(book.Worksheets(1), XL.Worksheet).Range("A1")
            cell.Formula = formula

            Dim addIn As Assembly = f.Host.AddIn.GetType().Assembly
            Dim ribbons As Object = addIn.GetType("MortgageAddIns.Globals").GetProperty("Ribbons", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
            Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
            Dim ribbon As Object = ribbons.GetType().GetProperty("TDS", flags).GetValue(ribbons)
            ribbon.GetType().GetMethod("CreateDesignerDataTable", flags).Invoke(ribbon, Nothing)
            ribbon.GetType().GetMethod("FormulaParsing", flags).Invoke(ribbon, {cell})

            Dim table = DirectCast(ribbon.GetType().GetField("dtDesignerData", flags).GetValue(ribbon), DataTable)
            Dim rows = table.Rows.Cast(Of DataRow)().Select(Function(row) row("Data").ToString() & " " & row("DataType").ToString()).ToArray()
            table.Columns.Clear()
            Return rows
        Finally
            book.Close(False)
        End Try
    End Function

    <Fact>
    Public Sub UploadReadsRangesSheetReferencesAndLBFieldsOfAFormula()
        Dim rows As String() = Nothing
        f.Run(Sub() rows = DesignerRows("=SUM(Sheet2!A1:B3)+C5*LB(""FAX.Name"")-COUNTIF('Loan Data'!$D$1:$D$4,""<>"")+LB(""Total"")"))

        ' A range keeps its two corners; a sheet qualifies only the range right after it; the text "<>" and a text not
        ' starting FAX. are no fields.
        Assert.Equal({"Sheet2!A1 1", "Sheet2!B3 1", "C5 1", "LB(""FAX.Name"") 2", "'Loan Data'!$D$1 1", "'Loan Data'!$D$4 1"}, rows)
    End Sub

End Class
