' Manages the repeatable groups of named ranges in the workbook and the sheets that back the view
' form. The shifting methods and AddNewRange measure a source block and work out a target block of
' the same size next to it. The shifting methods open room for that block by inserting cells, rows
' or columns, and AddNewRange registers a new named range there and copies the source into it.
' GetRepetableNameRangeCounter finds the next instance number of a group and stores the name of
' the highest one in lastAppendedRepetableGroupRange. Every method catches its own exceptions,
' logs them and shows a message box, so a failure returns a default value instead of propagating.
Imports ExcelFormulaParser
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports Pdf2ImgNET
Imports System.Drawing.Imaging

Partial Public Class FrmView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' IsNameRangeExists returns the resolvable name or Nothing, so a missing name is skipped
    ''' quietly. Clear removes both contents and formatting from the range.
    ''' </summary>
    Private Sub clearAppendRange(ByVal strClearNameRange As String)
        Try
            Dim TableNameRange As String = IsNameRangeExists(strClearNameRange)
            If (Not TableNameRange Is Nothing) Then
                Globals.ThisAddIn.Application.Range(TableNameRange).Clear()
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Opens space below a group block on the given sheet. The block's position and size come from
    ''' resolving strlastRepetableGroupRange on that sheet, and intoffset is a String that is
    ''' converted to a number in the arithmetic.
    ''' </summary>
    Private Sub CellShifting(ByVal strlastRepetableGroupRange As String, ByVal intoffset As String, ByVal blShifByCell As Boolean, ByVal strSheetName As String)
        Try
            Dim intRowCounter, intColumnCounter, intStartRow, intStartColumn, interEndRow, intEndColumn As Integer
            Dim rngRange As Microsoft.Office.Interop.Excel.Range
            Dim rngStartCell, rngEndCell As Microsoft.Office.Interop.Excel.Range
            intStartRow = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strlastRepetableGroupRange).Row
            intStartColumn = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strlastRepetableGroupRange).Column
            intRowCounter = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strlastRepetableGroupRange).Rows.Count
            intColumnCounter = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strlastRepetableGroupRange).Columns.Count
            ' Example: a block at rows 5 to 7 (3 rows) with offset 1 gives start row 5+3+1 = 9 and
            ' end row 9+3+1-1 = 12, so rows 9 to 12 are inserted. The columns keep the block's own
            ' span.
            intStartRow = intStartRow + intRowCounter + intoffset
            interEndRow = intStartRow + intRowCounter + intoffset - 1
            intEndColumn = intStartColumn + intColumnCounter - 1
            rngStartCell = Globals.ThisAddIn.Application.Worksheets(strSheetName).Cells(intStartRow, intStartColumn)
            rngEndCell = Globals.ThisAddIn.Application.Worksheets(strSheetName).Cells(interEndRow, intEndColumn)
            rngRange = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(rngStartCell, rngEndCell)
            ' When true, only the cells under the block move down and cells beside it stay in
            ' place. Otherwise whole rows are inserted, which moves every column on the sheet.
            If blShifByCell = True Then
                rngRange.Insert(Microsoft.Office.Interop.Excel.XlInsertShiftDirection.xlShiftDown)
            Else
                rngRange.entirerow.Insert(Microsoft.Office.Interop.Excel.XlInsertShiftDirection.xlShiftDown)
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Column counterpart of CellShifting. The row span stays that of the source block, and the new
    ''' columns begin intoffset columns past its right edge.
    ''' </summary>
    Private Sub ColumnShifting(ByVal strlastRepetableGroupRange As String, ByVal intoffset As String, ByVal blShifByColumn As Boolean, ByVal strsheetName As String)
        Try
            Dim intRowCounter, intColumnCounter, intStartRow, intStartColumn, interEndRow, intEndColumn As Integer
            Dim rngRange As Microsoft.Office.Interop.Excel.Range
            Dim rngStartCell, rngEndCell As Microsoft.Office.Interop.Excel.Range
            intStartRow = Globals.ThisAddIn.Application.Worksheets(strsheetName).Range(strlastRepetableGroupRange).Row
            intStartColumn = Globals.ThisAddIn.Application.Worksheets(strsheetName).Range(strlastRepetableGroupRange).Column
            intRowCounter = Globals.ThisAddIn.Application.Worksheets(strsheetName).Range(strlastRepetableGroupRange).Rows.Count
            intColumnCounter = Globals.ThisAddIn.Application.Worksheets(strsheetName).Range(strlastRepetableGroupRange).Columns.Count
            interEndRow = intStartRow + intRowCounter - 1
            ' Example: a block at columns 3 to 4 with offset 1 gives start column 3+2+1 = 6 and
            ' end column 6+2+1-1 = 8.
            intStartColumn = intStartColumn + intColumnCounter + intoffset
            intEndColumn = intStartColumn + intColumnCounter + intoffset - 1
            rngStartCell = Globals.ThisAddIn.Application.Worksheets(strsheetName).Cells(intStartRow, intStartColumn)
            rngEndCell = Globals.ThisAddIn.Application.Worksheets(strsheetName).Cells(interEndRow, intEndColumn)
            rngRange = Globals.ThisAddIn.Application.Worksheets(strsheetName).Range(rngStartCell, rngEndCell)
            If blShifByColumn = True Then
                rngRange.Insert(Microsoft.Office.Interop.Excel.XlInsertShiftDirection.xlShiftToRight)
            Else
                ' Whole columns are inserted only when no other named range lies in the target
                ' columns. If one does, only the block's cells move right, so that other range's
                ' rows are not shifted.
                Dim oVerLap As Boolean = CheckColumnOverlapping(intStartColumn, intEndColumn, strlastRepetableGroupRange, strsheetName)
                If oVerLap = True Then
                    rngRange.Insert(Microsoft.Office.Interop.Excel.XlInsertShiftDirection.xlShiftToRight)
                Else
                    rngRange.EntireColumn.Insert(Microsoft.Office.Interop.Excel.XlInsertShiftDirection.xlShiftToRight)
                End If

            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Reports whether columns intnewStartColumn to intnewEndColumn share any column with a
    ''' workbook name other than strRepetableGroupRange. It returns True at the first hit, returns
    ''' False when none is found, and also returns False after an exception has been reported.
    ''' </summary>
    Public Function CheckColumnOverlapping(ByVal intnewStartColumn As Integer, ByVal intnewEndColumn As Integer, ByVal strRepetableGroupRange As String, ByVal strSheetName As String) As Boolean
        Try
            Dim blColOverLap As Boolean = False
            Dim blResult As Boolean = False
            Dim intStartColumn, intEndColumn As Integer
            Dim Columnnames As Microsoft.Office.Interop.Excel.Names = Globals.ThisAddIn.Application.Names
            For Each itemname As Microsoft.Office.Interop.Excel.Name In Columnnames
                If Not itemname.Name = strRepetableGroupRange Then
                    Dim rngName As Microsoft.Office.Interop.Excel.Range = Nothing
                    ' Some names do not resolve to a range, for example names holding constants or
                    ' broken references. Those names throw here and are skipped.
                    Try
                        rngName = Globals.ThisAddIn.Application.Range(itemname.Name)
                    Catch
                    End Try
                    If rngName Is Nothing Then Continue For
                    intStartColumn = rngName.Column
                    intEndColumn = intStartColumn + rngName.Columns.Count - 1

                    ' The four tests check whether either end of one span lies inside the other.
                    ' Example: new columns 5 to 7 against an existing range at columns 3 to 5
                    ' match on the second test because 5 lies within 5 to 7. An existing range at
                    ' columns 8 to 9 matches none of them.
                    If intnewStartColumn <= intStartColumn And intStartColumn <= intnewEndColumn Then
                        blColOverLap = True
                        blResult = blColOverLap
                        Return blResult
                    ElseIf intnewStartColumn <= intEndColumn And intEndColumn <= intnewEndColumn Then
                        blColOverLap = True
                        blResult = blColOverLap
                        Return blResult
                    ElseIf intStartColumn <= intnewStartColumn And intnewStartColumn <= intEndColumn Then
                        blColOverLap = True
                        blResult = blColOverLap
                        Return blResult
                    ElseIf intStartColumn <= intnewEndColumn And intnewEndColumn <= intEndColumn Then
                        blColOverLap = True
                        blResult = blColOverLap
                        Return blResult
                    Else
                        blColOverLap = False
                        blResult = blColOverLap
                    End If

                Else
                    blColOverLap = False
                End If
            Next
            blResult = blColOverLap
            Return blResult
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Creates a new named range with the size of the source range, placed below it, then copies
    ''' the source into it. The source is resolved through Application.Range, while the target cells
    ''' are built on strSheetName.
    ''' </summary>
    Private Sub AddNewRange(ByVal strlastReeptableRange As String, ByVal intoffset As Integer, ByVal newAppendRange As String, ByVal strSheetName As String)
        Try
            Dim intRowCounter, intColumnCounter, intStartRow, intStartColumn, interEndRow, intEndColumn As Integer
            Dim rngRange As Microsoft.Office.Interop.Excel.Range
            Dim rngStartCell, rngEndCell As Microsoft.Office.Interop.Excel.Range
            intStartRow = Globals.ThisAddIn.Application.Range(strlastReeptableRange).Row
            intStartColumn = Globals.ThisAddIn.Application.Range(strlastReeptableRange).Column
            intRowCounter = Globals.ThisAddIn.Application.Range(strlastReeptableRange).Rows.Count
            intColumnCounter = Globals.ThisAddIn.Application.Range(strlastReeptableRange).Columns.Count
            ' Unlike CellShifting, the offset is not added to the end row. Example: a source at
            ' rows 5 to 7 with offset 1 gives a target at rows 9 to 11, leaving row 8 between
            ' them.
            intStartRow = intStartRow + intRowCounter + intoffset
            interEndRow = intStartRow + intRowCounter - 1
            intEndColumn = intStartColumn + intColumnCounter - 1

            rngStartCell = Globals.ThisAddIn.Application.Worksheets(strSheetName).Cells(intStartRow, intStartColumn)
            rngEndCell = Globals.ThisAddIn.Application.Worksheets(strSheetName).Cells(interEndRow, intEndColumn)
            rngRange = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(rngStartCell, rngEndCell)
            ' The VSTO host worksheet is needed because AddNamedRange is available only on the
            ' extended object. The result is stored in the form's NativeWorksheet and worksheet
            ' fields.
            NativeWorksheet = Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets(strSheetName)
            worksheet = Globals.Factory.GetVstoObject(NativeWorksheet)
            worksheet.Controls.AddNamedRange(rngRange, newAppendRange)
            ' Copy with a destination pastes values, formulas and formats into the new named
            ' range.
            Globals.ThisAddIn.Application.Range(strlastReeptableRange).Copy(rngRange)
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Filters the first table of dsApplictionRepetableGroupData on the RepeatableRangeName column.
    ''' The group name is embedded between single quotes in the filter expression. No match gives an
    ''' empty array, and an exception gives Nothing.
    ''' </summary>
    Private Function GetGroupData(ByVal strGroupName As String) As DataRow()
        Try

            Dim Selectrow() As DataRow
            Dim strCondition As String
            strCondition = "RepeatableRangeName= '" + strGroupName + "'"
            Selectrow = dsApplictionRepetableGroupData.Tables(0).Select(strCondition)
            Return Selectrow
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Returns one more than the highest instance number found, so it returns 1 when no name
    ''' matches; in that case lastAppendedRepetableGroupRange is not changed. If the sixth part is
    ''' missing or not numeric, the exception is reported and 0 is returned.
    ''' </summary>
    Private Function GetRepetableNameRangeCounter(ByVal strNameRange As String) As Integer
        Try
            Dim intCounter As Integer = 0
            Dim strNameParts() As String
            For Each itemname As Microsoft.Office.Interop.Excel.Name In Globals.ThisAddIn.Application.Names
                ' strNameRange must be followed by "_" or end the name, so a group whose name only
                ' begins with it is not counted.
                If (itemname.Name & "_").Contains(strNameRange & "_") Then
                    ' Holds the match with the highest counter.
                    strNameParts = itemname.Name.Split("_"c)
                    ' Matching names must have at least six underscore-separated parts, the sixth
                    ' being the instance number. Because of >=, a later name with an equal number
                    ' replaces an earlier one. Example: instances 2 and 3 give a result of 4 and
                    ' keep the instance-3 name.
                    If Convert.ToInt64(strNameParts(5)) >= intCounter Then
                        intCounter = Convert.ToInt64(strNameParts(5))
                        lastAppendedRepetableGroupRange = itemname.Name
                    End If
                End If
            Next
            Return intCounter + 1
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Reading the Name of a missing sheet raises an error, which On Error Resume Next turns into a
    ''' nonzero Err.Number instead of an exception. Only worksheets are searched, so a chart sheet
    ''' with that name is not found.
    ''' </summary>
    Public Function SheetExists(ByVal strSheetName) As Boolean

        On Error Resume Next
        Dim bSheet As String = Globals.ThisAddIn.Application.Worksheets(strSheetName).Name
        If Err.Number = 0 Then
            SheetExists = True
            Exit Function
        Else
            Err.Clear()
            SheetExists = False
            Exit Function
        End If
    End Function
    ''' <summary>
    ''' Does nothing when the template sheet already exists. Worksheets.Add creates the sheet and it
    ''' is renamed at once, before the structure is built on it.
    ''' </summary>
    Public Sub CreateViewFormTemplateSheet()
        Try
            If SheetExists(strViewFormStructureSheet) = False Then
                Globals.ThisAddIn.Application.Worksheets.Add().Name = strViewFormStructureSheet
                CreateViewFormTemplateStructure(Globals.ThisAddIn.Application.Worksheets(strViewFormStructureSheet))
                ' Needs the data sheet to exist. If it does not, this line throws after the
                ' template has been built, and the catch block reports the error.
                Globals.ThisAddIn.Application.Worksheets(strViewFormDataSheet).visible = Microsoft.Office.Interop.Excel.XlSheetVisibility.xlSheetHidden
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' With an empty dctAddDeleteData, no data sheet is created, and an existing one is only hidden
    ''' again.
    ''' </summary>
    Public Sub CreateViewFormDataSheet()
        Try
            If SheetExists(strViewFormDataSheet) = False Then
                If Not (dctAddDeleteData.Count = 0) Then
                    ' A new sheet gets the full write, and an existing sheet only gets appended
                    ' data, so the two branches call different writers.
                    Globals.ThisAddIn.Application.Worksheets.Add().Name = strViewFormDataSheet
                    Globals.ThisAddIn.Application.Worksheets(strViewFormDataSheet).visible = Microsoft.Office.Interop.Excel.XlSheetVisibility.xlSheetHidden
                    WriteToExcelFile(Globals.ThisAddIn.Application.Worksheets(strViewFormDataSheet))
                End If
            Else
                ' Hidden again on every call, so a sheet that a user has unhidden becomes hidden
                ' even when there is nothing to append.
                Globals.ThisAddIn.Application.Worksheets(strViewFormDataSheet).visible = Microsoft.Office.Interop.Excel.XlSheetVisibility.xlSheetHidden
                If Not (dctAddDeleteData.Count = 0) Then
                    AppendedToExcelFile(Globals.ThisAddIn.Application.Worksheets(strViewFormDataSheet))
                End If

            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub
End Class
