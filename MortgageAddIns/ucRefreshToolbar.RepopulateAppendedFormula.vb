' Rebuilds formula data from matched field values in the workbook and records where each value
' came from as Excel cell comments. GetFormulaData totals or picks the field values for one cell
' and appends a source note per field to the formula cell's comment.
' RePopulateAppendedFormulaFaxData walks dctAppendedFaxData, uses GetRepeatableGroupRanges to
' collect the matching workbook names in group order, and passes that ordered list to
' OverWriteFormula. Errors are logged and then rethrown to the caller.
Imports Microsoft.Office.Interop
Imports Add_Ins_Helper.DomainHelper
Imports Microsoft.Office.Interop.Excel
Imports Telerik.WinControls.UI
Imports Telerik.WinControls
Imports ExcelFormulaParser
Imports Add_Ins_Helper
Imports System.Runtime.InteropServices
Imports libpdfNET
Imports System.Drawing.Printing
Imports System.Security.AccessControl
Imports Microsoft.Win32


Partial Public Class ucRefreshToolbar
    Inherits System.Windows.Forms.UserControl

#Region "Get Applied Data Comments"


    ''' <summary>
    ''' Fields match when their CellData equals the argument with all spaces removed and they have
    ''' at least one FormulaID. For DataType 1 the values are summed as decimals, so "10" and "2.5"
    ''' return "12.5". For other types the last matching non-empty value is returned. With no match
    ''' the result is "0".
    ''' </summary>
    Private Function GetFormulaData(ByVal arrFields As ArrayList, ByVal FaxFormSetID As String, ByVal ApplicationFaxFormSetID As String, ByVal CellData As String, ByVal SheetName As String, ByVal FormulaAddress As String) As String
        Try
            Dim decFFValue As String = "0"
            ' The integer 0 is converted to the string "0", which is the value returned when
            ' nothing matches.
            Dim TotalsString As String = 0
            Dim dataComment As String
            Dim cellComment As String
            Dim strNewComment As String
            Dim cmntAdded As Excel.Comment
            For Each field As LBField In arrFields
                If field.CellData.Trim.Replace(" ", "") = CellData.Trim.Replace(" ", "") AndAlso field.FormulaID.Count > 0 = True Then

                    If field.FFValue <> "" Then
                        If field.DataType = 1 Then
                            decFFValue = Convert.ToDecimal(decFFValue) + Convert.ToDecimal(field.FFValue)
                            TotalsString = decFFValue
                            dataComment = GetDataComment(field.ApplicationFileID, field.FFValue, field.FilePageNo, field.FaxFormName, field.FaxFieldName)
                        Else
                            TotalsString = field.FFValue
                            dataComment = GetDataComment(field.ApplicationFileID, field.FFValue, field.FilePageNo, field.FaxFormName, field.FaxFieldName)
                        End If
                        ' Excel has no way to append to an existing comment here, so the old text
                        ' is read, the comment is deleted and a new one is added with the new note
                        ' on the next line.
                        If Globals.ThisAddIn.Application.Worksheets(SheetName).Range(FormulaAddress).comment IsNot Nothing Then
                            cmntAdded = Globals.ThisAddIn.Application.Worksheets(SheetName).Range(FormulaAddress).comment
                            cellComment = cmntAdded.Text
                            Globals.ThisAddIn.Application.Worksheets(SheetName).Range(FormulaAddress).comment.delete()
                            Globals.ThisAddIn.Application.Worksheets(SheetName).Range(FormulaAddress).addComment(cellComment & vbNewLine & dataComment)
                        Else
                            Globals.ThisAddIn.Application.Worksheets(SheetName).Range(FormulaAddress).addComment(dataComment)
                        End If

                    End If

                Else
                    If TotalsString = "0" Then
                        TotalsString = "0"
                    End If
                End If
            Next

            Return TotalsString

        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns each workbook name that contains strNameRange as "sheet+name", ordered by the
    ''' integer in its sixth underscore-separated segment and joined with "!". It returns Nothing
    ''' when no name matches.
    ''' </summary>
    Private Function GetRepeatableGroupRanges(ByVal strNameRange As String) As String
        Try
            Dim result() As String
            Dim arrRangeName() As String
            Dim refersTo() As String
            Dim NameRef As String
            Dim GRCalc As String
            GRCalc = Nothing
            NameRef = Nothing
            Dim dctMap As Dictionary(Of Integer, String) = New Dictionary(Of Integer, String)

            For Each itm As Microsoft.Office.Interop.Excel.Name In Globals.ThisAddIn.Application.Names
                If itm.Name.Contains(strNameRange) Then
                    ' Sheet-scoped names come back as "Sheet!Name", so only the part after "!" is
                    ' kept as the name.
                    arrRangeName = itm.Name.Split("!")
                    refersTo = itm.RefersTo.ToString.Split("!")
                    If arrRangeName.Length > 1 Then
                        ' The sheet is taken from RefersTo with "=" and quotes removed. "='My
                        ' Sheet'!$A$1" gives "My Sheet+" followed by the name.
                        NameRef = refersTo(0).Replace("=", "").Replace("'", "") & "+" & arrRangeName(1)
                        result = arrRangeName(1).Split("_")
                    Else
                        NameRef = refersTo(0).Replace("=", "").Replace("'", "") & "+" & arrRangeName(0)
                        result = arrRangeName(0).Split("_")
                    End If
                    ' result(5) is converted to an Integer key, so every matching name needs at
                    ' least six "_" segments with a numeric sixth. Only the first name found for
                    ' each key is kept.
                    If Not dctMap.ContainsKey(result(5)) Then
                        dctMap.Add(result(5), NameRef)
                    End If

                End If

            Next
            Dim listKeys As List(Of Integer) = dctMap.Keys.ToList()
            ' Sorting the keys puts group entries in numeric order, so 2 comes before 10.
            listKeys.Sort()
            For Each key As Integer In listKeys

                If GRCalc Is Nothing Then
                    GRCalc = dctMap(key)
                Else
                    GRCalc = GRCalc & "!" & dctMap(key)
                End If
            Next
            dctMap.Clear()
            Return GRCalc

        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try


    End Function
    Private Sub RePopulateAppendedFormulaFaxData()
        Try

            Dim refersTo() As String
            Dim result() As String
            Dim res() As String
            Dim GRCalc As String
            For Each kv As KeyValuePair(Of String, String) In dctAppendedFaxData

                ' Each value must have the form "a_b_c...!rest". The first three underscore parts
                ' select the names, and the part after "!" goes to OverWriteFormula.
                refersTo = kv.Value.Split("!")
                res = refersTo(0).Split("_")
                GRCalc = GetRepeatableGroupRanges(res(0) & "_" & res(1) & "_" & res(2))
                ' Entries whose prefix matches no workbook name are skipped.
                If GRCalc Is Nothing Then Continue For
                result = GRCalc.Split("!")

                ' The dictionary key must convert to an Integer.
                OverWriteFormula(result, CInt(kv.Key), refersTo(1))
            Next

        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try
    End Sub

#End Region

End Class
