' Writes lookup results held in the control's dictionaries into the open Excel workbook. It
' appends formula fragments to ranges named "LBF_" plus a key, sets cell values while clearing
' their comments, and attaches comments to cells. CellValue picks a field's value for a cell and
' builds the comment text in dctCommentFormulaData, which AddComments later writes to the sheet.
' CheckOverlapping tests a range against the template data ranges on the same sheet. Every loop
' logs a failure, shows it in a message box and moves on to the next dictionary entry.
Imports System.Data.SqlClient
Imports JaldaTro
Imports Telerik.WinControls.UI.Localization

Imports Excel = Microsoft.Office.Interop.Excel

Imports System.Data.Common
Imports System.IO
Imports System.Drawing.Imaging
Imports Telerik.WinControls.UI


Partial Public Class ucRefreshToolbar
    Inherits System.Windows.Forms.UserControl

#Region "Attach All Formula"
    Private Sub AttachingNewFormula()
        ' Each key is the suffix of an "LBF_" name, and each value is the formula fragment to
        ' append to that range.
        For Each d As KeyValuePair(Of String, String) In dctAppendedFormula
            Dim strVal As String = ""
            Try
                For Each nm As Microsoft.Office.Interop.Excel.Name In Globals.ThisAddIn.Application.Names
                    ' Names are matched exactly, with or without a sheet prefix, so every workbook
                    ' name equal to "LBF_" plus the key triggers an update of the range with that name.
                    If nm.Name = "LBF_" + d.Key OrElse nm.Name.EndsWith("!LBF_" + d.Key) Then
                        ' RefersToLocal looks like "='Data'!$B$4". Splitting on "!" and stripping
                        ' "=" and quotes leaves the sheet name "Data".
                        Dim strtest_N As String = nm.RefersToLocal.ToString
                        Dim Meassplit() As String = strtest_N.Split("!"c)
                        Meassplit(0) = Meassplit(0).Replace("=", "")
                        Meassplit(0) = Meassplit(0).Replace("'", "")
                        strVal = Globals.ThisAddIn.Application.Worksheets(Meassplit(0)).Range("LBF_" + d.Key).Formula.ToString
                        Dim fVal As String
                        ' A leading "+" is dropped so that "+C3" is not appended as "++C3".
                        If d.Value.ToString.Trim.StartsWith("+") Then
                            fVal = d.Value.Substring(1, d.Value.Length - 1)
                        Else
                            fVal = d.Value.ToString.Trim
                        End If

                        ' The containment test keeps repeated runs idempotent. "=B2" with fragment
                        ' "C3" becomes "=B2+(C3)", and a second run finds "C3" and leaves the
                        ' formula alone.
                        If strVal.Contains(fVal) Then

                        Else
                            Globals.ThisAddIn.Application.Worksheets(Meassplit(0)).Range("LBF_" + d.Key).Formula = strVal + "+(" + fVal + ")"
                        End If

                    End If
                Next
            Catch ex As Exception
                ' A failure skips the remaining names for this key only, and the outer loop
                ' continues with the next key.
                CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
                MsgBox(ex.Message.ToString)
            End Try
        Next
    End Sub
#End Region

#Region "Attach All Formula and clear comments"
    Private Sub AttachingNewDataFormula(ByVal SheetName As String)
        For Each d As KeyValuePair(Of String, String) In dctDataFormula
            Try
                ' The dictionary key is used directly as a range address on the given sheet, and
                ' any old comment is then cleared.
                Globals.ThisAddIn.Application.Worksheets(SheetName).Range(d.Key).value = d.Value
                Globals.ThisAddIn.Application.Worksheets(SheetName).Range(d.Key).ClearComments()
            Catch ex As Exception
                CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
                MsgBox(ex.Message.ToString)
            End Try
        Next
    End Sub

#End Region

