' Builds formulas that gather values from a repeatable grid into summary cells and writes them
' into the workbook. PrepareNonRepAppendedFormulaoldcode maps each stored append formula onto the
' cell of a newly added grid row and collects the rewritten formulas in dctAppendedFormula, keyed
' as sheet!address. It then hands off to WriteAppendedDataFormulavalue. That method tokenizes each
' formula through FormulaParsing, which fills dtDesignerData through AddDesignerDataRow,
' substitutes fax code data for each LB("FAX.") reference, writes the results through
' AddAppendedFormula and clears both dictionaries. EditAppendFormula and AddEditAppendFormula
' change formulas already in cells, either by replacing one parenthesized part or by appending a
' new term.
#Region "Imports"
Imports System.Collections.Generic
Imports ExcelFormulaParser
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Interop.Word
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.VBIDE
Imports GalleVik.Common.BusinessAdapters
Imports System.Text.RegularExpressions
#End Region
Partial Public Class ucRefreshToolbar
    Inherits System.Windows.Forms.UserControl

#Region "General Functions"
#Region "Append Data and formulae"
    ''' <summary>
    ''' Acts only when IsAppendFormulaExists reports append formulas for the group. strNewRange is
    ''' split on "_" and its fourth and fifth parts are passed on, so it must carry at least five
    ''' parts. In the edited case no formula is rebuilt and the group is only recorded.
    ''' </summary>
    Private Sub PrepareNonRepAppendedFormulaoldcode(ByVal arrFields As ArrayList, ByVal strNewRange As String,
                                         ByVal strSheetName As String, ByVal strType As String,
                                         ByVal RepeatableGroupID As Integer, ByVal blEdited As Boolean)
        Try
            If IsAppendFormulaExists(RepeatableGroupID) = True Then
                Dim dictRows() As DataRow
                Dim rowsCountAppendFormula As Integer
                Dim EndCellRow As Integer
                Dim EndCellColumn As Integer
                Dim rowAppendFormula As DataRow
                Dim FormulaID As String
                Dim strAppendFormula As String
                Dim strNewFaxRange As String
                Dim intOldRow As Integer
                Dim intOldColumn As Integer
                Dim SheetRepeat_Range As Excel.Range
                Dim StartRow As Integer
                Dim StartColumn As Integer
                Dim nNewRange() As String

                If Not blEdited Then
                    nNewRange = strNewRange.Split("_")
                    Dim filterstring As String

                    ' The group ID is quoted as a string literal in both DataTable filters. Table
                    ' 1 of dsTemplateDesignData matches it on RepeatableGroupID, while
                    ' dtAppendedFormula matches the same ID on RepeatableGrid.
                    filterstring = "RepeatableGroupID= '" & RepeatableGroupID & "'"
                    Dim RepRows As DataRow()
                    Dim strSheetFilterString As String
                    strSheetFilterString = "RepeatableGrid= '" & RepeatableGroupID & "'"
                    rowsCountAppendFormula = 0
                    strNewFaxRange = Nothing
                    RepRows = dsTemplateDesignData.Tables(1).Select(filterstring)
                    'setting starting rows of grid 
                    StartRow = Convert.ToInt64(RepRows(0)("startRow"))
                    StartColumn = Convert.ToInt64(RepRows(0)("StartColumn"))
                    EndCellRow = Convert.ToInt64(RepRows(0)("EndRow"))
                    EndCellColumn = Convert.ToInt64(RepRows(0)("EndColumn"))
                    'Getting row and column number from current range name
                    intOldRow = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strNewRange).Row
                    intOldColumn = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strNewRange).Column
                    ' The dictionary is shared with WriteAppendedDataFormulavalue, so it is
                    ' emptied here to hold only this grid's formulas.
                    dctAppendedFormula.Clear()
                    'Calling the function to get the formula and data and repeated group id for repeated grid
                    dictRows = dtAppendedFormula.Select(strSheetFilterString)
                    For Each rowAppendFormula In dictRows
                        rowsCountAppendFormula += 1
                        FormulaID = rowAppendFormula("FormulaID")
                        ' The target cell is the workbook name "LBF_" plus the FormulaID on the
                        ' row's own sheet. Its address without "$", joined to the sheet name,
                        ' forms the dictionary key.
                        SheetRepeat_Range = Globals.ThisAddIn.Application.Worksheets(rowAppendFormula("SheetName").ToString()).Range("LBF_" & FormulaID)
                        Dim intAppendFormulaOldRow As Integer = Globals.ThisAddIn.Application.Worksheets(rowAppendFormula("SheetName").ToString()).Range(rowAppendFormula("CellAddress").ToString()).Row
                        Dim intAppendFormulaOldColumn As Integer = Globals.ThisAddIn.Application.Worksheets(rowAppendFormula("SheetName").ToString()).Range(rowAppendFormula("CellAddress").ToString()).Column
                        ' AppendCellRow and AppendCellColumn are read right after this call, and a
                        ' zero in either skips the row.
                        NewCellAddress(StartRow, StartColumn, EndCellRow, EndCellColumn, intOldRow, intOldColumn, intAppendFormulaOldRow, intAppendFormulaOldColumn, strType, rowAppendFormula("SheetName").ToString())
                        If AppendCellRow <> 0 AndAlso AppendCellColumn <> 0 Then
                            Dim rngNewCell As Excel.Range = Globals.ThisAddIn.Application.Worksheets(rowAppendFormula("SheetName").ToString()).cells(AppendCellRow, AppendCellColumn)
                            Dim strRangeAddress As String = rngNewCell.Address.Replace("$", "")
                            ' When several rows share one target cell, the later rows continue
                            ' from the formula already rewritten for that key. Each source address
                            ' in it is therefore replaced in turn, rather than each row restarting
                            ' from the stored template.
                            If Not dctAppendedFormula.ContainsKey(rowAppendFormula("SheetName") & "!" & SheetRepeat_Range.Address.Replace("$", "")) Then
                                strAppendFormula = rowAppendFormula("Formula")
                            Else
                                strAppendFormula = dctAppendedFormula(rowAppendFormula("SheetName") & "!" & SheetRepeat_Range.Address.Replace("$", ""))
                            End If
                            Dim strNewFormula As String = ReplaceCellAddress(strAppendFormula, rowAppendFormula("CellAddress").ToString(), strRangeAddress)
                            ' Remove then Add overwrites the entry, because Dictionary.Add throws
                            ' on an existing key.
                            If dctAppendedFormula.ContainsKey(rowAppendFormula("SheetName") & "!" & SheetRepeat_Range.Address.Replace("$", "")) Then
                                dctAppendedFormula.Remove(rowAppendFormula("SheetName") & "!" & SheetRepeat_Range.Address.Replace("$", ""))
                            End If
                            dctAppendedFormula.Add(rowAppendFormula("SheetName") & "!" & SheetRepeat_Range.Address.Replace("$", ""), strNewFormula)
                        End If
                    Next
                    ' The fourth and fifth "_" parts of strNewRange become FaxFormSetID and
                    ' ApplicationFaxFormSetID; for example "a_b_c_12_34_01" passes "12" and "34".
                    WriteAppendedDataFormulavalue(arrFields, strNewRange, strSheetName, RepeatableGroupID, nNewRange(3), nNewRange(4), False)
                Else
                    Dim arrNewRange() As String = strNewRange.Split("_")
                    WriteAppendedDataFormulavalue(arrFields, strNewRange, strSheetName, RepeatableGroupID, arrNewRange(3), arrNewRange(4), True)
                End If
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' In edit mode this only records the group in dctAppendedFaxData, once, with the value
    ''' range!sheet. Otherwise it resolves fax data in every formula of dctAppendedFormula and
    ''' writes the results.
    ''' </summary>
    Private Sub WriteAppendedDataFormulavalue(ByVal arrFields As ArrayList, ByVal strNewRange As String,
                                         ByVal strSheetName As String, ByVal RepeatableGroupID As Integer, ByVal FaxFormSetID As String, ByVal ApplicationFaxFormSetID As String, ByVal blEdit As Boolean)
        Try
            '''''''''''''''Adding Append Data Formula Values to datatable''''''''


            If blEdit Then
                If IsAppendDataFormulaExists(RepeatableGroupID) Then
                    If Not dctAppendedFaxData.ContainsKey(RepeatableGroupID) Then
                        dctAppendedFaxData.Add(RepeatableGroupID, strNewRange & "!" & strSheetName)
                    End If
                End If
            Else
                Dim strFinalFormula As String
                Dim strValue As String = "0"
                Dim strKey As String = ""
                Dim strDataFormulaSheetName As String = ""
                Dim dctAppendedFormula1 As New Dictionary(Of String, String)
                'For Matching formula sheet & Data formula sheet
                'Getting data by again parsing formula to fetch data -- < fax repeatable grid has different case for different application. we ae saving only in form
                ' setting case >
                Dim formulaSheet() As String
                ' Each key is sheet!address, so formulaSheet(0) is the sheet name and
                ' formulaSheet(1) is the cell address.
                For Each kvpAppendedFormula As KeyValuePair(Of String, String) In dctAppendedFormula
                    formulaSheet = kvpAppendedFormula.Key.Split("!")
                    strKey = formulaSheet(0)
                    strFinalFormula = kvpAppendedFormula.Value
                    Me.FormulaParsing(kvpAppendedFormula.Value)
                    For Each drDesignerData As DataRow In dtDesignerData.Rows
                        ' strKey always equals formulaSheet(0) here, so only the address is really
                        ' tested. GetUserDefinedCommentsonly runs on the first designer row of an
                        ' entry whose address differs from the previous entry's, and not at all
                        ' for a formula without FAX references.
                        If ((strKey = formulaSheet(0)) AndAlso (Not strDataFormulaSheetName = formulaSheet(1))) Then
                            GetUserDefinedCommentsonly(formulaSheet(0), formulaSheet(1))
                            strKey = formulaSheet(0)
                            strDataFormulaSheetName = formulaSheet(1)
                        End If
                        ' An empty result from GetFaxCodeData becomes "0" so the substituted
                        ' formula still has an operand.
                        strValue = CommonFnct.GetFaxCodeData(FaxFormSetID, ApplicationFaxFormSetID, drDesignerData("Data").ToString(), formulaSheet(0), formulaSheet(1))
                        If strValue = "" Then
                            strValue = 0
                        End If
                        ' The replaced text is the exact LB("FAX.x") string built by
                        ' FormulaParsing. For example, =LB("FAX.Amount")+1 with a fax value of 250
                        ' becomes =250+1.
                        strFinalFormula = strFinalFormula.Replace(drDesignerData("Data").ToString(), strValue)
                    Next
                    If dctAppendedFormula1.ContainsKey(formulaSheet(0) & "!" & formulaSheet(1)) Then
                        dctAppendedFormula1.Remove(formulaSheet(0) & "!" & formulaSheet(1))
                    End If
                    dctAppendedFormula1.Add(formulaSheet(0) & "!" & formulaSheet(1), strFinalFormula)
                Next
                Dim blnExpFormula As Boolean = False
                Dim arrNewRange() As String = strNewRange.Split("_")
                ' The sixth "_" part of strNewRange decides the flag passed to AddAppendedFormula:
                ' "01" or "1" sets it. Reading index 5 means the range name needs six parts in
                ' this branch.
                If arrNewRange(5).ToString = "01" Or arrNewRange(5).ToString = "1" Then
                    blnExpFormula = True
                End If
                AddAppendedFormula(dctAppendedFormula1, blnExpFormula)
                SetUserDefinedComments()
                ' Both dictionaries are emptied after writing, so the formulas gathered by
                ' PrepareNonRepAppendedFormulaoldcode are used only once.
                dctAppendedFormula1.Clear()
                dctAppendedFormula.Clear()
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds dtDesignerData from scratch for one formula. Each text token (string literal) whose
    ''' trimmed value starts with "FAX." is stored as LB("value") with data type 2, and operators,
    ''' ranges and other tokens are passed over. The untrimmed value is the one wrapped, so the
    ''' stored text matches the formula literally.
    ''' </summary>
    Private Sub FormulaParsing(ByVal Formula As String)
        Try
            dtDesignerData.Rows.Clear()
            Dim objParser As ExcelFormulaParser.ExcelFormula = New ExcelFormulaParser.ExcelFormula(Formula)
            Dim tokens As List(Of ExcelFormulaParser.ExcelFormulaToken) = New List(Of ExcelFormulaParser.ExcelFormulaToken)(objParser)
            For i = 0 To tokens.Count - 1
                If tokens(i).Subtype = ExcelFormulaParser.ExcelFormulaTokenSubtype.Operator Then
                ElseIf tokens(i).Subtype = ExcelFormulaParser.ExcelFormulaTokenSubtype.Range Then
                ElseIf tokens(i).Subtype = ExcelFormulaParser.ExcelFormulaTokenSubtype.Text Then
                    If tokens(i).Value <> "<>" AndAlso tokens(i).Value.Trim.StartsWith("FAX.") Then
                        Me.AddDesignerDataRow("LB(" + Chr(34).ToString + tokens(i).Value + Chr(34).ToString + ")", 2)
                    End If
                ElseIf tokens(i).Subtype = ExcelFormulaParser.ExcelFormulaTokenSubtype.Stop Then
                End If
            Next
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Column 0 receives the text and column 1 the data type, so dtDesignerData must already have
    ''' these two columns.
    ''' </summary>
    Private Sub AddDesignerDataRow(ByVal strData As String, ByVal DataType As Int32)
        Try
            Dim drTemp As DataRow = dtDesignerData.NewRow()
            drTemp.Item(0) = strData
            drTemp.Item(1) = DataType
            dtDesignerData.Rows.Add(drTemp)
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Replaces one parenthesized part of each target cell's existing formula, chosen by the
    ''' 1-based intReplaceCounter. The formula is split on ")", so part n is the text up to the n-th
    ''' closing parenthesis. This lines up only while the parts hold no closing parentheses of their
    ''' own.
    ''' </summary>
    Private Sub EditAppendFormula(ByVal dctFormula As Dictionary(Of String, String), ByVal intReplaceCounter As Integer)
        Try
            Dim strFirstAppendedFormula As String
            For Each kp As KeyValuePair(Of String, String) In dctFormula
                Dim arrCurrentKey() As String = kp.Key.Split("!")
                Dim arrOldFormula() As String = Globals.ThisAddIn.Application.Worksheets(arrCurrentKey(0)).Range(arrCurrentKey(1)).formula.ToString.Split(")")
                ' Every "=" is stripped from the new value and one leading "+" is dropped, so the
                ' new part ends up with exactly one leading operator below.
                Dim strFormula As String = kp.Value.Replace("=", "")
                If strFormula.StartsWith("+") Then
                    strFormula = strFormula.Substring(1, strFormula.Length - 1)
                Else
                End If
                ' Part 1 opens the formula and starts with "=(", while later parts start with
                ' "+(". For example, "=(A1+B1)+(C1)" splits into "=(A1+B1", "+(C1" and ""; counter
                ' 2 with the value "=D1" gives "=(A1+B1)+(D1)".
                If intReplaceCounter - 1 = 0 Then
                    strFormula = "=(" + strFormula
                Else
                    strFormula = "+(" + strFormula
                End If
                arrOldFormula(intReplaceCounter - 1) = strFormula
                strFirstAppendedFormula = String.Join(")", arrOldFormula)
                Globals.ThisAddIn.Application.Worksheets(arrCurrentKey(0)).Range(arrCurrentKey(1)).formula = strFirstAppendedFormula
                FormatDataFormulaComment(arrCurrentKey(0), arrCurrentKey(1))
            Next
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Appends each pending formula in dctAppendedFormula as a new "+" term to its target cell's
    ''' existing formula; for example "=A1" with "B1" becomes "=A1+B1".
    ''' </summary>
    Private Sub AddEditAppendFormula(ByVal blEdit As Boolean)
        Try
            If blEdit Then
                For Each kp As KeyValuePair(Of String, String) In Me.dctAppendedFormula
                    ' In edit mode an entry whose value is "0" is skipped, and any other value is
                    ' appended unchanged.
                    If kp.Value <> "0" Then
                        Dim arrCurrentKey() As String = kp.Key.Split("!")
                        Globals.ThisAddIn.Application.Worksheets(arrCurrentKey(0)).Range(arrCurrentKey(1)).formula = _
                        Globals.ThisAddIn.Application.Worksheets(arrCurrentKey(0)).Range(arrCurrentKey(1)).formula & "+" & kp.Value
                        FormatDataFormulaComment(arrCurrentKey(0), arrCurrentKey(1))
                    End If
                Next
            Else
                For Each kp As KeyValuePair(Of String, String) In Me.dctAppendedFormula
                    Dim arrCurrentKey() As String = kp.Key.Split("!")
                    ' Outside edit mode every "=" and "+" character is removed from the value
                    ' before it is appended, with no "0" check.
                    Globals.ThisAddIn.Application.Worksheets(arrCurrentKey(0)).Range(arrCurrentKey(1)).formula = _
                    Globals.ThisAddIn.Application.Worksheets(arrCurrentKey(0)).Range(arrCurrentKey(1)).formula & "+" & kp.Value.Replace("=", "").Replace("+", "")
                    FormatDataFormulaComment(arrCurrentKey(0), arrCurrentKey(1))
                Next
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try
    End Sub
#End Region
#End Region
End Class
