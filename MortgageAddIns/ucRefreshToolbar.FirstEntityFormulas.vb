' Rebuilds the formulas of a repeatable group after the group is repeated at a new named range on
' a worksheet. Each routine reads the group's bounds from the second table of dsTemplateDesignData
' and finds the new range's top-left cell. It then walks the formula rows for the group and calls
' NewCellAddress, which returns the target cell through the shared AppendCellRow and
' AppendCellColumn fields. The append routines put dsFaxdata values in place of the dtDesignerData
' tokens read after FormulaParsing. AppendFormula and DataFormula collect their results in shared
' dictionaries for the attaching routines and clear those dictionaries afterwards, so calls must
' not overlap.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports System.Drawing.Design
Imports JaldaTro
Imports System.Runtime.InteropServices
Imports Microsoft.Office
Imports System.Data.OleDb

Partial Public Class ucRefreshToolbar
    Inherits UserControl

#Region " Data Member "

#End Region

#Region " Designer "
    ''' <summary>
    ''' Writes the substituted values back into the dtAppendedFormula rows themselves, so later
    ''' readers of that table see the changed formulas. Unlike AppendFormula, it keeps no dictionary
    ''' and does not rewrite cell references.
    ''' </summary>
    Private Sub FirstEntityAppendFormula(ByVal arrFields As ArrayList, ByVal strNewRange As String, ByVal strSheetName As String, ByVal strType As String, ByVal RepeatableGroupID As Integer)
        Try
            Dim strDataSourceFormula As String, strFormula As String
            Dim Rowindex As Integer, Columnindex As Integer, r As Range
            Dim newFormula As String
            Dim strNewrow() As String
            Dim strcondition As String
            Dim Index As Integer = 0
            Dim dd() As DataRow
            Dim newstring As String = Nothing
            Dim dr As DataRow
            Dim FormulaCellRowindex As Integer, FormulaCellColumnindex As Integer, FormulaSheetName As String
            Dim strcellAoffset As String
            Dim newStr() As String
            Dim drdesignarr() As DataRow
            Dim str, stroutput As String
            Dim dr1 As DataRow
            Dim STX As Integer, STY As Integer, ENDX As Integer, ENDY As Integer
            Dim strLibrary As String
            ' Builds a DataTable filter with the ID quoted. For example, 7 gives
            ' "RepeatableGroupID= '7'".
            strcondition = "RepeatableGroupID= '" & RepeatableGroupID & "'"
            Index = 0
            strDataSourceFormula = Nothing
            ' Only the first matching design row supplies the bounds. If no row matches, drrRow(0)
            ' throws and the Catch below handles it.
            Dim drrRow() As DataRow = dsTemplateDesignData.Tables(1).Select(strcondition)
            STY = Convert.ToInt64(drrRow(0)("startRow"))
            STX = Convert.ToInt64(drrRow(0)("StartColumn"))
            ENDY = Convert.ToInt64(drrRow(0)("EndRow"))
            ENDX = Convert.ToInt64(drrRow(0)("EndColumn"))

            ' strNewRange is a range name on strSheetName. The row and column of its top-left cell
            ' anchor the repeated group.
            Rowindex = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strNewRange).Row
            Columnindex = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strNewRange).Column
            ' The formula tables name their group column RepeatableGrid, while the design table
            ' uses RepeatableGroupID.
            strLibrary = "RepeatableGrid= '" & RepeatableGroupID & "'"
            dd = dtAppendedFormula.Select(strLibrary)
            For Each dr In dd
                Index = Index + 1
                strFormula = dr("FormulaID")
                ' Each formula row names its own sheet, so the original cell is looked up there
                ' and not on strSheetName.
                FormulaCellRowindex = Globals.ThisAddIn.Application.Worksheets(dr("SheetName").ToString()).Range(dr("CellAddress").ToString()).Row
                FormulaCellColumnindex = Globals.ThisAddIn.Application.Worksheets(dr("SheetName").ToString()).Range(dr("CellAddress").ToString()).Column

                ' The code reads AppendCellRow and AppendCellColumn right after this call. A zero
                ' in either one skips this formula row.
                NewCellAddress(STY, STX, ENDY, ENDX, Rowindex, Columnindex, FormulaCellRowindex, FormulaCellColumnindex, strType, dr("SheetName").ToString)
                If AppendCellRow <> 0 AndAlso AppendCellColumn <> 0 Then
                    r = Globals.ThisAddIn.Application.Worksheets(dr("SheetName").ToString()).cells(AppendCellRow, AppendCellColumn)
                    ' Returns the target address in A1 form with the dollar signs removed. For
                    ' example, row 5, column 3 gives "C5".
                    strcellAoffset = r.Address(, , Excel.XlReferenceStyle.xlA1, , ).Replace("$", "")
                    FormulaParsing(dr("Formula").ToString())
                    If dtDesignerData.Rows.Count <> 0 Then
                        ' The range name is split on underscores. Parts 3 and 4 (zero-based) hold
                        ' the form-set IDs, so a name with fewer than five parts throws.
                        newStr = strNewRange.Split("_")

                        For Each dr1 In dtDesignerData.Rows
                            ' Matches the fax rows for this form set whose code-year equals the
                            ' token text.
                            Dim drr() As DataRow = dsFaxdata.Tables(0).Select("FaxFormSetID= '" & newStr(3) & "' and ApplicationFaxFormSetID= '" & newStr(4) & "' and FaxDWPCodeYear ='" & dr1("Data").ToString & "'")

                            If (drr.Length <> 0) Then
                                ' If several rows match, the last one wins. A DataType of 1 is
                                ' read as a decimal, and any other type is taken as text.
                                str = Convert.ToString(0)
                                For Each dr2 In drr
                                    If (CDbl(dr2("DataType").ToString()) = 1) Then
                                        str = Convert.ToDecimal(dr2("FFValue"))
                                    Else
                                        str = dr2("FFValue").ToString()
                                    End If
                                Next
                                ' This is a plain substring replace of every occurrence. For
                                ' example, token "ABC" with value 12.5 turns "=ABC*2" into
                                ' "=12.5*2".
                                dr("Formula") = dr("Formula").ToString().Replace(dr1("Data").ToString(), str)
                            Else
                                ' A token with no fax row becomes "0", so the formula still
                                ' evaluates.
                                dr("Formula") = dr("Formula").ToString().Replace(dr1("Data").ToString(), Convert.ToString(0))
                            End If
                        Next
                    End If
                End If
            Next

            AttachingFirstEntityNewFormula()

        Catch ex As Exception
            ' The error is logged and shown but not rethrown, so the caller carries on after a
            ' failure.
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Works like FirstEntityAppendFormula, then also moves each formula's own cell reference to
    ''' the new target cell. It gathers the results in dctAppendedFormula, keyed by FormulaID.
    ''' </summary>
    Private Sub AppendFormula(ByVal arrFields As ArrayList, ByVal strNewRange As String, ByVal strSheetName As String, ByVal strType As String, ByVal RepeatableGroupID As Integer)
        Try
            Dim strDataSourceFormula As String, strFormula As String
            Dim Rowindex As Integer, Columnindex As Integer, r As Range
            Dim newFormula As String
            Dim strNewrow() As String
            Dim strcondition As String
            Dim Index As Integer = 0
            Dim dd() As DataRow
            Dim newstring As String = Nothing
            Dim dr As DataRow
            Dim FormulaCellRowindex As Integer, FormulaCellColumnindex As Integer, FormulaSheetName As String
            Dim strcellAoffset As String
            Dim newStr() As String
            Dim drdesignarr() As DataRow
            Dim str, stroutput As String
            Dim dr1 As DataRow
            Dim STX As Integer, STY As Integer, ENDX As Integer, ENDY As Integer
            Dim strLibrary As String

            strcondition = "RepeatableGroupID= '" & RepeatableGroupID & "'"
            Index = 0
            strDataSourceFormula = Nothing
            Dim drrRow() As DataRow = dsTemplateDesignData.Tables(1).Select(strcondition)
            STY = Convert.ToInt64(drrRow(0)("startRow"))
            STX = Convert.ToInt64(drrRow(0)("StartColumn"))
            ENDY = Convert.ToInt64(drrRow(0)("EndRow"))
            ENDX = Convert.ToInt64(drrRow(0)("EndColumn"))
            Rowindex = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strNewRange).Row
            Columnindex = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strNewRange).Column
            strLibrary = "RepeatableGrid= '" & RepeatableGroupID & "'"
            dd = dtAppendedFormula.Select(strLibrary)
            For Each dr In dd
                Index = Index + 1
                strFormula = dr("FormulaID")
                FormulaCellRowindex = Globals.ThisAddIn.Application.Worksheets(dr("SheetName").ToString()).Range(dr("CellAddress").ToString()).Row
                FormulaCellColumnindex = Globals.ThisAddIn.Application.Worksheets(dr("SheetName").ToString()).Range(dr("CellAddress").ToString()).Column

                NewCellAddress(STY, STX, ENDY, ENDX, Rowindex, Columnindex, FormulaCellRowindex, FormulaCellColumnindex, strType, dr("SheetName").ToString)

                If AppendCellRow <> 0 AndAlso AppendCellColumn <> 0 Then
                    r = Globals.ThisAddIn.Application.Worksheets(dr("SheetName").ToString()).cells(AppendCellRow, AppendCellColumn)
                    strcellAoffset = r.Address(, , Excel.XlReferenceStyle.xlA1, , ).Replace("$", "")
                    FormulaParsing(dr("Formula").ToString())
                    If dtDesignerData.Rows.Count <> 0 Then
                        newStr = strNewRange.Split("_")
                        For Each dr1 In dtDesignerData.Rows
                            Dim drr() As DataRow = dsFaxdata.Tables(0).Select("FaxFormSetID= '" & newStr(3) & "' and ApplicationFaxFormSetID= '" & newStr(4) & "' and FaxDWPCodeYear ='" & dr1("Data").ToString & "'")

                            If (drr.Length <> 0) Then
                                str = Convert.ToString(0)
                                For Each dr2 In drr
                                    If (CDbl(dr2("DataType").ToString()) = 1) Then
                                        str = Convert.ToDecimal(dr2("FFValue"))
                                    Else
                                        str = dr2("FFValue").ToString()
                                    End If
                                Next
                                dr("Formula") = dr("Formula").ToString().Replace(dr1("Data").ToString(), str)
                            Else
                                dr("Formula") = dr("Formula").ToString().Replace(dr1("Data").ToString(), Convert.ToString(0))
                            End If
                        Next
                    End If
                    ' The first time a FormulaID is seen, this uses the row's formula. Later rows
                    ' with the same ID build on the string already rewritten, so their edits add
                    ' up.
                    If dctAppendedFormula.ContainsKey(strFormula) = False Then
                        newstring = dr("Formula")
                    Else
                        newstring = dctAppendedFormula.Item(strFormula)
                    End If
                    ' The address is rewritten only when the target differs from the original.
                    ' Comparing in upper case keeps "c5" and "C5" equal.
                    If (dr("CellAddress").ToString().ToUpper <> strcellAoffset.ToUpper) Then
                        newstring = ReplaceCellAddress(newstring, dr("CellAddress").ToString(), strcellAoffset)
                        ' This removes every "=" character in the string, not only the leading
                        ' one.
                        newstring = newstring.Replace("=", "")
                        ' The old entry is removed before Add, because Add throws on a duplicate
                        ' key.
                        If dctAppendedFormula.ContainsKey(strFormula) Then dctAppendedFormula.Remove(strFormula)
                        dctAppendedFormula.Add(strFormula, newstring)
                    End If
                End If

            Next

            ' AttachingNewFormula consumes dctAppendedFormula, which is then emptied so the next
            ' call starts fresh.
            AttachingNewFormula()
            dctAppendedFormula.Clear()
        Catch ex As Exception
            ' The dictionary is also cleared on failure, so partial results do not carry into a
            ' later call.
            dctAppendedFormula.Clear()
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub

    Private Sub AttachingFirstEntityNewFormula()

    End Sub

    ''' <summary>
    ''' Fills dtFormulaData formulas for the group with cell values from CellValue, keyed by target
    ''' address in dctDataFormula. It then attaches them and adds comments to strSheetName.
    ''' </summary>
    Private Function DataFormula(ByVal arrFields As ArrayList, ByVal strNewRange As String, ByVal strSheetName As String, ByVal strType As String, ByVal RepeatableGroupID As Integer)
        Try
            Dim strDataSourceFormula As String, strFormula As String
            Dim Rowindex As Integer, Columnindex As Integer, r As Range
            Dim newFormula As String
            Dim strNewrow() As String
            Dim strcondition As String
            Dim Index As Integer = 0
            Dim dd() As DataRow
            Dim newstring As String = Nothing
            Dim dr As DataRow
            Dim FormulaCellRowindex As Integer, FormulaCellColumnindex As Integer, FormulaSheetName As String
            Dim strcellAoffset As String
            Dim STX As Integer, STY As Integer, ENDX As Integer, ENDY As Integer
            Dim strLibrary As String
            strcondition = "RepeatableGroupID= '" & RepeatableGroupID & "'"
            Index = 0
            strDataSourceFormula = Nothing
            Dim drrRow() As DataRow = dsTemplateDesignData.Tables(1).Select(strcondition)
            STY = Convert.ToInt64(drrRow(0)("startRow"))
            STX = Convert.ToInt64(drrRow(0)("StartColumn"))
            ENDY = Convert.ToInt64(drrRow(0)("EndRow"))
            ENDX = Convert.ToInt64(drrRow(0)("EndColumn"))
            Rowindex = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strNewRange).Row
            Columnindex = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strNewRange).Column
            strLibrary = "RepeatableGrid= '" & RepeatableGroupID & "'"
            Dim newDataStirng As String = ""
            ' This reads dtFormulaData, whose rows give the original cell in FormulaAddress rather
            ' than CellAddress.
            Dim drr() As DataRow = dtFormulaData.Select(strLibrary)
            For Each dr In drr
                strFormula = dr("FormulaID")
                FormulaCellRowindex = Globals.ThisAddIn.Application.Worksheets(dr("SheetName").ToString()).Range(dr("FormulaAddress").ToString()).Row
                FormulaCellColumnindex = Globals.ThisAddIn.Application.Worksheets(dr("SheetName").ToString()).Range(dr("FormulaAddress").ToString()).Column

                NewCellAddress(STY, STX, ENDY, ENDX, Rowindex, Columnindex, FormulaCellRowindex, FormulaCellColumnindex, strType, dr("SheetName").ToString)

                If AppendCellRow <> 0 AndAlso AppendCellColumn <> 0 Then
                    r = Globals.ThisAddIn.Application.Worksheets(dr("SheetName").ToString()).cells(AppendCellRow, AppendCellColumn)
                    strcellAoffset = r.Address(, , Excel.XlReferenceStyle.xlA1, , ).Replace("$", "")
                    ' CellValue resolves the row's CellData reference against arrFields for the
                    ' new target cell.
                    newFormula = CellValue(arrFields, dr("CellData"), strSheetName, strcellAoffset)
                    ' The dictionary is keyed by target address, so several formula rows that land
                    ' on one cell apply their substitutions to the same string in turn.
                    If dctDataFormula.ContainsKey(strcellAoffset) = False Then
                        newstring = dr("Formula")
                    Else
                        newstring = dctDataFormula.Item(strcellAoffset)
                    End If
                    ' An empty value becomes 0, which is stored as the text "0".
                    If newFormula = "" Then
                        newFormula = 0
                    End If
                    If dctDataFormula.ContainsKey(strcellAoffset) Then dctDataFormula.Remove(strcellAoffset)
                    ' The spaces in CellData are removed before matching, so "A 1" matches the
                    ' token "A1" in the formula.
                    newDataStirng = newstring.Replace(dr("CellData").ToString().Trim().Replace(" ", ""), newFormula)
                    dctDataFormula.Add(strcellAoffset, newDataStirng)
                End If

            Next

            AttachingNewDataFormula(strSheetName)

            ' AddComments runs after the formulas are attached. Both dictionaries are then cleared
            ' so the next group starts empty.
            AddComments(strSheetName)
            dctDataFormula.Clear()
            dctCommentFormulaData.Clear()
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Function

#End Region

End Class
