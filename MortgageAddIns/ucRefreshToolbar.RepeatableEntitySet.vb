' Writes repeated blocks of field values, named ranges and cell comments onto an Excel sheet, so
' that a block laid out in the design template can be copied to a new position.
' AddNewRangeColumnwise defines the workbook name for a new block placed to the right of the last
' one. WriteRepeatableEntitySet then shifts each field from its template cell into that block,
' writing the value, a sheet-level name and a data comment. It uses GetLeastRepetableNameRange to
' find the base name of the group and AddNameRangeTOCell to name single cells. Each method logs
' errors and shows them in a message box instead of rethrowing them.
Imports Excel = Microsoft.Office.Interop.Excel
Imports Add_Ins_Helper

Partial Public Class ucRefreshToolbar
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Builds a range the same size as strlastReeptableRange, covering the same rows and starting
    ''' intoffset columns after that range ends, and registers it under the workbook name
    ''' RepetableRange.
    ''' </summary>
    Private Sub AddNewRangeColumnwise(ByVal strlastReeptableRange As String, ByVal RepetableRange As String, ByVal intoffset As Integer, ByVal strSheetName As String)
        Try
            Dim Cellrow As Integer
            Dim EndRow As Integer
            Dim nextRepeatablenamerange As Excel.Range
            Dim Repeartablefields As Excel.Range
            Dim RangeLength As Integer
            Dim newRange As Excel.Range
            Dim cellcolumn As Integer
            Dim colcount As Integer

            Dim rowCount As Integer


            Cellrow = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strlastReeptableRange).Row
            cellcolumn = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strlastReeptableRange).Column
            rowCount = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strlastReeptableRange).Rows.Count
            colcount = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strlastReeptableRange).Columns.Count

            ' This is the last row of the existing block, so the new block covers exactly the same
            ' rows.
            EndRow = Cellrow + rowCount - 1

            ' For example, a last range of C5:E10 (column 3, three columns wide) with an offset of
            ' 1 gives a start column of 3+3+1=7. RangeLength is then 7+3-1=9, so the new range is
            ' G5:I10.
            cellcolumn = cellcolumn + colcount + intoffset

            RangeLength = cellcolumn + colcount - 1


            nextRepeatablenamerange = Globals.ThisAddIn.Application.Worksheets(strSheetName).Cells(Cellrow, cellcolumn)
            newRange = Globals.ThisAddIn.Application.Worksheets(strSheetName).Cells(EndRow, RangeLength)
            Repeartablefields = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(nextRepeatablenamerange, newRange)
            Globals.ThisAddIn.Application.ActiveWorkbook.Names.Add(RepetableRange, Repeartablefields)

        Catch ex As Exception
            ' Because the error is swallowed here, the caller carries on even if no name was
            ' added.
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Places every template field of one repeatable group into the block named strNewRange, moving
    ''' it by rows or by columns according to strType. When Clear is True, the method rebuilds the
    ''' comments and then calls ClearNameRange.
    ''' </summary>
    Private Sub WriteRepeatableEntitySet(ByVal arrFields As ArrayList, ByVal strNewRange As String, _
                                           ByVal strSheetName As String, ByVal strType As String, ByVal RepeatableGroupID As Integer, ByVal Clear As Boolean)
        Try

            Dim CellColumn As Integer
            Dim CellRow As Integer

            Dim newRange As Excel.Range
            Dim nameRange As String
            Dim newNameRange As String
            Dim datacomment As String
            Dim strFilter As String
            Dim drRepeatable() As DataRow
            Dim startColumn As Integer
            Dim startRow As Integer
            Dim StartIndex As Integer
            Dim EndIndex As Integer
            Dim previouscomment As Excel.Comment
            Dim comment As String
            Dim CommentOnCell As String
            Dim arrRange As String()
            Dim LeastRepetableName As String

            ' strNewRange must have at least four parts separated by underscores; with fewer, the
            ' index fails and the error goes to the catch block.
            arrRange = strNewRange.Split("_")
            LeastRepetableName = GetLeastRepetableNameRange(arrRange(0) & "_" & arrRange(1) & "_" & arrRange(2) & "_" & arrRange(3))
            strFilter = "RepeatableGroupID= '" & RepeatableGroupID & "'"
            ' Only the first row that matches the group is used. Its startRow and StartColumn are
            ' the template origin that each field is measured from. If nothing matches, the index
            ' throws.
            drRepeatable = dsTemplateDesignData.Tables(1).Select(strFilter)
            StartIndex = Convert.ToInt64(drRepeatable(0)("startRow"))
            EndIndex = Convert.ToInt64(drRepeatable(0)("StartColumn"))
            startRow = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strNewRange).Row
            startColumn = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strNewRange).Column

            For Each lbfield As LBField In arrFields
                nameRange = lbfield.FFValue
                CellRow = lbfield.CellRow
                CellColumn = lbfield.CellColumn
                ' For Row blocks only the row shifts. For example, with a template startRow of 10,
                ' a field on row 12 and a new block starting at row 20, the field goes to row
                ' 20+(12-10)=22. Other blocks shift the column in the same way.
                If strType = "Row" Then
                    CellRow = startRow + (CellRow - StartIndex)
                    CellColumn = CellColumn
                Else
                    CellRow = CellRow
                    CellColumn = startColumn + (CellColumn - EndIndex)
                End If
                newRange = Globals.ThisAddIn.Application.Worksheets(strSheetName).cells(CellRow, CellColumn)
                ' The value is written and the cell named LBNamedRange_ApplicationFaxFormID only
                ' for fields linked to an application field that have no formulas.
                If lbfield.ApplicationFieldID > 0 Then

                    If lbfield.FormulaID.Count = 0 Then

                        Globals.ThisAddIn.Application.Worksheets(strSheetName).cells(CellRow, CellColumn).value = lbfield.FFValue
                        newNameRange = lbfield.LBNamedRange & "_" & lbfield.ApplicationFaxFormID
                        newNameRange = newNameRange.Trim
                        AddNameRangeTOCell(newNameRange, CellRow, CellColumn, strSheetName)
                    End If

                End If
                ' Cells are filled only when AutoVerified is "N" and the value is not empty. All
                ' other cells keep their existing fill.
                If lbfield.AutoVerified <> "N" Or nameRange = "" Then
                Else
                    newRange.Interior.Color = System.Drawing.Color.FromArgb(Int32.Parse("FFFFB0", System.Globalization.NumberStyles.HexNumber))
                End If
                ' Clear mode always removes any existing comment before writing a new one, so the
                ' new comment never merges with an old one.
                If Clear = True Then
                    If Not newRange.Comment Is Nothing Then
                        previouscomment = newRange.Comment
                        comment = previouscomment.Text()
                        CommentOnCell = GetNonUserDefinedComment(previouscomment.Text(), strSheetName & "!" & newRange.Address(ReferenceStyle:=Excel.XlReferenceStyle.xlA1), True)
                    End If
                    newRange.ClearComments()
                    If lbfield.FormulaID.Count = 0 Then
                        If newRange.Comment Is Nothing Then
                            ' A numeric field (DataType 2) in a cell whose number format contains
                            ' "%" is passed True, so GetDataComment can treat the value as a
                            ' percentage.
                            If lbfield.DataType = 2 AndAlso Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(newRange.Address).NumberFormat.ToString().Contains("%") Then
                                datacomment = GetDataComment(lbfield.ApplicationFileID, lbfield.FFValue, lbfield.FilePageNo, lbfield.FaxFormName, lbfield.FaxFieldName, True)
                            Else
                                datacomment = GetDataComment(lbfield.ApplicationFileID, lbfield.FFValue, lbfield.FilePageNo, lbfield.FaxFormName, lbfield.FaxFieldName, False)
                            End If
                            ' An empty value gets no comment, but FormatComments still runs for
                            ' the cell.
                            If nameRange = "" Then
                            Else
                                newRange.AddComment(datacomment)

                            End If
                            CommonFnct.FormatComments(strSheetName, CellRow, CellColumn)
                        End If

                    End If

                Else
                    If lbfield.FormulaID.Count = 0 Then

                        datacomment = GetDataComment(lbfield.ApplicationFileID, lbfield.FFValue, lbfield.FilePageNo, lbfield.FaxFormName, lbfield.FaxFieldName)
                        ' If there is no comment, one is added. Otherwise the old comment is
                        ' deleted and replaced with the fresh data comment.
                        If newRange.Comment Is Nothing Then

                            If nameRange = "" Then
                            Else
                                newRange.AddComment(datacomment)
                            End If

                            CommonFnct.FormatComments(strSheetName, CellRow, CellColumn)
                        Else

                            previouscomment = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(newRange.Address).comment
                            CommentOnCell = previouscomment.Text()
                            Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(newRange.Address).comment.delete
                            Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(newRange.Address).addComment(datacomment)

                            CommonFnct.FormatComments(strSheetName, CellRow, CellColumn)
                        End If
                    End If
                End If

            Next

            ' This runs once, after every field has been placed, and passes the base name found at
            ' the start.
            If Clear = True Then
                ClearNameRange(arrFields, RepeatableGroupID, strType, strSheetName, LeastRepetableName, strNewRange)
            End If


        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the name that matches the prefix strNameRange. A name with exactly four parts wins
    ''' at once. Otherwise the method picks the name whose sixth part is the smallest number. It
    ''' returns Nothing when no name matches or when an error is caught.
    ''' </summary>
    Private Function GetLeastRepetableNameRange(ByVal strNameRange As String) As String

        Dim name As Excel.Name
        Dim newnamerange As String
        newnamerange = Nothing

        Dim index As Integer = 0
        Try
            For Each name In Globals.ThisAddIn.Application.Names

                ' Adding "_" to both sides makes "A_B_C_D" match "A_B_C_D_..." but not "A_B_C_DX".
                If (name.Name & "_").Contains(strNameRange & "_") Then
                    Dim arrNameRange As String() = name.Name.Split("_")
                    If arrNameRange.Length = 4 Then
                        Return name.Name

                    Else
                        If index = 0 Then
                            index = Convert.ToInt64(arrNameRange(5))
                            newnamerange = name.Name

                        Else

                            ' Using >= means that when two names have the same number, the one
                            ' found later wins.
                            If index >= Convert.ToInt64(arrNameRange(5)) Then
                                index = Convert.ToInt64(arrNameRange(5))
                                newnamerange = name.Name

                            End If

                        End If

                    End If

                End If


            Next

            ' index starts at 0, so the first name without four parts always seeds the minimum.
            Return newnamerange
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try

    End Function
    ''' <summary>
    ''' Gives a single cell a sheet-level name, but only if the sheet does not already have that
    ''' name. An existing name is left pointing where it was.
    ''' </summary>
    Private Sub AddNameRangeTOCell(ByVal strNameRange As String, ByVal CellRow As Integer, ByVal CellColumn As Integer, ByVal strSheetName As String)

        Dim newRange As Excel.Range
        Dim endRange As Excel.Range
        Dim namerange As Excel.Range
        Dim Name As Excel.Name
        newRange = Globals.ThisAddIn.Application.Worksheets(strSheetName).Cells(CellRow, CellColumn)
        endRange = Globals.ThisAddIn.Application.Worksheets(strSheetName).Cells(CellRow, CellColumn)
        namerange = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(newRange, endRange)
        ' Looking up a name that does not exist throws. The empty Catch treats that as "missing"
        ' and adds the name.
        Try
            Name = Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets(strSheetName).names(strNameRange)
        Catch
            Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets(strSheetName).Names.Add(strNameRange, namerange)
        End Try
    End Sub
End Class
