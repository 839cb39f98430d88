' Builds named repeatable ranges on a worksheet from the range that holds the previous repeat.
' AddNewRange defines a workbook name for a block of the same size placed below the last block.
' AddDatatoSheet_Horizontally drives the sideways case: it calls ColumnShifting to open space to
' the right of the last block, then AddNewRangeColumnwise, then copies the last block into the new
' name and writes the entity data, comments and formulas. ColumnShifting asks
' CheckColumnOverlapping whether any other workbook name spans the target columns before it
' chooses between inserting cells and inserting whole columns.
Imports System.Math
Imports Microsoft.Office.Tools.Excel
Imports Microsoft.Office.Tools
Imports Microsoft.Office.Core
Imports Microsoft.VisualBasic.ApplicationServices
Imports Excel = Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Interop.Excel
Imports Add_Ins_Helper
Partial Public Class ucRefreshToolbar
    Inherits System.Windows.Forms.UserControl

#Region "Add New Range if not Repetable"
    ''' <summary>
    ''' Takes the old block's size from the range that strlastReeptableRange resolves to. Any
    ''' failure is logged and shown, and no name is added.
    ''' </summary>
    Private Sub AddNewRange(ByVal strlastReeptableRange As String, ByVal RepetableRange As String, ByVal intoffset As Integer, ByVal strSheetName As String)
        Try
            Dim intStartColumn As Integer
            Dim intStartRow As Integer
            Dim endRow As Integer
            Dim endColumn As Integer
            Dim CellStartRow As Excel.Range
            Dim intColCount As Integer
            Dim intlastReeptableRangeRowCount As Integer
            Dim CellEndRow As Excel.Range

            intStartRow = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strlastReeptableRange).Row
            intStartColumn = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strlastReeptableRange).Column
            intlastReeptableRangeRowCount = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strlastReeptableRange).Rows.Count
            intColCount = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strlastReeptableRange).Columns.Count

            ' The new block starts intoffset rows below the old one and keeps its height and
            ' width. For example, an old block at row 5 and column 2 with 3 rows and 4 columns and
            ' an offset of 1 gives rows 9 to 11 and columns 2 to 5.
            intStartRow = intStartRow + intlastReeptableRangeRowCount + intoffset
            endRow = intStartRow + intlastReeptableRangeRowCount - 1
            endColumn = intStartColumn + intColCount - 1

            CellStartRow = Globals.ThisAddIn.Application.Worksheets(strSheetName).Cells(intStartRow, intStartColumn)
            CellEndRow = Globals.ThisAddIn.Application.Worksheets(strSheetName).Cells(endRow, endColumn)
            Dim SetRangeObj As Excel.Range = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(CellStartRow, CellEndRow)
            ' Adds the name to the active workbook, which may not be the workbook that owns
            ' strSheetName.
            Globals.ThisAddIn.Application.ActiveWorkbook.Names.Add(RepetableRange, SetRangeObj)
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub
#End Region
#Region "AddData on Sheet Horizontaly"
    ''' <summary>
    ''' Only EntitySets(1) is written, because index never changes. This method reads the
    ''' class-level strLastNameRange and cell but does not set strLastNameRange.
    ''' </summary>
    Private Sub AddDatatoSheet_Horizontally(ByVal strNewNameRange As String, ByVal objLBRepeatable As LBRepeatable, ByVal blShifByColumn As Boolean, ByVal intRepetableEntityCounter As Integer)
        Try

            Dim index As Integer = 1
            ' The first repeat may reuse the existing block instead of making a new one. Every
            ' later repeat takes the shift-and-copy path.
            If intRepetableEntityCounter = 1 Then
                Dim strnameSplit() As String = strNewNameRange.Split("_")

                ' The sixth underscore-separated part of the new name must be numeric. A name with
                ' fewer parts, or a part that is not a number, throws and ends in the Catch below.
                If Convert.ToInt64(strnameSplit(5)) = 1 Then


                    ' The reused block is taken from strLastNameRange before that name is deleted,
                    ' so the new name covers the same cells.
                    cell = Globals.ThisAddIn.Application.Worksheets(objLBRepeatable.SheetName).Range(strLastNameRange)
                    DeleteNameRange(strLastNameRange, objLBRepeatable.SheetName)
                    Globals.ThisAddIn.Application.ActiveWorkbook.Names.Add(strNewNameRange, cell)
                    Dim colEntitySet As ArrayList = objLBRepeatable.EntitySets(index)
                    WriteRepeatableEntitySet(colEntitySet, strNewNameRange, objLBRepeatable.SheetName, "Col", objLBRepeatable.RepeatableGroupID, True)

                    SetUserDefinedComments()

                    ' In the reuse branch the formula steps get True as their last argument, and
                    ' in the copy branches they get False.
                    PrepareNonRepAppendedFormula(colEntitySet, strNewNameRange, objLBRepeatable.SheetName, "Col", objLBRepeatable.RepeatableGroupID, True)
                    PrepareNonRepDataFormula(colEntitySet, strNewNameRange, objLBRepeatable.SheetName, "Col", objLBRepeatable.RepeatableGroupID, True)

                Else
                    ' ColumnShifting must run before AddNewRangeColumnwise so that the cells for
                    ' the new block are already free. ColumnShifting rethrows its errors, so a
                    ' failure here skips every later step.
                    ColumnShifting(strLastNameRange, objLBRepeatable.Offset, blShifByColumn, objLBRepeatable.SheetName)
                    AddNewRangeColumnwise(strLastNameRange, strNewNameRange, objLBRepeatable.Offset, objLBRepeatable.SheetName)


                    ' The new name must resolve on the sheet once AddNewRangeColumnwise returns.
                    Dim CellREP1 As Excel.Range = Globals.ThisAddIn.Application.Worksheets(objLBRepeatable.SheetName).Range(strNewNameRange)

                    Dim CellREP As Excel.Range = Globals.ThisAddIn.Application.Worksheets(objLBRepeatable.SheetName).Range(strLastNameRange)
                    ' Copies the values and formats of the last block into the new block before
                    ' fresh entity data overwrites it.
                    CellREP.Copy(CellREP1)


                    Dim colEntitySet1 As ArrayList = objLBRepeatable.EntitySets(index)
                    WriteRepeatableEntitySet(colEntitySet1, strNewNameRange, objLBRepeatable.SheetName, "Col", objLBRepeatable.RepeatableGroupID, True)

                    SetUserDefinedComments()

                    PrepareNonRepAppendedFormula(colEntitySet1, strNewNameRange, objLBRepeatable.SheetName, "Col", objLBRepeatable.RepeatableGroupID, False)
                    PrepareNonRepDataFormula(colEntitySet1, strNewNameRange, objLBRepeatable.SheetName, "Col", objLBRepeatable.RepeatableGroupID, False)
                End If

            Else
                ' Same sequence as the non-reuse branch above.
                ColumnShifting(strLastNameRange, objLBRepeatable.Offset, blShifByColumn, objLBRepeatable.SheetName)
                AddNewRangeColumnwise(strLastNameRange, strNewNameRange, objLBRepeatable.Offset, objLBRepeatable.SheetName)

                Dim CellREP1 As Excel.Range = Globals.ThisAddIn.Application.Worksheets(objLBRepeatable.SheetName).Range(strNewNameRange)

                Dim CellREP As Excel.Range = Globals.ThisAddIn.Application.Worksheets(objLBRepeatable.SheetName).Range(strLastNameRange)
                CellREP.Copy(CellREP1)


                Dim colEntitySet1 As ArrayList = objLBRepeatable.EntitySets(index)
                WriteRepeatableEntitySet(colEntitySet1, strNewNameRange, objLBRepeatable.SheetName, "Col", objLBRepeatable.RepeatableGroupID, True)

                SetUserDefinedComments()

                PrepareNonRepAppendedFormula(colEntitySet1, strNewNameRange, objLBRepeatable.SheetName, "Col", objLBRepeatable.RepeatableGroupID, False)
                PrepareNonRepDataFormula(colEntitySet1, strNewNameRange, objLBRepeatable.SheetName, "Col", objLBRepeatable.RepeatableGroupID, False)

            End If

        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try

    End Sub
