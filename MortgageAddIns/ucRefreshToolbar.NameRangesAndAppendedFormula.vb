' Clears and re-points the cells of a repeatable group after its block has been placed at a new
' worksheet position. ClearNameRange and PrepareNonRepAppendedFormula look up the group in
' dsTemplateDesignData, using table 0 for its cells and table 1 for its named-range bounds. Each
' measures cell positions against the top-left cell of the new range. PrepareNonRepAppendedFormula
' rewrites the dtAppendedFormula formulas that point into the group, collects them in
' dctAppendedFormula and then calls WriteAppendedDataFormulavalue. IsAppendFormulaExists gates
' that work by querying dtAppendedFormula for the group id.
Imports Microsoft.Office.Tools.Excel
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports System.Drawing
Imports System.Windows.Forms
Imports Add_Ins_Helper
Imports System.Text.RegularExpressions

Imports ExcelFormulaParser

Partial Public Class ucRefreshToolbar
    Inherits System.Windows.Forms.UserControl

#Region "Variable Declaration"

#End Region

#Region "Clear Name Range"

    ''' <summary>
    ''' Blanks every design cell of the group that has no matching entry in objFieldArray, after
    ''' moving it by the same offset as the range. It also removes that cell's comments. strType
    ''' "Row" shifts rows only; any other value shifts columns only.
    ''' </summary>
    Private Sub ClearNameRange(ByVal objFieldArray As ArrayList, ByVal RepetableGroupId As Integer, ByVal strType As String, ByVal strSheetName As String, ByVal strlastRange As String, ByVal strNewRange As String)
        Try
            Dim intNameRow As Integer
            Dim intNameColumn As Integer

            Dim blVal As Boolean = False
            Dim dRows() As DataRow
            Dim dNamedRangeRows() As DataRow
            Dim strName As String
            Dim intVal1 As Integer
            Dim intVal2 As Integer
            Dim intOffSet1 As Integer
            Dim intOffSet2 As Integer
            ' The id is quoted, so the DataTable filter compares it as text against the
            ' RepeatableGroupid column.
            strName = "RepeatableGroupid= '" & RepetableGroupId & "'"

            dRows = dsTemplateDesignData.Tables(0).Select(strName)
            dNamedRangeRows = dsTemplateDesignData.Tables(1).Select(strName)

            ' The stored start of the group comes from the first named-range row. If no row
            ' matches, the index throws and the catch block below reports it.
            intOffSet1 = Convert.ToInt64(dNamedRangeRows(0)("startRow"))
            intOffSet2 = Convert.ToInt64(dNamedRangeRows(0)("StartColumn"))

            ' This is the top-left cell of strNewRange on the target sheet, which is where the
            ' group now starts.
            intVal1 = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strNewRange).Row
            intVal2 = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strNewRange).Column
            Dim row As DataRow
            ' blVal ends true only when no field matches the row's CellAddress. With an empty
            ' objFieldArray it stays true, so every cell of the group is cleared.
            For Each row In dRows
                blVal = True
                intNameRow = Convert.ToInt64(row("CellRow"))
                intNameColumn = Convert.ToInt64(row("CellColumn"))
                For Each Field As LBField In objFieldArray
                    ' This is an exact string comparison, so an address written in a different
                    ' form (for example with "$") counts as no match.
                    If row("CellAddress").ToString = Field.CellAddress Then
                        blVal = False
                        Exit For
                    Else
                        blVal = True
                        intNameRow = Convert.ToInt64(row("CellRow"))
                        intNameColumn = Convert.ToInt64(row("CellColumn"))
                    End If
                Next
                If blVal = True Then
                    If strType = "Row" Then
                        ' Example: startRow 5, new range top row 12 and design CellRow 7 give 12 +
                        ' (7 - 5) = 14, so the cell keeps its place relative to the block.
                        intNameRow = intVal1 + (intNameRow - intOffSet1)
                        intNameColumn = intNameColumn
                    Else
                        intNameRow = intNameRow
                        ' Column mode works the same way: StartColumn 2, new column 6 and
                        ' CellColumn 4 give column 8.
                        intNameColumn = intVal2 + (intNameColumn - intOffSet2)
                    End If
                    Globals.ThisAddIn.Application.Worksheets(strSheetName).cells(intNameRow, intNameColumn).value = Nothing

                    Dim namedRange1 As Excel.Range = Globals.ThisAddIn.Application.Worksheets(strSheetName).cells(intNameRow, intNameColumn)


                    ''Remove cell comments
                    Dim cmt As Excel.Comment = namedRange1.Comment
                    If Not cmt Is Nothing Then
                        Dim strOldComment As String
                        Dim strNonUserComment As String
                        strOldComment = cmt.Text()
                        strNonUserComment = GetNonUserDefinedComment(cmt.Text(), strSheetName + "!" + namedRange1.Address(, , XlReferenceStyle.xlA1), True)
                    End If

                    ' The comments are cleared whether or not one was present.
                    namedRange1.ClearComments()

                    blVal = False
                End If
            Next
        Catch ex As Exception
            ' Errors are logged and shown, not rethrown, so the caller carries on with the sheet
            ' as far as it was cleared.
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub
#End Region

#Region "IsAppendFormulaExists"

    ''' <summary>
    ''' True when dtAppendedFormula has any row whose RepeatableGrid equals the id. After an error
    ''' it returns False, the default of the function's result, once the message has been shown.
    ''' </summary>
    Private Function IsAppendFormulaExists(ByVal RepeatableGroupID As Integer) As Boolean
        Try
            Dim strRepeatableGoupID As String
            strRepeatableGoupID = "RepeatableGrid= '" & RepeatableGroupID & "'"
            Dim dr() As DataRow = dtAppendedFormula.Select(strRepeatableGoupID)
            If dr.Length <> 0 Then
                IsAppendFormulaExists = True
            Else
                IsAppendFormulaExists = False
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Function

    Private Function IsAppendDataFormulaExists(ByVal RepeatableGroupID As Integer) As Boolean
        Try
            Dim strRepeatableGoupID As String
            Dim dr() As DataRow
            Dim strFAx As String
            ' In a DataTable filter, "%" is a wildcard, so this matches any formula that contains
            ' FAX anywhere in its text.
            strFAx = "%FAX%"

            strRepeatableGoupID = "RepeatableGrid= '" & RepeatableGroupID & "' and Formula like '" & strFAx & "'"

            dr = dtAppendedFormula.Select(strRepeatableGoupID)
            If dr.Length <> 0 Then
                IsAppendDataFormulaExists = True
            Else
                IsAppendDataFormulaExists = False
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Function

#End Region


#Region "Prepare Non Rep Appended Formula"

    ''' <summary>
    ''' Moves the cell references of every appended formula for the group to their new cells, then
    ''' writes the results through WriteAppendedDataFormulavalue. Nothing happens unless
    ''' IsAppendFormulaExists finds rows. Errors are logged and rethrown, unlike the other methods
    ''' here.
    ''' </summary>
    Private Sub PrepareNonRepAppendedFormula(ByVal arrFields As ArrayList, ByVal strNewRange As String, ByVal strSheetName As String, _
                                             ByVal strType As String, ByVal RepeatableGroupID As Integer, ByVal blEdited As Boolean)
        Try

            If IsAppendFormulaExists(RepeatableGroupID) Then


                Dim intStartCell As Integer
                Dim intStartRow As Integer
                Dim intEndCell As Integer
                Dim intEndRow As Integer
                Dim intNewTopRow As Integer
                Dim intNewTopCell As Integer

                Dim intOldTopRow As Integer
                Dim intOldTopCell As Integer
                Dim strFormulaID As String
                Dim strNewFormula As String
                Dim OldFormula As String
                Dim OldAddress() As String
                Dim OldAddress3 As String
                Dim OldAddress4 As String
                Dim strTemp As String
                Dim intAppendedId As Integer
                Dim drAppendedValue As DataRow
                Dim intRowCount As Integer
                Dim strNonRepAppFormula As String
                Dim strRepeatableGoupID As String
                Dim strnonRepeatableGroupID As String
                Dim drNamedRange() As DataRow
                Dim intRow As Integer
                Dim intColumn As Integer
                Dim strFieldName As String
                Dim rgAppend As Excel.Range
                Dim IntFieldRow As Integer
                Dim IntFieldCol As Integer
                Dim cmtAppend As Excel.Comment
                Dim strNewComment As String
                Dim strHistory As String
                Dim strNonUserComment As String

                ' strNewRange is also used as an underscore-separated name. Parts 3 and 4 are
                ' passed on below, so a name with fewer than five parts throws there.
                OldAddress = strNewRange.Split("_")
                strnonRepeatableGroupID = "RepeatableGroupID= '" & RepeatableGroupID & "'"
                strRepeatableGoupID = "RepeatableGrid= '" & RepeatableGroupID & "'"

                intRowCount = 0
                strTemp = Nothing
                drNamedRange = dsTemplateDesignData.Tables(1).Select(strnonRepeatableGroupID)
                ' These bounds come from the group's stored named range. The two values read next
                ' come from the live sheet.
                intNewTopRow = Convert.ToInt64(drNamedRange(0)("startRow"))
                intNewTopCell = Convert.ToInt64(drNamedRange(0)("StartColumn"))
                intEndRow = Convert.ToInt64(drNamedRange(0)("EndRow"))
                intEndCell = Convert.ToInt64(drNamedRange(0)("EndColumn"))

                intOldTopRow = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strNewRange).Row
                intOldTopCell = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strNewRange).Column

                Dim dr() As DataRow
                ' The dictionary is shared state and is emptied here, so it only holds formulas
                ' built during this call.
                dctAppendedFormula.Clear()
                dr = dtAppendedFormula.Select(strRepeatableGoupID)
                For Each row As DataRow In dr
                    intRowCount = intRowCount + 1

                    strFormulaID = CStr(row("FormulaID"))

                    ' Each formula cell is found through a workbook name made of "LBF_" and the
                    ' FormulaID.
                    rgAppend = Globals.ThisAddIn.Application.Worksheets(row("SheetName").ToString).Range("LBF_" & strFormulaID)
                    IntFieldRow = Globals.ThisAddIn.Application.Worksheets(row("CellSheetName").ToString).Range(row("CellAddress").ToString).Row
                    IntFieldCol = Globals.ThisAddIn.Application.Worksheets(row("CellSheetName").ToString).Range(row("CellAddress").ToString).Column

                    ' The target cell for this reference is read back from AppendCellRow and
                    ' AppendCellColumn after this call.
                    NewCellAddress(intNewTopRow, intNewTopCell, intEndRow, intEndCell, intOldTopRow, intOldTopCell, IntFieldRow, IntFieldCol, strType, row("SheetName").ToString)

                    ' A zero in either coordinate skips the row, so its reference is left
                    ' unchanged in any formula built here.
                    If (AppendCellRow <> 0 And AppendCellColumn <> 0) Then

                        Dim namedRange As Excel.Range = Globals.ThisAddIn.Application.Worksheets(row("CellSheetName").ToString).cells(AppendCellRow, AppendCellColumn)

                        ' The "$" signs are removed so the address matches the plain form used in
                        ' the stored formulas.
                        OldAddress3 = namedRange.Address(, , XlReferenceStyle.xlA1, , ).Replace("$", "")

                        ' Several rows can point to the same formula cell. The second and later
                        ' rows start from the text already rewritten, so every replacement builds
                        ' on the last. Example: "=A1+A2" with rows for A1 and A2 becomes "=D9+A2"
                        ' and then "=D9+D10".
                        If Not dctAppendedFormula.ContainsKey(row("SheetName") & "!" & rgAppend.Address(, , XlReferenceStyle.xlA1, , ).Replace("$", "")) Then
                            OldFormula = row("Formula")
                        Else
                            OldFormula = dctAppendedFormula(row("SheetName") & "!" & rgAppend.Address(, , XlReferenceStyle.xlA1, , ).Replace("$", ""))
                        End If

                        strNewFormula = ReplaceCellAddress(OldFormula, row("CellAddress").ToString, OldAddress3)
                        If dctAppendedFormula.ContainsKey(row("SheetName") & "!" & rgAppend.Address(, , XlReferenceStyle.xlA1, , ).Replace("$", "")) Then
                            dctAppendedFormula.Remove(row("SheetName") & "!" & rgAppend.Address(, , XlReferenceStyle.xlA1, , ).Replace("$", ""))

                        End If
                        ' The remove-then-add pair overwrites the entry for the key
                        ' SheetName!Address with the latest text.
                        dctAppendedFormula.Add(row("SheetName") & "!" & rgAppend.Address(, , XlReferenceStyle.xlA1, , ).Replace("$", ""), strNewFormula)

                    End If
                Next


                ' Both branches pass the same value as blEdited. They differ only in that literal.
                If blEdited = False Then
                    WriteAppendedDataFormulavalue(arrFields, strNewRange, strSheetName, RepeatableGroupID, OldAddress(3), OldAddress(4), False)
                Else
                    WriteAppendedDataFormulavalue(arrFields, strNewRange, strSheetName, RepeatableGroupID, OldAddress(3), OldAddress(4), True)

                End If
            End If

            Exit Sub
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            ' Rethrowing lets the caller stop its own work when a formula cannot be rebuilt.
            Throw ex
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Substitutes every whole reference to strCellAddress in the formula; longer references that
    ''' merely start or end with its text are kept. Example: B4 moved to C9 turns "=B4+B40" into "=C9+B40".
    ''' </summary>
    Private Shared Function ReplaceCellAddress(ByVal strFormula As String, ByVal strCellAddress As String, ByVal strNewAddress As String) As String
        ' The lookbehind blocks matches inside longer names such as AB4, and the lookahead blocks
        ' matches inside longer row numbers. A reference prefixed by a sheet and "!", or followed
        ' by ":", is still replaced. "$B$4" and lowercase "b4" are not matched, because the
        ' pattern compares the text exactly and case-sensitively.
        Return Regex.Replace(strFormula, "(?<![A-Za-z0-9])" & Regex.Escape(strCellAddress) & "(?![0-9])", strNewAddress)
    End Function

End Class