#Region "Add Comments against value"
    Private Sub AddComments(ByVal SheetName As String)
        For Each d As KeyValuePair(Of String, String) In dctCommentFormulaData
            Try
                ' The text comes from dctCommentFormulaData, so this only writes what CellValue or
                ' other code stored there.
                Globals.ThisAddIn.Application.Worksheets(SheetName).Range(d.Key).addComment(d.Value)
                CommonFnct.FormatComments(SheetName, d.Key)
            Catch ex As Exception
                CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
                MsgBox(ex.Message.ToString)
            End Try
        Next
    End Sub

#End Region

#Region "Get Mapped Value for Data Fields"
    ''' <summary>
    ''' Returns the FFValue of the first field whose CellData matches. It returns "0" if no field
    ''' matches and Nothing if arrFields is empty.
    ''' </summary>
    Private Function CellValue(ByVal arrFields As ArrayList, ByVal CellData As String, ByVal strSheetName As String, ByVal Celladdress As String) As String
        Dim strCellValue As String = Nothing
        Try
            For Each objField As Add_Ins_Helper.LBField In arrFields
                ' Removing spaces lets "A + B" match "A+B".
                If (objField.CellData.Trim.Replace(" ", "") = CellData.Trim.Replace(" ", "")) Then
                    strCellValue = objField.FFValue
                    If strCellValue <> "" Then
                        Dim strExpression As String = "ApplicationFileID= '" & objField.ApplicationFileID & "'"
                        ' Tables(1) maps ApplicationFileID to a file name, and only the first
                        ' matching row is used.
                        Dim rowTemplate() As DataRow = dstemplateinfo.Tables(1).Select(strExpression)
                        Dim strComment As String = "Value: " & objField.FFValue & vbCrLf & "File: " & rowTemplate(0).Item("FileName").ToString & ", PageNo: " & objField.FilePageNo & vbCrLf & "Form Type: " & objField.FaxFormName & vbCrLf & objField.FaxFieldName
                        ' A later match for the same cell adds its comment on a new line. The
                        ' remove and add pair replaces the stored text.
                        If dctCommentFormulaData.ContainsKey(Celladdress) Then
                            Dim strPreviousData As String = ""
                            strPreviousData = dctCommentFormulaData.Item(Celladdress)
                            strPreviousData = strPreviousData & vbCrLf & strComment
                            dctCommentFormulaData.Remove(Celladdress)
                            dctCommentFormulaData.Add(Celladdress, strPreviousData)
                        Else
                            ' On the first match, any existing Excel comment text is appended so
                            ' that it is carried into the new comment.
                            If Not Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(Celladdress).Comment Is Nothing Then
                                Dim cmt As Microsoft.Office.Interop.Excel.Comment = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(Celladdress).Comment
                                strComment = strComment + cmt.Text
                            End If
                            dctCommentFormulaData.Add(Celladdress, strComment)
                        End If
                    End If
                    Exit For
                Else
                    ' This is reset on every non-matching field. Because a match exits the loop,
                    ' "0" survives only when nothing matched.
                    strCellValue = 0
                End If
            Next
            Return strCellValue
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
        Return strCellValue
    End Function
#End Region

#Region "Check Overlap for Repopulate Funstion"
    ''' <summary>
    ''' Returns True as soon as the range intersects any DataRange listed for the same sheet.
    ''' Intersect gives Nothing for disjoint ranges.
    ''' </summary>
    Private Function CheckOverlapping(ByVal strRangeName As String, ByVal strSheetName As String) As Boolean
        For Each r As DataRow In dsTemplateDesignData.Tables(1).Rows
            If strSheetName = r.Item("SheetName").ToString Then
                If Globals.ThisAddIn.Application.Intersect(Globals.ThisAddIn.Application.Worksheets(strSheetName).range(strRangeName), Globals.ThisAddIn.Application.Worksheets(r.Item("SheetName").ToString).range(r.Item("DataRange").ToString)) Is Nothing Then
                    CheckOverlapping = False
                Else
                    Return True
                End If
            End If
        Next
        ' The function variable defaults to False, so no rows for the sheet also yields False.
        Return CheckOverlapping
    End Function
#End Region

End Class
