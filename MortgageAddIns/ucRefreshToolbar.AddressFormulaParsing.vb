' Parses Excel formulas into designer-data rows, maps a cell inside a block to its new position
' after the block moves by rows or columns, writes stored formulas back onto a worksheet, and
' places a repeatable entity set in a named range. The methods share form state. dtDesignerData is
' refilled by parsing, and AppendCellRow and AppendCellColumn hold the result of the cell mapping.
' dctDataFormula holds the formulas to write, and cell and strLastNameRange describe the most
' recent named range. When a range is renamed, the old name is deleted before the new one is
' added, and the entity set is written only after the target range exists.
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Data
Imports System.Security
Imports Excel = Microsoft.Office.Interop.Excel
Partial Public Class ucRefreshToolbar
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Clears dtDesignerData first, so each call replaces rows left from earlier formulas. Tokens
    ''' are read in order, keeping the latest sheet token; each range endpoint becomes its own row,
    ''' so a sheet token Sheet1 followed by A1:B2 adds "Sheet1!A1" and "Sheet1!B2". Errors are
    ''' logged and rethrown to the caller.
    ''' </summary>
    Private Sub AdressFormulaParsing(ByVal Formula As String)
        Try
            dtDesignerData.Rows.Clear()
            Dim pxl As ExcelFormulaParser.ExcelFormula = New ExcelFormulaParser.ExcelFormula(Formula)
            Dim SheetName As String = Nothing

            Dim lst As New List(Of ExcelFormulaParser.ExcelFormulaToken)(pxl)
            ' Output
            Dim Adress As String() = Nothing
            For n As Integer = 0 To lst.Count - 1
                If lst(n).Subtype = ExcelFormulaParser.ExcelFormulaTokenSubtype.Sheet Then
                    SheetName = lst(n).Value
                ElseIf lst(n).Subtype = ExcelFormulaParser.ExcelFormulaTokenSubtype.Range Then
                    ' A range with no colon yields a one-element array, so a single cell adds one
                    ' row.
                    Adress = lst(n).Value.Split(":")

                    For i As Integer = 0 To Adress.Length - 1
                        ' With no preceding sheet token the address is added unqualified.
                        If Not SheetName Is Nothing Then Adress(i) = SheetName & "!" & Adress(i)
                        Me.AddDesignerDataRow(Adress(i), 1)
                    Next
                ElseIf lst(n).Subtype = ExcelFormulaParser.ExcelFormulaTokenSubtype.Text Then
                ElseIf lst(n).Subtype = ExcelFormulaParser.ExcelFormulaTokenSubtype.Stop Then
                    ' After a stop token, a sheet name seen earlier is no longer applied to later
                    ' ranges.
                    SheetName = Nothing
                    Adress = Nothing
                End If
            Next n

        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Scans every cell from startRow..EndRow by StartCol..EndCol. When (CellRow, CellColumn) lies
    ''' inside, it keeps the cell's offset from the block's first row or column and adds that offset
    ''' to Newrow or Newcol. Example: block rows 5 to 8, CellRow 7, Newrow 20, strType "Row" gives
    ''' AppendCellRow 22 with the column unchanged. Errors are logged and shown, not rethrown.
    ''' </summary>
    Private Function NewCellAddress(ByVal startRow As Integer, ByVal StartCol As Integer, ByVal EndRow As Integer, ByVal EndCol As Integer, ByVal Newrow As Integer, ByVal Newcol As Integer, ByVal CellRow As Integer, ByVal CellColumn As Integer, ByVal strType As String, ByVal sheetName As String)
        Try
            ' Reset so that a cell outside the block reads as 0,0 rather than a previous result.
            Me.AppendCellRow = 0
            Me.AppendCellColumn = 0
            Dim a1, a2 As Integer
            Dim intFirstRow As Integer = startRow
            Dim intFirstCol As Integer = StartCol
            For a1 = startRow To EndRow
                For a2 = StartCol To EndCol
                    ' Any strType other than "Row" is handled as a column shift.
                    If strType = "Row" Then
                        If CellRow = a1 AndAlso CellColumn = a2 Then
                            Me.AppendCellRow = Newrow + (CellRow - intFirstRow)
                            Me.AppendCellColumn = CellColumn
                        End If
                    Else

                        If CellRow = a1 AndAlso CellColumn = a2 Then
                            Me.AppendCellRow = CellRow
                            Me.AppendCellColumn = Newcol + (CellColumn - intFirstCol)
                        End If
                    End If
                Next
            Next
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Each dctDataFormula key is used as a range address on SheetName and its value as that
    ''' range's formula, followed by comment formatting. In edit mode, entries whose value is
    ''' Nothing or empty are skipped, leaving the cell as it was; otherwise every entry is written.
    ''' </summary>
    Private Sub AddEditDataFormula(ByVal SheetName As String, ByVal blEdit As Boolean)
        Try

            For Each k As KeyValuePair(Of String, String) In Me.dctDataFormula
                If blEdit = True Then
                    If k.Value <> Nothing Then
                        CType(Globals.ThisAddIn.Application.Worksheets(SheetName), Excel.Worksheet).Range(k.Key).Formula = k.Value.ToString
                        Me.FormatDataFormulaComment(SheetName, k.Key)
                    End If
                Else
                    CType(Globals.ThisAddIn.Application.Worksheets(SheetName), Excel.Worksheet).Range(k.Key).Formula = k.Value.ToString
                    Me.FormatDataFormulaComment(SheetName, k.Key)
                End If
            Next
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Deletes only the first workbook name whose Name text equals strnamerange exactly, then
    ''' stops. For sheet-level names that text includes the sheet prefix. If nothing matches, the
    ''' workbook is left unchanged; errors are logged and shown.
    ''' </summary>
    Private Sub DeleteNameRange(ByVal strnamerange As String, ByVal strSheetName As String)
        Try
            Dim xlnames As Excel.Names
            xlnames = Globals.ThisAddIn.Application.Names
            For Each name As Excel.Name In xlnames
                If name.Name = strnamerange Then
                    name.Delete()
                    Exit Sub
                End If

            Next
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The sixth "_"-separated part of strNewNameRange chooses the path. A value of 1 moves the
    ''' last named range to the new name on the same sheet. Any other value creates a new sheet and
    ''' builds a range of the same size and position there. Either way the entity set stored under
    ''' Counter is written into the new range and user comments are reapplied.
    ''' </summary>
    Private Sub AddDatatoNewSheet(ByVal strNewNameRange As String, ByVal objLBRepeatable As Add_Ins_Helper.LBRepeatable, ByVal intRepetableEntityCounter As Integer, ByVal Counter As String)
        Try
            Dim strRangeArr() As String = strNewNameRange.Split("_")
            ' For "A_B_C_D_E_1" index 5 is "1"; a non-numeric or missing part throws and ends in
            ' the catch below.
            If Convert.ToInt64(strRangeArr(5)) = 1 Then
                Me.cell = CType(Globals.ThisAddIn.Application.Worksheets(objLBRepeatable.SheetName), Excel.Worksheet).Range(Me.strLastNameRange)
                ' Removing the old name first leaves only the new name referring to the cell.
                Me.DeleteNameRange(Me.strLastNameRange, objLBRepeatable.SheetName)

                Globals.ThisAddIn.Application.ActiveWorkbook.Names.Add(strNewNameRange, Me.cell)

                Dim objEntitySet As ArrayList = objLBRepeatable.EntitySets(Counter)
                Me.WriteRepeatableEntitySetToRepetableSheet(objEntitySet, strNewNameRange, objLBRepeatable.SheetName, objLBRepeatable.RepeatableGroupID, True, objLBRepeatable.SheetName)
                Me.SetUserDefinedComments()
            Else

                Dim strNewCellRangeSheetName As String
                strNewCellRangeSheetName = Me.CreateSheet(objLBRepeatable.RepeatableRangeName & "_" & intRepetableEntityCounter, objLBRepeatable.SheetName, objLBRepeatable.RepeatableRangeName)

                Dim cellstart As Microsoft.Office.Interop.Excel.Range
                Dim cellEnd As Microsoft.Office.Interop.Excel.Range
                Dim newNMRange As Microsoft.Office.Interop.Excel.Range
                Dim orgRange As Microsoft.Office.Interop.Excel.Range
                Dim i, j As Integer
                Dim intStartRow As Integer
                Dim intStartColumn As Integer
                Dim intTotalRows As Integer
                Dim intTotalColumns As Integer
                ' The start row, start column and size of the last named range on the repeatable
                ' sheet give the corners of the new range.
                Me.cell = CType(Globals.ThisAddIn.Application.Worksheets(strRepetableSheetName), Excel.Worksheet).Range(Me.strLastNameRange)
                intStartRow = Me.cell.Row
                Me.cell = CType(Globals.ThisAddIn.Application.Worksheets(strRepetableSheetName), Excel.Worksheet).Range(Me.strLastNameRange)
                intStartColumn = Me.cell.Column
                Me.cell = CType(Globals.ThisAddIn.Application.Worksheets(strRepetableSheetName), Excel.Worksheet).Range(Me.strLastNameRange)
                intTotalRows = Me.cell.Rows.Count
                Me.cell = CType(Globals.ThisAddIn.Application.Worksheets(strRepetableSheetName), Excel.Worksheet).Range(Me.strLastNameRange)
                intTotalColumns = Me.cell.Columns.Count
                ' Example: start row 3, column 2, 4 rows and 5 columns give an end cell at row 6,
                ' column 6.
                j = intStartRow + intTotalRows - 1
                i = intStartColumn + intTotalColumns - 1
                cellstart = CType(Globals.ThisAddIn.Application.Worksheets(strNewCellRangeSheetName), Excel.Worksheet).Cells(intStartRow, intStartColumn)
                cellEnd = CType(Globals.ThisAddIn.Application.Worksheets(strNewCellRangeSheetName), Excel.Worksheet).Cells(j, i)
                newNMRange = CType(Globals.ThisAddIn.Application.Worksheets(strNewCellRangeSheetName), Excel.Worksheet).Range(cellstart, cellEnd)
                Globals.ThisAddIn.Application.ActiveWorkbook.Names.Add(strNewNameRange, newNMRange)
                Dim chkrange As Microsoft.Office.Interop.Excel.Range = Globals.ThisAddIn.Application.Range(strNewNameRange)
                orgRange = Globals.ThisAddIn.Application.Range(Me.strLastNameRange)
                ' Range.Copy does not carry column widths or row heights, so they are set first to
                ' match the source layout.
                For a As Integer = 1 To orgRange.Columns.Count
                    chkrange.Columns(a).ColumnWidth = orgRange.Columns(a).ColumnWidth
                Next
                For b As Integer = 1 To orgRange.Rows.Count
                    chkrange.Rows(b).RowHeight = orgRange.Rows(b).RowHeight
                Next
                orgRange.Copy(chkrange)

                Dim objEntitySet As ArrayList = objLBRepeatable.EntitySets(Counter)
                ' Writes into the new sheet, passing the source sheet name as the last argument.
                Me.WriteRepeatableEntitySetToRepetableSheet(objEntitySet, strNewNameRange, strNewCellRangeSheetName, objLBRepeatable.RepeatableGroupID, True, objLBRepeatable.SheetName)
                Me.SetUserDefinedComments()
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub

End Class