#End Region
#Region "ShiftColumns on sheet"
    ''' <summary>
    ''' intoffset arrives as a string and goes through CDbl. The sum is then stored back into an
    ''' Integer.
    ''' </summary>
    Private Sub ColumnShifting(ByVal strlastRepetableGroupRange As String, ByVal intoffset As String, ByVal blShifByColumn As Boolean, ByVal strSheetName As String)
        Try

            Dim intStartColumn As Integer, intFinalStartCol As Integer
            Dim intStartRow As Integer
            Dim endRow As Integer
            Dim CellStartRow As Excel.Range
            Dim intColCount As Integer
            Dim intlastReeptableRangeRowCount As Integer
            Dim CellEndRow As Excel.Range

            intStartRow = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strlastRepetableGroupRange).Row
            intStartColumn = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strlastRepetableGroupRange).Column
            intlastReeptableRangeRowCount = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strlastRepetableGroupRange).Rows.Count
            intColCount = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strlastRepetableGroupRange).Columns.Count

            endRow = intStartRow + intlastReeptableRangeRowCount - 1
            ' For example, an old block at column 3 that is 2 columns wide, with offset "1", gives
            ' a start column of 3+2+1=6.
            intStartColumn = intStartColumn + intColCount + CDbl(intoffset)
            ' The end column adds the width and the offset again to the already moved start. The
            ' example above gives 6+2+1-1=8, so the block spans columns 6 to 8 over the old
            ' block's rows.
            intFinalStartCol = intStartColumn + intColCount + CDbl(intoffset) - 1

            CellStartRow = Globals.ThisAddIn.Application.Worksheets(strSheetName).Cells(intStartRow, intStartColumn)
            CellEndRow = Globals.ThisAddIn.Application.Worksheets(strSheetName).Cells(endRow, intFinalStartCol)
            Dim SetRangeObj As Excel.Range = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(CellStartRow, CellEndRow)
            ' When blShifByColumn is True, only the block's cells are pushed right, and other rows
            ' stay in place.
            If blShifByColumn = True Then
                SetRangeObj.Insert(Excel.XlInsertShiftDirection.xlShiftToRight)
            Else
                ' Inserting whole columns would also move any other named range in those columns,
                ' so in that case only the cells are shifted.
                Dim isOver As Boolean = CheckColumnOverlapping(intStartColumn, intFinalStartCol, strlastRepetableGroupRange)
                If isOver Then
                    SetRangeObj.Insert(Excel.XlInsertShiftDirection.xlShiftToRight)
                Else
                    SetRangeObj.EntireColumn.Insert(Excel.XlInsertShiftDirection.xlShiftToRight)
                End If
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            ' Rethrows after logging so that the caller stops and reports the error.
            Throw
        End Try
    End Sub
    'Check if the inserted range with columns column has any overlapping range
    Public Function CheckColumnOverlapping(ByVal intnewStartColumn As Integer, ByVal intnewEndColumn As Integer, ByVal strRepetableGroupRange As String) As Boolean
        ' Compares column spans only; rows are ignored. The loop returns True at the first
        ' overlap, and it returns False if there are no names or no name overlaps.
        Dim isRangeOverlaps As Boolean = False
        Try
            Dim names As Microsoft.Office.Interop.Excel.Names
            names = Globals.ThisAddIn.Application.Names
            For Each Name As Microsoft.Office.Interop.Excel.Name In names
                Dim strNames As String = Name.Name.ToString
                ' Sheet-scoped names read as "Sheet!name", so the part after "!" is compared.
                Dim arrNames As String() = strNames.Split("!")
                Dim strRangeName As String
                If arrNames.Length > 1 Then
                    strRangeName = arrNames(1)
                Else
                    strRangeName = arrNames(0)
                End If
                ' RefersToLocal gives the sheet before "!". The leading "=" and any quotes around
                ' a sheet name with spaces are stripped so that the sheet can be looked up.
                Dim arrCellSheet As String() = Name.RefersToLocal.ToString.Split("!")
                arrCellSheet(0) = arrCellSheet(0).Replace("=", "").Replace("'", "")


                ' Skips the block being extended and the _xlfn.IFERROR name.
                If strRangeName <> "_xlfn.IFERROR" And strRangeName <> strRepetableGroupRange Then

                    Dim intStartColumn As Integer
                    Dim intEndColumn As Integer
                    intStartColumn = Globals.ThisAddIn.Application.Worksheets(arrCellSheet(0)).Range(Name).Column
                    ' The column count comes from Application.Range(Name), but the start column
                    ' comes from the name's own sheet.
                    intEndColumn = intStartColumn + Globals.ThisAddIn.Application.Range(Name).Columns.Count - 1

                    ' The four tests together catch any inclusive overlap: one span's endpoint
                    ' lies inside the other. For example, a new span of 6 to 8 against an existing
                    ' span of 7 to 10 matches here, because 6<=7<=8.
                    If intnewStartColumn <= intStartColumn And intStartColumn <= intnewEndColumn Then
                        isRangeOverlaps = True
                        Return isRangeOverlaps
                    ElseIf intnewStartColumn <= intEndColumn And intEndColumn <= intnewEndColumn Then
                        isRangeOverlaps = True
                        Return isRangeOverlaps
                    ElseIf intStartColumn <= intnewStartColumn And intnewStartColumn <= intEndColumn Then
                        isRangeOverlaps = True
                        Return isRangeOverlaps
                    ElseIf intStartColumn <= intnewEndColumn And intnewEndColumn <= intEndColumn Then
                        isRangeOverlaps = True
                        Return isRangeOverlaps
                    Else
                        isRangeOverlaps = False

                    End If
                Else
                    isRangeOverlaps = False
                End If


            Next

            Return isRangeOverlaps
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
            ' Any failed lookup in the loop lands here and returns True, so ColumnShifting then
            ' shifts cells rather than whole columns.
            Return True
        End Try
    End Function
#End Region

End Class
