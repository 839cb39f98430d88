' Partial FrmView members that move data-point values and their source notes onto an Excel
' workbook through the add-in's Application object. Cell references arrive as "Sheet!Address" keys
' and are split on "!" to reach the worksheet and range. CellValue looks up rows for an LB(...)
' reference in the form-data tables and builds note text through GetDataComment. It queues that
' text in the shared dctCommentFormulaData dictionary, which AddComments later writes out as cell
' comments, while AttachingNewDataFormula writes the queued dctDataFormula values.
' EditAppendedFormula rewrites one bracketed term of an LBF_ named-range formula, and
' NewCellAddress maps a cell inside a block to its shifted position through the AppendCellRow and
' AppendCellColumn fields.
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Imports System.IO
Imports Telerik.WinControls.UI
Imports GalleVikFramework
Imports GalleVikFramework.UserManagment
Imports GalleVikFramework.Common
Imports Add_Ins_Helper
Imports ExcelFormulaParser.ExcelFormulaParser


Partial Public Class FrmView
    Inherits Form

#Region "Varible"

#End Region

#Region "Subs"

    ''' <summary>
    ''' EditAppendedFormula
    ''' </summary>
    ''' <param name="dctFormula"></param>
    ''' <param name="intReplaceCounter"></param>
    ''' <remarks></remarks>
    Private Sub EditAppendedFormula(dctFormula As Dictionary(Of String, String), intReplaceCounter As Integer)
        Dim formula As String
        Try
            For Each item As KeyValuePair(Of String, String) In dctFormula
                ' get Range (Name) fro diictionary and get formula for that Range 
                Dim Range() As String = item.Key.Split("!")
                ' Each key is "Sheet!Name". The formula is read from the range named "LBF_" plus
                ' Name on that sheet and split on ")", so each bracketed term becomes one array
                ' element.
                Dim rangeformula As String() = Globals.ThisAddIn.Application.Worksheets(Range(0)).Range(String.Concat("LBF_" & Range(1))).formula.ToString().Split(")")
                ' Every "=" is removed from the new text and one leading "+" is dropped, so the
                ' new term carries no sign of its own before it is wrapped below.
                Dim Newdata As String = item.Value.Replace("=", "")
                ' change only the 'i count'th value of function
                If Newdata.StartsWith("+") Then
                    Newdata = Newdata.Substring(1, Newdata.Length - 1)
                Else

                End If
                ' A counter of 1 targets the first term, which opens the whole formula with "=(";
                ' later terms start with "+(". The closing bracket comes back from the Join.
                ' Example: "=(A1+B1)+(C1)" splits into "=(A1+B1", "+(C1" and "". With counter 2
                ' and value "=D1", the second element becomes "+(D1" and the result is
                ' "=(A1+B1)+(D1)".
                If intReplaceCounter - 1 = 0 Then
                    Newdata = String.Concat("=(", Newdata)
                Else
                    Newdata = String.Concat("+(", Newdata)
                End If
                ' The counter must be at least 1 and no larger than the number of split parts, or
                ' the index is out of range and the exception is logged and rethrown.
                rangeformula(intReplaceCounter - 1) = Newdata
                formula = String.Join(")", rangeformula)
                'Change the formula
                Globals.ThisAddIn.Application.Worksheets(Range(0)).Range(String.Concat("LBF_" & Range(1))).formula = formula
            Next
            ' The dictionary is emptied only after every entry is written; a failure part way
            ' leaves it unchanged.
            dctFormula.Clear()
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw (ex)
        End Try

    End Sub

    ''' <summary>
    ''' Use for split celldata and calculate value of that data
    ''' </summary>
    ''' <param name="CellData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CellValue(objFax As FaxForm, CellData As String, Celladdress As String) As String
        ' Starts as the text "0", so the numeric sum below begins at zero and a lookup with no
        ' rows returns "0".
        Dim strCellValue As String = 0
        Try
            Dim objCellDr() As DataRow
            Dim strWhere As String
            ' The reference is reduced to a bare code by stripping "LB(", brackets, quotes and the
            ' year suffix; for example, LB("ABC.CY") becomes ABC. Current-year forms search table
            ' 0 of dsviewFormData, and all others search table 1.
            If objFax.OriginalYr = FaxForm.TaxYearTypeEnum.CurrentYear Then
                CellData = CellData.Replace("LB(", "").Replace(")", "").Replace("""", "").Replace(".CY", "")
                strWhere = "ApplicationFaxFormID= '" & objFax.ApplicationFaxFormId & "' and FaxFormSetID = '" & objFax.SetID & "' and ApplicationFaxFormSetID  ='" & objFax.ApplicationSetID & "' and FaxDWPCode ='" & CellData & "'"
                objCellDr = dsviewFormData.Tables(0).Select(strWhere)
            Else
                CellData = CellData.Replace("LB(", "").Replace(")", "").Replace("""", "").Replace(".PY", "")
                strWhere = "ApplicationFaxFormID= '" & objFax.ApplicationFaxFormId & "' and FaxFormSetID = '" & objFax.SetID & "' and ApplicationFaxFormSetID  ='" & objFax.ApplicationSetID & "' and FaxDWPCode ='" & CellData & "'"
                objCellDr = dsviewFormData.Tables(1).Select(strWhere)
            End If


            If objCellDr.Length <> 0 Then
                For Each dr As DataRow In objCellDr
                    ' DataType 1 and 2 values are summed across all matching rows, so 10 and 5.5
                    ' give "15.5". Any other type replaces the result, so the last such row wins.
                    If dr("DataType") = 1 Or dr("DataType") = 2 Then
                        strCellValue = Convert.ToDecimal(strCellValue) + Convert.ToDecimal(dr("FFValue"))
                    Else
                        strCellValue = dr("FFValue").ToString()
                    End If
                    '' Insert comment  on the corresponding field 
                    Dim StrComment As String
                    Dim strCommet As String
                    Dim tempComment As Excel.Comment
                    Dim strCell As String
                    Dim currentComment As String
                    Dim nonUserDefinedComment As String
                    ' The form name must contain a "|" because its second part is passed on as the
                    ' form type, and Celladdress must have the form "Sheet!Address".
                    Dim faxform As String() = objFax.FormName.Split("|")
                    Dim updatedFaxForm As String() = Celladdress.Split("!")
                    Dim bool As Boolean = False
                    ' Only a DataType 2 value in a cell whose number format contains "%" is
                    ' treated as a percentage, which GetDataComment then scales by 100.
                    If dr("DataType") = 2 Then
                        If Globals.ThisAddIn.Application.Worksheets(updatedFaxForm(0)).Range(updatedFaxForm(1)).NumberFormat.ToString().Contains("%") Then
                            bool = True
                        End If
                    End If
                    If bool Then
                        StrComment = GetDataComment(dr("ApplicationFileID"), dr("FFValue"), dr("FilePageNo"), faxform(1), dr("FaxFieldName"), True)
                    Else
                        StrComment = GetDataComment(dr("ApplicationFileID"), dr("FFValue"), dr("FilePageNo"), faxform(1), dr("FaxFieldName"), False)
                    End If

                    ' Notes for one cell are gathered under its address. An extra note is appended
                    ' on a new line only for DataType 1 or 2 rows; for other types, the note
                    ' stored first is kept.
                    If dctCommentFormulaData.ContainsKey(Celladdress) Then
                        strCommet = ""
                        strCommet = dctCommentFormulaData(Celladdress)
                        strCommet = String.Concat(strCommet, vbCrLf, StrComment)
                        If dr("DataType") = 1 Or dr("DataType") = 2 Then
                            ' Remove key and update comment string (if comment already available)
                            dctCommentFormulaData.Remove(Celladdress)
                            dctCommentFormulaData.Add(Celladdress, strCommet)
                        End If
                    Else

                        ' add new   key  and write the comment string
                        dctCommentFormulaData.Add(Celladdress, StrComment)
                    End If
                    ' When the form is not checked, the cell's existing Excel comment is removed
                    ' here, so AddComments later finds no comment and writes only the queued
                    ' notes.
                    If Not (objFax.checked) Then
                        If Not Globals.ThisAddIn.Application.Worksheets(updatedFaxForm(0)).Range(updatedFaxForm(1)).Comment Is Nothing Then
                            tempComment = Globals.ThisAddIn.Application.Worksheets(updatedFaxForm(0)).Range(updatedFaxForm(1)).Comment
                            currentComment = tempComment.Text()
                            strCell = updatedFaxForm(0) & "!" & updatedFaxForm(1)
                            nonUserDefinedComment = GetNonUserDefinedComment(currentComment, strCell, True)
                            Globals.ThisAddIn.Application.Worksheets(updatedFaxForm(0)).Range(updatedFaxForm(1)).ClearComments()
                        End If
                    End If
                Next

            Else
                strCellValue = 0

            End If
            Return strCellValue
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw (ex)
        End Try

    End Function

    ' build the data comment text
    Private Function GetDataComment(ApplicationFileID As String, FFValue As String, FilePageNo As String, FaxFormName As String, FaxFieldName As String, blpercentage As Boolean) As String
        Try
            Dim strWhere As String
            ' The file name comes from the first row of table 1 of dstemplateinfo with this
            ' ApplicationFileID. With no match, the index fails and the error is logged and
            ' rethrown.
            strWhere = "ApplicationFileID= '" & ApplicationFileID & "'"
            Dim objFileDr1() As DataRow = dstemplateinfo.Tables(1).Select(strWhere)
            If blpercentage Then
                ' A value of 0.25 is shown as 25.
                FFValue = FFValue * 100
            End If
            ' The note has four lines: the value, then the file name and page, then the form type,
            ' then the field name.
            Dim stringData = "Value: " & FFValue & vbCrLf & "File: " & objFileDr1(0)("FileName").ToString() & ", " & "PageNo: " & FilePageNo & vbCrLf & "Form Type: " & FaxFormName & vbCrLf & FaxFieldName
            GetDataComment = stringData
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw (ex)
        End Try
    End Function
    ''' <summary>
    ''' Add New formula in Lb template
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AttachingNewDataFormula()
        ' Each queued value goes into the cell's Value. A failing cell is logged and shown in a
        ' message box, and the loop continues with the next entry. The dictionary is not cleared
        ' here.
        For Each Item As KeyValuePair(Of String, String) In dctDataFormula
            Dim Range() As String = Item.Key.Split("!")
            Try
                Globals.ThisAddIn.Application.Worksheets(Range(0)).Range(Range(1)).Value = Item.Value
            Catch ex As Exception
                CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
                MsgBox(ex.Message.ToString())
            End Try


        Next
    End Sub

    Private Sub AddComments()
        ' Each queued note is written as the comment of its "Sheet!Address" cell, one cell at a
        ' time. An error on a cell is only logged, so the remaining cells are still processed.
        For Each KeyVal As KeyValuePair(Of String, String) In dctCommentFormulaData
            Dim strkey() As String = KeyVal.Key.Split("!")
            Try
                If Not Globals.ThisAddIn.Application.Worksheets(strkey(0)).Range(strkey(1)).comment Is Nothing Then
                    Dim objComment As Excel.Comment = Globals.ThisAddIn.Application.Worksheets(strkey(0)).Range(strkey(1)).comment
                    Dim strCurrentComment As String = objComment.Text()
                    Dim strCell As String = strkey(0) & "!" & strkey(1)
                    ' The existing comment is kept, with the note appended below it, only when
                    ' GetNonUserDefinedComment returns an empty string for it. Otherwise the
                    ' comment is replaced by the note alone.
                    Dim strnonUserDefinedComment As String = GetNonUserDefinedComment(strCurrentComment, strCell, False)
                    If strnonUserDefinedComment = String.Empty Then
                        Globals.ThisAddIn.Application.Worksheets(strkey(0)).Range(strkey(1)).ClearComments()
                        Globals.ThisAddIn.Application.Worksheets(strkey(0)).Range(strkey(1)).addComment(String.Concat(strCurrentComment, vbCrLf, KeyVal.Value))
                    Else
                        Globals.ThisAddIn.Application.Worksheets(strkey(0)).Range(strkey(1)).ClearComments()
                        Globals.ThisAddIn.Application.Worksheets(strkey(0)).Range(strkey(1)).addComment(KeyVal.Value)
                    End If
                Else
                    ' if comment is nothing clear comment  
                    Globals.ThisAddIn.Application.Worksheets(strkey(0)).Range(strkey(1)).ClearComments()
                    Globals.ThisAddIn.Application.Worksheets(strkey(0)).Range(strkey(1)).addComment(KeyVal.Value)
                End If
                ' Formatting is applied to each cell's comment right after it is rewritten.
                Dim cf As New CommonFunction()
                cf.FormatComments(strkey(0), strkey(1))
            Catch ex As Exception
                CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            End Try
        Next
    End Sub
    ''' <summary>
    ''' New Formula
    ''' </summary>
    ''' <param name="Formula"></param>
    ''' <param name="FormulaId"></param>
    ''' <remarks></remarks>
    Private Sub NewFormula(Formula As String, FormulaId As String, objFaxForm As FaxForm)
        Dim strWhere As String
        Try
            strWhere = "FormulaID= '" & FormulaId & "'"
            ' For each CellData row of table 2 of dsApplictionRepetableGroupData that matches the
            ' formula ID, the two-argument CellValue overload is run and its result is discarded.
            ' Errors are logged and not rethrown.
            Dim objCellDr() As DataRow = dsApplictionRepetableGroupData.Tables(2).Select(strWhere)
            For Each dr As DataRow In objCellDr
                CellValue(dr("CellData"), objFaxForm)

            Next
        Catch ex As Exception

            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")

        End Try
    End Sub
    ''' <summary>
    ''' Use for split celldata and calculate value of that data
    ''' </summary>
    ''' <param name="CellData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CellValue(CellData As String, objFaxForm As FaxForm) As Integer
        ' For each field of the form, the LB reference text is built with a year suffix, .CY for
        ' the current year and .PY otherwise; for example, code ABC gives LB("ABC.CY"). This text
        ' is compared with CellData, and the function result is only ever set to 0.
        For Each item As FaxFormField In objFaxForm.arrobjfields
            Dim faxCode As String
            If objFaxForm.OriginalYr = FaxForm.TaxYearTypeEnum.CurrentYear Then
                faxCode = String.Concat(item.FaxCode & ".CY")
            Else
                faxCode = String.Concat(item.FaxCode & ".PY")
            End If
            Dim strFormula As String = String.Concat("LB(" & """" & faxCode & """" & ")")
            If (CellData <> strFormula) Then
                CellValue = 0
            End If
        Next
    End Function
    ''' <summary>  
    ''' NewCellAddress
    ''' </summary>
    ''' <param name="startRow"></param>
    ''' <param name="StartCol"></param>
    ''' <param name="EndRow"></param>
    ''' <param name="EndCol"></param>
    ''' <param name="CellRow"></param>
    ''' <param name="CellColumn"></param>
    ''' <param name="Newrow"></param>
    ''' <param name="Newcol"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function NewCellAddress(startRow As Integer, StartCol As Integer, EndRow As Integer, EndCol As Integer, CellRow As Integer, CellColumn As Integer, Newrow As Integer, Newcol As Integer, strType As String) As String
        Try
            ' Results are handed back through the AppendCellRow and AppendCellColumn fields. Both
            ' are reset to 0, so a cell outside the block leaves both at 0.
            AppendCellRow = 0
            AppendCellColumn = 0
            Dim oldstartrow As Integer
            Dim oldstartColumn As Integer
            oldstartrow = startRow
            oldstartColumn = StartCol
            ' The loops walk every cell of the block, and only the cell matching CellRow and
            ' CellColumn sets the results, keeping its offset from the block's first row or
            ' column.
            For i As Integer = startRow To EndRow
                For intCol As Integer = StartCol To EndCol
                    ' For "Row" the row moves: with block rows 5 to 8, cell row 7 and Newrow 20,
                    ' the new row is 20 + (7 - 5) = 22 and the column is unchanged. Any other
                    ' strType moves the column the same way and keeps the row.
                    If strType = "Row" Then
                        If CellRow = i AndAlso CellColumn = intCol Then
                            AppendCellRow = Newrow + (CellRow - oldstartrow)
                            AppendCellColumn = CellColumn
                        End If
                    Else
                        If CellRow = i AndAlso CellColumn = intCol Then
                            AppendCellRow = CellRow
                            AppendCellColumn = Newcol + (CellColumn - oldstartColumn)
                        End If
                    End If
                Next
            Next
        Catch ex As Exception
            ' Errors here are logged and shown to the user rather than rethrown.
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString())
        End Try
    End Function

#End Region
End Class
