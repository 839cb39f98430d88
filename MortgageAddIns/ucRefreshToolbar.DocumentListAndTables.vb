' Writes numbered document lists onto the "Cover Page" worksheet and sets up the columns of
' several in-memory DataTables used for formula handling. AddDocumentList and
' AddMissingDocumentData each find an anchor workbook name. They write one numbered line per
' DataRow into the cells below it and give each written cell its own name (LBDoc1, LBMissingDoc1,
' …) so later passes can find it. DeleteMissingDocumentRange clears and removes the LBMissingDoc
' names before calling AddMissingDocumentData, so that list is rebuilt rather than layered. The
' Create…Table methods only add columns to class-level tables, and AppendedFormulaType pairs
' type-4 formula rows with their grid rows and passes each pair to AddAppendedFormula.
Imports AlriDorNew
Imports Microsoft.Office.Interop
Imports JaldaTro

Partial Public Class ucRefreshToolbar
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Lists every row of dsDocuments under the DocumentList anchor and inserts sheet rows as
    ''' needed so the list never runs into the MissingDocs block below it.
    ''' </summary>
    Public Sub AddDocumentList()
        Dim doclistrange As Excel.Name
        Try
            ' If several names contain "DocumentList", the last one enumerated wins. If none
            ' match, doclistrange stays Nothing, the Range call below throws, and the Catch block
            ' reports it.
            For Each child As Excel.Name In Globals.ThisAddIn.Application.Names

                If child.Name.Contains("DocumentList") = True Then
                    doclistrange = child
                End If
            Next

            ' The anchor cell itself is not written; items start one row below it, in the same
            ' column.
            Dim MylineNumber As Integer = Globals.ThisAddIn.Application.Range(doclistrange.RefersToLocal).Row
            Dim MyColumnNo As Integer = Globals.ThisAddIn.Application.Range(doclistrange.RefersToLocal).Column
            Dim MyCount As Integer = 0

            For Each drMissingDoc As DataRow In dsDocuments.Tables(0).Rows
                MyCount = MyCount + 1

                ' The MissingDocs anchor is looked up again on every item because the row inserts
                ' below push it down, and its current row is needed for the test that follows.
                For Each child As Excel.Name In Globals.ThisAddIn.Application.Names

                    If child.Name.Contains("MissingDocs") = True Then
                        doclistrange = child
                    End If
                Next
                Dim MyEndlineNoDoc As Integer = Globals.ThisAddIn.Application.Range(doclistrange.RefersToLocal).Row

                Dim MyEndColumnNo As Integer = Globals.ThisAddIn.Application.Range(doclistrange.RefersToLocal).Column
                ' A row is inserted only when the MissingDocs anchor sits directly under the next
                ' row to write. For example, with DocumentList at row 5 and MissingDocs at row 7,
                ' item 1 goes to row 6 with no insert. For item 2, MylineNumber is 6 and 6 + 1 =
                ' 7, so a row is inserted at 7, MissingDocs moves to 8, and item 2 goes to row 7.
                If MyEndlineNoDoc = MylineNumber + 1 Then
                    ' Range1 and Range2 are the same cell, so NewRange is that single cell and
                    ' EntireRow inserts one whole sheet row.
                    Dim Range1 As Excel.Range = Globals.ThisAddIn.Application.Worksheets("Cover Page").Cells(MylineNumber + 1, MyColumnNo)
                    Dim Range2 As Excel.Range = Globals.ThisAddIn.Application.Worksheets("Cover Page").Cells(MylineNumber + 1, MyColumnNo)
                    Dim NewRange As Excel.Range = Globals.ThisAddIn.Application.Worksheets("Cover Page").Range(Range1, Range2)
                    NewRange.EntireRow.Insert(Excel.XlInsertShiftDirection.xlShiftDown)
                End If

                ' to add value in the document range
                Dim NewCell As Excel.Range = Globals.ThisAddIn.Application.Worksheets("Cover Page").cells(MylineNumber + 1, MyColumnNo)
                ' The cell text is the 1-based position plus the DocName value, e.g. "3. "
                ' followed by the third row's DocName.
                NewCell.value = (MyCount).ToString + ". " + drMissingDoc("DocName").ToString

                ' add range1
                Dim NewCell1 As Excel.Range = Globals.ThisAddIn.Application.Worksheets("Cover Page").Range(Globals.ThisAddIn.Application.Worksheets("Cover Page").cells(MylineNumber + 1, MyColumnNo), Globals.ThisAddIn.Application.Worksheets("Cover Page").cells(MylineNumber + 1, MyColumnNo))
                ' Numbering restarts at 1 on each call, so LBDoc names follow the item's position
                ' in the list, not any ID from the data.
                Dim rangeName1 As String = "LBDoc" + (MyCount).ToString
                Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets("Cover Page").Names.Add(rangeName1.Trim, NewCell1)

                ' Moves down one row so the next item goes directly below this one.
                MylineNumber = MylineNumber + 1

            Next

        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Removes every name containing "LBMissingDoc" along with the contents of the cells it points
    ''' to, then rebuilds the missing-document list from dsMissingDocuments.
    ''' </summary>
    Public Sub DeleteMissingDocumentRange()
        Try
            For Each MissingRange As Excel.Name In Globals.ThisAddIn.Application.Names

                If MissingRange.Name.Contains("LBMissingDoc") = True Then
                    Globals.ThisAddIn.Application.Range(MissingRange.RefersToLocal).Clear()
                    MissingRange.Delete()
                End If
            Next
            ' The rebuild runs only after the old names are gone, so stale LBMissingDoc names from
            ' a longer earlier list do not remain.
            AddMissingDocumentData()
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Writes each row of dsMissingDocuments under the last name containing "MissingDocs". Unlike
    ''' AddDocumentList it inserts no rows, so it writes over whatever cells lie below the anchor.
    ''' </summary>
    Public Sub AddMissingDocumentData()
        Dim doclistrange As Excel.Name
        Try
            For Each child As Excel.Name In Globals.ThisAddIn.Application.Names

                If child.Name.Contains("MissingDocs") = True Then
                    doclistrange = child
                End If
            Next

            Dim MylineNumber As Integer = Globals.ThisAddIn.Application.Range(doclistrange.RefersToLocal).Row
            Dim MyColumnNo As Integer = Globals.ThisAddIn.Application.Range(doclistrange.RefersToLocal).Column
            Dim MyCount As Integer = 0

            ' Row text comes from the MissingDocs column, with an optional cell comment from the
            ' Comment column.
            For Each drMissingDoc As DataRow In dsMissingDocuments.Tables(0).Rows
                MyCount = MyCount + 1
                ' to add value in the document range
                Dim NewCell As Excel.Range = Globals.ThisAddIn.Application.Worksheets("Cover Page").cells(MylineNumber + 1, MyColumnNo)
                NewCell.value = (MyCount).ToString + ". " + drMissingDoc("MissingDocs").ToString

                ' A cell comment is added only when the Comment value is non-empty; a DBNull
                ' Comment also gives "" here and is skipped.
                If drMissingDoc("Comment").ToString <> "" Then
                    Globals.ThisAddIn.Application.Worksheets("Cover Page").cells(MylineNumber + 1, MyColumnNo).AddComment(drMissingDoc("Comment").ToString())
                    Dim comm As Excel.Comment = Globals.ThisAddIn.Application.Worksheets("Cover Page").cells(MylineNumber + 1, MyColumnNo).Comment

                    With comm.Shape.TextFrame.Characters.Font
                        .Name = "Calibri"
                        .Size = 11
                        .Bold = False
                        .ColorIndex = 0
                    End With

                    With comm
                        ' The comment box gets a fixed 300 by 30 point size whatever the text
                        ' length, so long comments may not fit in the visible box.
                        .Shape.Width = 300
                        .Shape.Height = 30
                    End With
                End If

                ' add range1 
                Dim NewCell1 As Excel.Range = Globals.ThisAddIn.Application.Worksheets("Cover Page").Range(Globals.ThisAddIn.Application.Worksheets("Cover Page").cells(MylineNumber + 1, MyColumnNo), Globals.ThisAddIn.Application.Worksheets("Cover Page").cells(MylineNumber + 1, MyColumnNo))
                ' DeleteMissingDocumentRange matches these names with Contains("LBMissingDoc"), so
                ' this prefix must stay in step with it.
                Dim rangeName1 As String = "LBMissingDoc" + (MyCount).ToString
                Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets("Cover Page").Names.Add(rangeName1.Trim, NewCell1)
                MylineNumber = MylineNumber + 1
            Next

        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds seven typed columns to dtAppendedFormula. DataColumnCollection.Add throws on a
    ''' duplicate column name, so this must run only once per table instance before rows are added.
    ''' </summary>
    Public Sub CreateFormulaDataTable()
        Dim aFormulad = New DataColumn("FormulaID")
        aFormulad.DataType = System.Type.GetType("System.Int32")

        ' The local is called aSheetName, but the column it creates is named "Formula".
        Dim aSheetName = New DataColumn("Formula")
        aSheetName.DataType = System.Type.GetType("System.String")

        Dim aFormulaAddress = New DataColumn("FormulaAddress")
        aFormulaAddress.DataType = System.Type.GetType("System.String")

        Dim aSheetNamee = New DataColumn("SheetName")
        aSheetNamee.DataType = System.Type.GetType("System.String")

        Dim aRepeatableGrid = New DataColumn("RepeatableGrid")
        aRepeatableGrid.DataType = System.Type.GetType("System.Int32")

        Dim aCellAddress = New DataColumn("CellAddress")
        aCellAddress.DataType = System.Type.GetType("System.String")

        Dim aCellSheetName = New DataColumn("CellSheetName")
        aCellSheetName.DataType = System.Type.GetType("System.String")

        dtAppendedFormula.Columns.Add(aFormulad)
        dtAppendedFormula.Columns.Add(aSheetName)
        dtAppendedFormula.Columns.Add(aFormulaAddress)
        dtAppendedFormula.Columns.Add(aSheetNamee)
        dtAppendedFormula.Columns.Add(aRepeatableGrid)
        dtAppendedFormula.Columns.Add(aCellAddress)
        dtAppendedFormula.Columns.Add(aCellSheetName)
    End Sub

    ''' <summary>
    ''' Same layout as dtAppendedFormula up to RepeatableGrid, but ends with a single CellData
    ''' column instead of CellAddress and CellSheetName.
    ''' </summary>
    Public Sub CreateFormulaData1Table()
        Dim aFormulad = New DataColumn("FormulaID")
        aFormulad.DataType = System.Type.GetType("System.Int32")

        Dim aSheetName = New DataColumn("Formula")
        aSheetName.DataType = System.Type.GetType("System.String")

        Dim aFormulaAddress = New DataColumn("FormulaAddress")
        aFormulaAddress.DataType = System.Type.GetType("System.String")

        Dim aSheetNamee = New DataColumn("SheetName")
        aSheetNamee.DataType = System.Type.GetType("System.String")

        Dim aRepeatableGrid = New DataColumn("RepeatableGrid")
        aRepeatableGrid.DataType = System.Type.GetType("System.Int32")

        Dim aCellData = New DataColumn("CellData")
        aCellData.DataType = System.Type.GetType("System.String")

        dtFormulaData.Columns.Add(aFormulad)
        dtFormulaData.Columns.Add(aSheetName)
        dtFormulaData.Columns.Add(aFormulaAddress)
        dtFormulaData.Columns.Add(aSheetNamee)
        dtFormulaData.Columns.Add(aRepeatableGrid)
        dtFormulaData.Columns.Add(aCellData)
    End Sub

    ''' <summary>
    ''' Like CreateFormulaData1Table but with no RepeatableGrid column, giving dtFormulaData1 five
    ''' columns.
    ''' </summary>
    Public Sub CreateFormulaData2Table()
        Dim aFormulad = New DataColumn("FormulaID")
        aFormulad.DataType = System.Type.GetType("System.Int32")

        Dim aSheetName = New DataColumn("Formula")
        aSheetName.DataType = System.Type.GetType("System.String")

        Dim aFormulaAddress = New DataColumn("FormulaAddress")
        aFormulaAddress.DataType = System.Type.GetType("System.String")

        Dim aSheetNamee = New DataColumn("SheetName")
        aSheetNamee.DataType = System.Type.GetType("System.String")


        Dim aCellData = New DataColumn("CellData")
        aCellData.DataType = System.Type.GetType("System.String")

        dtFormulaData1.Columns.Add(aFormulad)
        dtFormulaData1.Columns.Add(aSheetName)
        dtFormulaData1.Columns.Add(aFormulaAddress)
        dtFormulaData1.Columns.Add(aSheetNamee)
        dtFormulaData1.Columns.Add(aCellData)
    End Sub

    ''' <summary>
    ''' Adds a string Data column and an integer DataType column to dtDesignerData. Unlike the other
    ''' methods here, it logs the error and then rethrows it, so the caller sees the failure.
    ''' </summary>
    Private Sub CreateDesignerDataTable()
        Try
            Dim Cell = New DataColumn("Data")
            Cell.DataType = System.Type.GetType("System.String")

            Dim CellType = New DataColumn("DataType")
            CellType.DataType = System.Type.GetType("System.Int32")

            dtDesignerData.Columns.Add(Cell)
            dtDesignerData.Columns.Add(CellType)

        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' For each formula of type 4 in Tables(2), finds its rows in Tables(3) by FormulaID and
    ''' records one appended-formula entry per matching row.
    ''' </summary>
    Public Sub AppendedFormulaType(ByVal dsTemplateFormulaData As DataSet)


        Try

            Dim Tempcol As String
            Dim TempSplit() As String
            Dim rwTemplateFormulaData() As DataRow
            Dim SheetName As String
            ' The filter compares FormulaType with the quoted literal '4'; DataTable.Select
            ' converts it to the column's type for the comparison.
            Dim filtertemp As String = "FormulaType= " & "'" & 4 & "'"
            rwTemplateFormulaData = dsTemplateFormulaData.Tables(2).Select(filtertemp)
            Dim rwTemplateFormula As DataRow
            Dim rwFormula() As DataRow
            Dim RwRepeatableData As DataRow
            Dim RepGridId As Integer

            For Each rwTemplateFormula In rwTemplateFormulaData
                ' The same FormulaID may match several Tables(3) rows, one per repeatable group,
                ' and each of them produces its own entry.
                Dim dtFilter As String = "FormulaID" + "=" & " '" & rwTemplateFormula("FormulaID").ToString & "'"
                rwFormula = dsTemplateFormulaData.Tables(3).Select(dtFilter)
                For Each RwRepeatableData In rwFormula
                    ' RepeatableGroupId must convert to a number; a DBNull value makes
                    ' Convert.ToInt64 throw, which ends the whole loop in the Catch block.
                    RepGridId = Convert.ToInt64(RwRepeatableData("RepeatableGroupId"))
                    Tempcol = RwRepeatableData("CellAddress").ToString
                    ' Any sheet prefix is dropped from the cell address. For example, "Sheet1!B7"
                    ' splits into two parts and "B7" is passed on, while a bare "B7" is passed
                    ' unchanged. With more than one "!", only the text between the first and
                    ' second is used.
                    TempSplit = Tempcol.Split("!")
                    SheetName = RwRepeatableData("SheetName").ToString

                    If TempSplit.Length > 1 Then
                        ' Formula text, address and sheet come from the template formula row; the
                        ' group ID, cell address and sheet name come from the matching grid row.
                        AddAppendedFormula(rwTemplateFormula("FormulaID").ToString, rwTemplateFormula("Formula").ToString, rwTemplateFormula("CellAddress").ToString, rwTemplateFormula("SheetName").ToString, RepGridId, TempSplit(1), SheetName)
                    Else
                        AddAppendedFormula(rwTemplateFormula("FormulaID").ToString, rwTemplateFormula("Formula").ToString, rwTemplateFormula("CellAddress").ToString, rwTemplateFormula("SheetName").ToString, RepGridId, TempSplit(0), SheetName)
                    End If
                Next
            Next
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub

End Class
