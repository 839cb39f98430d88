' Rebuilds the data formulas tied to one repeatable group after the group is placed at a new
' range, and rewrites the cell references inside them. PrepareNonRepDataFormula walks the group's
' formula rows and moves each formula's target cell and its in-group references through
' NewCellAddress. NewCellAddress passes the moved position back in the AppendCellRow and
' AppendCellColumn fields. The method fills the shared dctDataFormula with one substituted formula
' per target cell. ReplaceFormulaReferences rewrites references in a single regular-expression
' pass, and dctDataFormula is cleared before and after each run, with AddEditDataFormula and
' SetUserDefinedComments called only once the map is complete.
Imports Mortgage
Imports Microsoft.Office.Interop.Excel
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports AlriDorNew.export
Imports AlriDorNew
Imports ExcelFormulaParser
Imports System.Windows.Forms
Imports System.IO.Path
Imports System.IO.File
Imports System.Drawing.Drawing2D
Imports System.Collections.Generic
Imports System.Text.RegularExpressions
Partial Public Class ucRefreshToolbar
    Inherits System.Windows.Forms.UserControl
    ''' <summary>
    ''' Does nothing when IsDataFormulaExists reports no formula for the group. The two branches of
    ''' blEdited run the same steps and differ only in the flag passed to AddEditDataFormula.
    ''' </summary>
    Private Sub PrepareNonRepDataFormula(ByVal arrFields As ArrayList, ByVal strNewRange As String, ByVal strSheetName As String, ByVal strType As String, ByVal RepeatableGroupID As Integer, ByVal blEdited As Boolean)
        Try
            If IsDataFormulaExists(RepeatableGroupID) = True Then
                Dim strCellRange As String()
                ' strNewRange is used both as a worksheet range name and as an
                ' underscore-separated list. Its fourth and fifth parts (indexes 3 and 4) go to
                ' GetFaxCodeData, so it must split into at least five parts.
                strCellRange = strNewRange.Split("_")
                Dim strRepeatableGridCondition, strRepeatableGroupIDCondition As String
                Dim k As Integer
                Dim strStartCellAddress As String
                Dim strReplacedCode As String
                Dim strOldFormula As String
                Dim RepStartRow, RepStartColumn, RepEndRow, RepEndColumn, RepeatablestartRow, RepeatablestartColumn As Integer

                ' The same group ID is matched against two column names: RepeatableGroupID in the
                ' template design table and RepeatableGrid in dtFormulaData.
                strRepeatableGroupIDCondition = "RepeatableGroupID= '" & RepeatableGroupID & "'"
                strRepeatableGridCondition = "RepeatableGrid= '" & RepeatableGroupID & "'"

                k = 0
                strStartCellAddress = Nothing
                Dim dtRepeatablestartRow() As DataRow
                Dim strOldRange As String = "0"
                ' Only the first matching row supplies the group's designed start and end row and
                ' column and its DataRange. If no row matches, indexing (0) throws, and the catch
                ' logs and rethrows.
                dtRepeatablestartRow = dsTemplateDesignData.Tables(1).Select(strRepeatableGroupIDCondition)
                RepeatablestartRow = Convert.ToInt64(dtRepeatablestartRow(0).Item("startRow"))
                RepeatablestartColumn = Convert.ToInt64(dtRepeatablestartRow(0).Item("StartColumn"))
                RepEndRow = Convert.ToInt64(dtRepeatablestartRow(0).Item("EndRow"))
                RepEndColumn = Convert.ToInt64(dtRepeatablestartRow(0).Item("EndColumn"))
                ' The top-left row and column of the new range are the group's new origin, passed
                ' to every NewCellAddress call below.
                RepStartRow = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strNewRange).Row
                RepStartColumn = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strNewRange).Column
                Dim strFinalData As String = ""
                Dim strOldCellRangeAddress As String = ""
                Dim strOldSheetName As String = strSheetName
                Dim ExistDataFormula As DataRow()
                ExistDataFormula = dtFormulaData.Select(strRepeatableGridCondition)
                If blEdited = True Then
                    Dim dr As DataRow
                    strOldFormula = "0"
                    ' Clearing here means each target cell's formula is built only from this run's
                    ' rows.
                    dctDataFormula.Clear()
                    For Each dr In ExistDataFormula
                        Dim strNonRepFormulaData As String = dr("Formula")
                        ' strOldRange starts as "0" and then holds the previous row's FormulaID,
                        ' so references are rebuilt only when the FormulaID changes from the row
                        ' before. A following row with the same FormulaID starts from the raw
                        ' Formula text unless its target cell already has an entry in
                        ' dctDataFormula.
                        If dr("FormulaID") <> strOldRange Then
                            AdressFormulaParsing(dr("Formula"))

                            ' After AdressFormulaParsing, each dtDesignerData row's Data column is
                            ' read as one reference, either "Sheet!Range" or a bare range taken to
                            ' be on strSheetName.
                            If dtDesignerData.Rows.Count <> 0 Then
                                Dim dctNewReferences As New Dictionary(Of String, String)
                                For Each drsheetData As DataRow In dtDesignerData.Rows
                                    Dim strOldSheetRange As String() = drsheetData("Data").ToString.Split("!")
                                    Dim strOldFormulasheet As String
                                    Dim strOldFormulaRange As String
                                    If strOldSheetRange.Length > 1 Then
                                        strOldFormulasheet = strOldSheetRange(0)
                                        strOldFormulaRange = strOldSheetRange(1)
                                    Else
                                        strOldFormulasheet = strSheetName
                                        strOldFormulaRange = strOldSheetRange(0)
                                    End If
                                    Dim oldFormulaIntersect As Excel.Range = Nothing
                                    ' Only references on the same worksheet as strSheetName are
                                    ' checked against the group's DataRange. Intersect returns
                                    ' Nothing when they don't overlap, so references on other
                                    ' sheets or outside the group keep their text.
                                    If Globals.ThisAddIn.Application.Worksheets(strOldFormulasheet).Name = Globals.ThisAddIn.Application.Worksheets(strSheetName).Name Then
                                        oldFormulaIntersect = Globals.ThisAddIn.Application.Intersect(Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(dtRepeatablestartRow(0).Item("DataRange")), Globals.ThisAddIn.Application.Worksheets(strOldFormulasheet).Range(strOldFormulaRange))
                                    End If
                                    If Not oldFormulaIntersect Is Nothing Then
                                        Dim OldFormulaRow As Integer = Globals.ThisAddIn.Application.Worksheets(strOldFormulasheet).Range(strOldFormulaRange).Row
                                        Dim OldFormulaColumn As Integer = Globals.ThisAddIn.Application.Worksheets(strOldFormulasheet).Range(strOldFormulaRange).Column
                                        ' NewCellAddress reports the moved position through
                                        ' AppendCellRow and AppendCellColumn. A zero in either
                                        ' means there is no new position, and the reference is
                                        ' left out of the map.
                                        NewCellAddress(RepeatablestartRow, RepeatablestartColumn, RepEndRow, RepEndColumn, RepStartRow, RepStartColumn, OldFormulaRow, OldFormulaColumn, strType, dr("SheetName").ToString)
                                        If AppendCellRow <> 0 AndAlso AppendCellColumn <> 0 Then
                                            Dim strNewFormulaRange As Range
                                            strNewFormulaRange = Globals.ThisAddIn.Application.Worksheets(strOldFormulasheet).cells(AppendCellRow, AppendCellColumn)
                                            ' Only the range part of the Data text is swapped, so
                                            ' any sheet prefix is kept, and the "$" signs of the
                                            ' absolute address are dropped. Example: "Sheet1!B5"
                                            ' moved to row 8, column 2 gives "Sheet1!B8".
                                            Dim strNewOldCellAddress As String = drsheetData("Data").ToString.Replace(strOldFormulaRange, strNewFormulaRange.Address(Reflection.Missing.Value, Reflection.Missing.Value, XlReferenceStyle.xlA1, Reflection.Missing.Value, Reflection.Missing.Value).Replace("$", ""))
                                            dctNewReferences(drsheetData("Data").ToString) = strNewOldCellAddress
                                        End If
                                    End If
                                Next
                                ' All mapped references are applied in one call, so a new address
                                ' written for one reference is not rewritten again by another.
                                strNonRepFormulaData = ReplaceFormulaReferences(strNonRepFormulaData, dctNewReferences)
                            End If
                        End If
                        ' Updated only after the reference step, so the next row compares its
                        ' FormulaID against this one.
                        strOldRange = dr("FormulaID")
                        ' The formula's own target cell is moved the same way, starting from its
                        ' stored FormulaAddress on its stored SheetName.
                        Dim CellRow As Integer = Globals.ThisAddIn.Application.Worksheets(dr.Item("SheetName").ToString).Range(dr.Item("FormulaAddress").ToString).Row
                        Dim CellColumn As Integer = Globals.ThisAddIn.Application.Worksheets(dr.Item("SheetName").ToString).Range(dr.Item("FormulaAddress").ToString).Column
                        NewCellAddress(RepeatablestartRow, RepeatablestartColumn, RepEndRow, RepEndColumn, RepStartRow, RepStartColumn, CellRow, CellColumn, strType, dr("SheetName").ToString)
                        If AppendCellRow <> 0 AndAlso AppendCellColumn <> 0 Then
                            Dim OldCurRange As Range = Globals.ThisAddIn.Application.Worksheets(dr.Item("SheetName").ToString).cells(AppendCellRow, AppendCellColumn)
                            Dim strCellRangeAddress As String = OldCurRange.Address(Reflection.Missing.Value, Reflection.Missing.Value, XlReferenceStyle.xlA1, Reflection.Missing.Value, Reflection.Missing.Value).Replace("$", "")

                            ' strOldSheetName is only ever set to strSheetName, so in effect
                            ' GetUserDefinedCommentsonly runs whenever the target address differs
                            ' from the previous row's.
                            If strSheetName = strOldSheetName AndAlso strCellRangeAddress <> strOldCellRangeAddress Then
                                GetUserDefinedCommentsonly(strSheetName, strCellRangeAddress)

                                strOldSheetName = strSheetName
                                strOldCellRangeAddress = strCellRangeAddress
                            End If

                            ' GetFaxCodeData supplies the value that replaces this row's CellData
                            ' token in the formula.
                            strFinalData = CommonFnct.GetFaxCodeData(strCellRange(3), strCellRange(4), dr("CellData"), strSheetName, strCellRangeAddress)

                            ' Rows with the same target cell build on the entry already stored, so
                            ' each row substitutes one token into a single growing formula.
                            ' Example: "=A1+B1" with CellData "A1" valued 5 gives "=5+B1", and a
                            ' later row for B1 with an empty value then gives "=5+0".
                            If dctDataFormula.ContainsKey(strCellRangeAddress) = False Then
                                strOldFormula = strNonRepFormulaData
                            Else
                                strOldFormula = dctDataFormula(strCellRangeAddress)
                            End If
                            ' An empty value becomes "0", so the token is never replaced by
                            ' nothing.
                            If strFinalData = "" Then
                                strFinalData = 0
                            End If

                            ' Spaces are stripped from CellData before matching, so the token must
                            ' appear in the formula without spaces. Every occurrence is replaced,
                            ' not just the first.
                            strReplacedCode = strOldFormula.Replace(dr("CellData").ToString.Trim.Replace(" ", ""), strFinalData)
                            ' Removing and then adding overwrites the cell's earlier entry with
                            ' the newer formula.
                            If dctDataFormula.ContainsKey(strCellRangeAddress) = True Then
                                dctDataFormula.Remove(strCellRangeAddress)
                            End If
                            dctDataFormula.Add(strCellRangeAddress, strReplacedCode)
                        End If
                    Next
                    ' Runs only after every row is in the map, followed by SetUserDefinedComments.
                    ' The map is then cleared so the next run starts empty.
                    AddEditDataFormula(strSheetName, True)

                    SetUserDefinedComments()
                    dctDataFormula.Clear()
                Else
                    ' Same steps as the edited branch above.
                    Dim dr As DataRow
                    dctDataFormula.Clear()
                    For Each dr In ExistDataFormula
                        Dim strRepFormulaData As String = dr("Formula")
                        If dr("FormulaID") <> strOldRange Then
                            AdressFormulaParsing(dr("Formula"))

                            If dtDesignerData.Rows.Count <> 0 Then
                                Dim dctNewReferences As New Dictionary(Of String, String)

                                For Each drsheetData As DataRow In dtDesignerData.Rows
                                    Dim strOldSheetRange As String() = drsheetData("Data").ToString.Split("!")
                                    Dim strOldFormulasheet As String
                                    Dim strOldFormulaRange As String
                                    If strOldSheetRange.Length > 1 Then
                                        strOldFormulasheet = strOldSheetRange(0)
                                        strOldFormulaRange = strOldSheetRange(1)
                                    Else
                                        strOldFormulasheet = strSheetName
                                        strOldFormulaRange = strOldSheetRange(0)
                                    End If
                                    Dim oldFormulaIntersect As Excel.Range = Nothing
                                    If Globals.ThisAddIn.Application.Worksheets(strOldFormulasheet).Name = Globals.ThisAddIn.Application.Worksheets(strSheetName).Name Then
                                        oldFormulaIntersect = Globals.ThisAddIn.Application.Intersect(Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(dtRepeatablestartRow(0).Item("DataRange")), Globals.ThisAddIn.Application.Worksheets(strOldFormulasheet).Range(strOldFormulaRange))
                                    End If
                                    If Not oldFormulaIntersect Is Nothing Then
                                        Dim OldFormulaRow As Integer = Globals.ThisAddIn.Application.Worksheets(strOldFormulasheet).Range(strOldFormulaRange).Row
                                        Dim OldFormulaColumn As Integer = Globals.ThisAddIn.Application.Worksheets(strOldFormulasheet).Range(strOldFormulaRange).Column

                                        NewCellAddress(RepeatablestartRow, RepeatablestartColumn, RepEndRow, RepEndColumn, RepStartRow, RepStartColumn, OldFormulaRow, OldFormulaColumn, strType, dr("SheetName").ToString)
                                        If AppendCellRow <> 0 AndAlso AppendCellColumn <> 0 Then
                                            Dim strNewFormulaRange As Range
                                            strNewFormulaRange = Globals.ThisAddIn.Application.Worksheets(strOldFormulasheet).cells(AppendCellRow, AppendCellColumn)
                                            Dim strNewOldCellAddress As String = drsheetData("Data").ToString.Replace(strOldFormulaRange, strNewFormulaRange.Address(Reflection.Missing.Value, Reflection.Missing.Value, XlReferenceStyle.xlA1, Reflection.Missing.Value, Reflection.Missing.Value).Replace("$", ""))
                                            dctNewReferences(drsheetData("Data").ToString) = strNewOldCellAddress
                                        End If

                                    End If
                                Next
                                strRepFormulaData = ReplaceFormulaReferences(strRepFormulaData, dctNewReferences)
                            End If

                        End If
                        strOldRange = dr("FormulaID")
                        Dim CellRow As Integer = Globals.ThisAddIn.Application.Worksheets(dr.Item("SheetName").ToString).Range(dr.Item("FormulaAddress").ToString).Row
                        Dim CellColumn As Integer = Globals.ThisAddIn.Application.Worksheets(dr.Item("SheetName").ToString).Range(dr.Item("FormulaAddress").ToString).Column
                        NewCellAddress(RepeatablestartRow, RepeatablestartColumn, RepEndRow, RepEndColumn, RepStartRow, RepStartColumn, CellRow, CellColumn, strType, dr("SheetName").ToString)
                        If AppendCellRow <> 0 AndAlso AppendCellColumn <> 0 Then
                            Dim OldCurRange As Range = Globals.ThisAddIn.Application.Worksheets(dr.Item("SheetName").ToString).cells(AppendCellRow, AppendCellColumn)
                            Dim strCellRangeAddress As String = OldCurRange.Address(Reflection.Missing.Value, Reflection.Missing.Value, XlReferenceStyle.xlA1, Reflection.Missing.Value, Reflection.Missing.Value).Replace("$", "")

                            If strSheetName = strOldSheetName AndAlso strCellRangeAddress <> strOldCellRangeAddress Then
                                GetUserDefinedCommentsonly(strSheetName, strCellRangeAddress)

                                strOldSheetName = strSheetName
                                strOldCellRangeAddress = strCellRangeAddress
                            End If

                            strFinalData = CommonFnct.GetFaxCodeData(strCellRange(3), strCellRange(4), dr("CellData"), strSheetName, strCellRangeAddress)

                            If dctDataFormula.ContainsKey(strCellRangeAddress) = False Then
                                strOldFormula = strRepFormulaData
                            Else
                                strOldFormula = dctDataFormula(strCellRangeAddress)
                            End If
                            If strFinalData = "" Then
                                strFinalData = 0
                            End If

                            strReplacedCode = strOldFormula.Replace(dr("CellData").ToString.Trim.Replace(" ", ""), strFinalData)
                            If dctDataFormula.ContainsKey(strCellRangeAddress) = True Then
                                dctDataFormula.Remove(strCellRangeAddress)
                            End If
                            dctDataFormula.Add(strCellRangeAddress, strReplacedCode)
                        End If
                    Next
                    ' Passes False where the edited branch passes True; the calls that follow keep
                    ' the same order.
                    AddEditDataFormula(strSheetName, False)

                    SetUserDefinedComments()
                    dctDataFormula.Clear()
                End If
            End If
        Catch ex As Exception
            ' Logs the message and stack trace under a fixed label, then rethrows so the caller
            ' still sees the failure.
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Replaces every whole reference of the formula in one pass, using the given old-to-new map.
    ''' </summary>
    Private Function ReplaceFormulaReferences(ByVal strFormula As String, ByVal dctReplace As Dictionary(Of String, String)) As String
        ' An empty map returns the formula unchanged and avoids building a pattern with no
        ' alternatives.
        If dctReplace.Count = 0 Then Return strFormula
        Dim lstKeys As New List(Of String)(dctReplace.Keys)
        ' Longest keys come first because the alternation takes the first alternative that fits.
        ' With keys "A1" and "A1:B2", the text "A1:B2" is replaced whole rather than only its
        ' "A1", since a following ":" does not block the shorter match.
        lstKeys.Sort(Function(a, b) b.Length.CompareTo(a.Length))
        Dim lstPatterns As New List(Of String)
        For Each strKey As String In lstKeys
            ' Escaping makes characters such as "." or "$" in a key match literally.
            lstPatterns.Add(Regex.Escape(strKey))
        Next
        ' The lookbehind rejects a match preceded by a letter, digit, underscore, "$" or "!", so
        ' key "A1" does not hit "BA1", "$A1" or the tail of "Sheet1!A1". The lookahead rejects a
        ' match followed by a letter, digit, underscore, "(" or "!", so it does not hit "A10", a
        ' function name or a sheet name.
        Dim strPattern As String = "(?<![A-Za-z0-9_$!])(" & String.Join("|", lstPatterns.ToArray()) & ")(?![A-Za-z0-9_(!])"
        ' Replacement text is not searched again: with A1→A2 and A2→A3, "=A1+A2" becomes "=A2+A3".
        ' Matching is case-sensitive, so the matched text always equals one of the keys and the
        ' dictionary lookup succeeds.
        Return Regex.Replace(strFormula, strPattern, Function(m As Match) dctReplace(m.Value))
    End Function

End Class
