' Matches rows of a K-1 data set against one another and copies the matched form rows into a fax
' data set. Four functions each take the dsK1data.Tables(0) rows with one FaxDWPCode and look in
' Tables(1) for rows with a paired code and the same TaxYear. K65100data and K20100data require an
' identical FFValue, while K6580data and K2080data accept a Levenshtein similarity of at least 80
' percent. On a match, every Tables(1) row sharing the matched row's FaxFormSetID,
' ApplicationFaxFormID, TaxYear and ApplicationFaxFormSetID is imported into the target's
' Tables(0). DeleteDocumentListRange separately clears and unregisters the Excel names containing
' "LBDoc", then calls AddDocumentList.
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop.Excel

Partial Public Class ucRefreshToolbar
    Inherits System.Windows.Forms.UserControl

#Region "K-1 form query"

    ''' <summary>
    ''' Returns True only if at least one row was imported; it stays False when Tables(0) has source
    ''' rows but none finds an exact partner.
    ''' </summary>
    Private Function K65100data(ByVal dsFaxdata As DataSet, ByVal dsK1data As DataSet) As Boolean
        Try
            ' The function-name variable holds the result, so it starts at False and is set to
            ' True inside the import loop.
            K65100data = False
            Dim sNoticeSelect As String = "FaxDWPCode ='FAX.K65.001'"
            Dim fK65100row As DataRow() = dsK1data.Tables(0).Select(sNoticeSelect)
            If fK65100row.Length <> 0 Then
                For Each row1 As DataRow In fK65100row

                    Dim sNoticeSelect1 As String

                    ' Single quotes in FFValue are doubled so the value stays a valid
                    ' DataTable.Select string literal; TaxYear is inserted as is.
                    sNoticeSelect1 = "FaxDWPCode ='FAX.ROP.003' and TaxYear = '" & row1("TaxYear") & "' and FFValue = '" & row1("FFValue").ToString().Replace("'", "''") & "'"
                    Dim RowFFValue As DataRow() = dsK1data.Tables(1).Select(sNoticeSelect1)
                    If RowFFValue.Length <> 0 Then
                        Dim select1 As String
                        ' Only the first exact match supplies the four key values, and these keys
                        ' then select the whole set of related rows.
                        select1 = "FaxFormSetID ='" & RowFFValue(0)("FaxFormSetID") & "' and  ApplicationFaxFormID ='" & RowFFValue(0)("ApplicationFaxFormID") & "' and TaxYear = '" & RowFFValue(0)("TaxYear") & "' and ApplicationFaxFormSetID = '" & RowFFValue(0)("ApplicationFaxFormSetID") & "'"
                        ' The result includes the matched row itself, because it carries the same
                        ' four keys, so it is copied along with its siblings.
                        For Each FfaxRows As DataRow In dsK1data.Tables(1).Select(select1)
                            dsFaxdata.Tables(0).ImportRow(FfaxRows)
                            K65100data = True
                        Next


                    End If


                Next

            Else
                Return False
            End If

        Catch ex As Exception
            ' The error is logged, then rethrown to the caller.
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Fuzzy counterpart of K65100data: candidates share only the TaxYear, and FFValue is compared
    ''' by edit distance instead of equality.
    ''' </summary>
    Private Function K6580data(ByVal dsFaxDadata As DataSet, ByVal dsK1data As DataSet) As Boolean
        Try

            Dim sNoticeSelect As String = "FaxDWPCode ='FAX.K65.002'"

            Dim FK65080row As DataRow() = dsK1data.Tables(0).Select(sNoticeSelect)
            K6580data = False
            If FK65080row.Length <> 0 Then
                For Each row1 As DataRow In FK65080row
                    Dim sNoticeSelect1 As String
                    ' No FFValue condition is applied here, so every Tables(1) row with this code
                    ' and year is a candidate for the similarity test.
                    sNoticeSelect1 = "FaxDWPCode ='FAX.ROP.002'and TaxYear = '" & row1("TaxYear") & "'"
                    Dim RowFFvalue As DataRow() = dsK1data.Tables(1).Select(sNoticeSelect1)
                    If RowFFvalue.Length <> 0 Then

                        For Each RowFf As DataRow In RowFFvalue


                            ' The distance never exceeds the longer string's length, so the
                            ' percentages below stay within 0 to 100.
                            Dim distance As Integer = Levenshtein_distance(row1("FFValue"), RowFf("FFValue"))
                            ' The denominator is the length of the longer FFValue. For example,
                            ' lengths 10 and 9 with distance 2 give (10 - 2) / 10 * 100 = 80,
                            ' which passes.
                            If ((row1("FFValue").ToString().Length >= RowFf("FFValue").Length)) Then
                                Dim tempValue As Integer = CType(row1("FFValue").ToString().Length, Integer)
                                ' An empty source value is scored as 100; the CType conversion
                                ' rounds the percentage to the nearest whole number.
                                Dim DisPercentage As Integer = If(tempValue = 0, 100, CType(Convert.ToDouble(((tempValue - distance)) / (tempValue)) * 100, Integer))
                                If (DisPercentage >= 80) Then

                                    Dim select1 As String
                                    select1 = "FaxFormSetID ='" & RowFf("FaxFormSetID") & "' and  ApplicationFaxFormID ='" & RowFf("ApplicationFaxFormID") & "' and TaxYear = '" & RowFf("TaxYear") & "' and ApplicationFaxFormSetID = '" & RowFf("ApplicationFaxFormSetID") & "'"

                                    For Each dr1 As DataRow In dsK1data.Tables(1).Select(select1)

                                        dsFaxDadata.Tables(0).ImportRow(dr1)
                                        K6580data = True
                                    Next
                                    ' Once a candidate passes, the remaining candidates for this
                                    ' source row are skipped, so each source row imports at most
                                    ' one form set.
                                    Exit For
                                End If
                            Else
                                ' In this branch the candidate's FFValue is the longer one, so its
                                ' length is the denominator. For example, lengths 8 and 10 with
                                ' distance 3 give 70, which fails.
                                Dim tempValue As Integer = RowFf("FFValue").Length
                                Dim DisPercentage As Integer = CType(Convert.ToDouble(((tempValue - distance)) / (tempValue)) * 100, Integer)
                                If (DisPercentage >= 80) Then
                                    Dim select1 As String
                                    select1 = "FaxFormSetID ='" & RowFf("FaxFormSetID") & "'and  ApplicationFaxFormID ='" & RowFf("ApplicationFaxFormID") & "' and TaxYear = '" & RowFf("TaxYear") & "' and ApplicationFaxFormSetID = '" & RowFf("ApplicationFaxFormSetID") & "'"

                                    For Each dr1 As DataRow In dsK1data.Tables(1).Select(select1)

                                        dsFaxDadata.Tables(0).ImportRow(dr1)

                                        K6580data = True
                                    Next
                                    Exit For

                                End If
                            End If
                        Next

                    Else

                    End If
                Next

            Else
                ' No source rows carry the code, so nothing is compared.
                Return False
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Exact-match variant for another pair of codes; it follows the same steps as K65100data.
    ''' </summary>
    Private Function K20100data(ByVal dsFaxDadata As DataSet, ByVal dsK1data As DataSet) As Boolean
        Try

            Dim sNoticeSelect As String = "FaxDWPCode ='FAX.K20.002'"

            Dim fK65100row As DataRow() = dsK1data.Tables(0).Select(sNoticeSelect)
            K20100data = False
            If fK65100row.Length <> 0 Then
                For Each RowK2 As DataRow In fK65100row
                    Dim sNoticeSelect1 As String
                    ' The code literal in this filter contains a trailing space, so only values
                    ' stored with that space match.
                    sNoticeSelect1 = "FaxDWPCode ='FAX.0K2.125 ' and TaxYear = '" & RowK2("TaxYear") & "' and FFValue = '" & RowK2("FFValue").ToString().Replace("'", "''") & "'"
                    Dim FFvalueRow As DataRow() = dsK1data.Tables(1).Select(sNoticeSelect1)

                    If FFvalueRow.Length <> 0 Then
                        Dim select1 As String
                        ' The first exact match again defines the four keys whose rows are
                        ' imported.
                        select1 = "FaxFormSetID ='" & FFvalueRow(0)("FaxFormSetID") & "' and  ApplicationFaxFormID ='" & FFvalueRow(0)("ApplicationFaxFormID") & "' and TaxYear = '" & FFvalueRow(0)("TaxYear") & "' and ApplicationFaxFormSetID = '" & FFvalueRow(0)("ApplicationFaxFormSetID") & "'"
                        For Each dr1 As DataRow In dsK1data.Tables(1).Select(select1)
                            dsFaxDadata.Tables(0).ImportRow(dr1)
                            K20100data = True
                        Next

                    End If


                Next

            Else
                Return False
            End If


        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex

        End Try

    End Function

    ''' <summary>
    ''' Fuzzy-match variant for another code pair; it follows the same scoring and import steps as
    ''' K6580data.
    ''' </summary>
    Private Function K2080data(ByVal dsFaxDadata As DataSet, ByVal dsK1data As DataSet) As Boolean
        Try
            Dim sNoticeSelect As String = "FaxDWPCode ='FAX.K20.001 '"


            Dim FK20080row As DataRow() = dsK1data.Tables(0).Select(sNoticeSelect)

            FK20080row = dsK1data.Tables(0).Select(sNoticeSelect)

            K2080data = False
            If FK20080row.Length <> 0 Then

                For Each RowK2 As DataRow In FK20080row
                    Dim sNoticeSelect1 As String
                    ' The filter matches codes stored with the trailing space exactly as written.
                    sNoticeSelect1 = "FaxDWPCode ='FAX.0K2.001 'and TaxYear = '" & RowK2("TaxYear") & "'"

                    Dim Rowfvalue As DataRow() = dsK1data.Tables(1).Select(sNoticeSelect1)
                    If Rowfvalue.Length <> 0 Then

                        For Each RowFf As DataRow In Rowfvalue
                            ' The FFValue objects are passed to String parameters, so they are
                            ' converted implicitly before the distance is computed.
                            Dim distance As Integer = Levenshtein_distance(RowK2("FFValue"), RowFf("FFValue"))
                            If ((RowK2("FFValue").ToString().Length >= RowFf("FFValue").Length)) Then

                                Dim tempValue As Integer = CType(RowK2("FFValue").ToString().Length, Integer)

                                ' The 80 percent threshold is shared with K6580data, so changing
                                ' one without the other makes the two pairs behave differently.
                                Dim DisPercentage As Integer = If(tempValue = 0, 100, CType(Convert.ToDouble(((tempValue - distance)) / (tempValue)) * 100, Integer))
                                If (DisPercentage >= 80) Then

                                    Dim select1 As String
                                    select1 = "FaxFormSetID ='" & RowFf("FaxFormSetID") & "' and  ApplicationFaxFormID ='" & RowFf("ApplicationFaxFormID") & "' and TaxYear = '" & RowFf("TaxYear") & "' and ApplicationFaxFormSetID = '" & RowFf("ApplicationFaxFormSetID") & "'"
                                    For Each dr1 As DataRow In dsK1data.Tables(1).Select(select1)

                                        dsFaxDadata.Tables(0).ImportRow(dr1)

                                        K2080data = True
                                    Next
                                    ' Leaving the candidate loop after the first passing candidate
                                    ' keeps the result order-dependent: the earliest candidate
                                    ' over the threshold wins.
                                    Exit For
                                End If
                            Else
                                ' When the candidate is the longer value, the denominator is its
                                ' length.
                                Dim tempValue As Integer = RowFf("FFValue").Length
                                Dim DisPercentage As Integer = CType(Convert.ToDouble(((tempValue - distance)) / (tempValue)) * 100, Integer)
                                If (DisPercentage >= 80) Then

                                    Dim select1 As String
                                    select1 = "FaxFormSetID ='" & RowFf("FaxFormSetID") & "' and  ApplicationFaxFormID ='" & RowFf("ApplicationFaxFormID") & "' and TaxYear = '" & RowFf("TaxYear") & "' and ApplicationFaxFormSetID = '" & RowFf("ApplicationFaxFormSetID") & "'"
                                    For Each dr1 As DataRow In dsK1data.Tables(1).Select(select1)

                                        dsFaxDadata.Tables(0).ImportRow(dr1)

                                        K2080data = True
                                    Next
                                    Exit For
                                End If
                            End If
                        Next
                    Else

                    End If
                Next
            Else
                Return False
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the minimum number of single-character insertions, deletions and substitutions that
    ''' turn s into t. For example, "kitten" to "sitting" gives 3.
    ''' </summary>
    Private Function Levenshtein_distance(s As String, t As String) As Integer
        Try
            Dim d(,) As Integer ' matrix
            Dim m As Integer ' length of t
            Dim n As Integer ' length of s
            Dim i As Integer ' iterates trough s
            Dim j As Integer ' iterates trough t
            Dim s_i As String ' ith character of s
            Dim t_j As String ' jth character of t
            Dim cost As Integer ' cost

            ' Step 1
            n = s.Length
            m = t.Length
            ' An empty string needs as many insertions as the other string has characters.
            If n = 0 Then Return m
            If m = 0 Then Return n
            ' Bounds run from 0 to n and 0 to m, so row and column 0 can hold the cost of
            ' converting from an empty prefix.
            ReDim d(n, m)

            ' Step 2
            For i = 0 To n
                ' Turning the first i characters of s into nothing costs i deletions; the next
                ' loop fills the matching insertion costs for t.
                d(i, 0) = i
            Next

            For j = 0 To m
                d(0, j) = j
            Next

            ' Step 3
            For i = 1 To n

                ' Substring is 0-based while the matrix is 1-based here, so character i-1 belongs
                ' to row i.
                s_i = s.Substring(i - 1, 1)

                ' Each cell takes the cheapest of a deletion from above, an insertion from the
                ' left, or a diagonal step that costs 0 on equal characters and 1 otherwise, so
                ' cells must be filled in increasing i and j.
                For j = 1 To m

                    ' get t_j
                    t_j = t.Substring(j - 1, 1)

                    ' Step 4
                    If s_i = t_j Then
                        cost = 0
                    Else
                        cost = 1
                    End If

                    ' Step 5
                    d(i, j) = Math.Min(Math.Min(d(i - 1, j) + 1, d(i, j - 1) + 1), d(i - 1, j - 1) + cost)
                Next
            Next
            ' The bottom-right cell holds the distance between the full strings.
            Levenshtein_distance = d(n, m)
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try


    End Function

    ''' <summary>
    ''' Clears the cells of each workbook name containing "LBDoc" and deletes the name, then calls
    ''' AddDocumentList.
    ''' </summary>
    Public Sub DeleteDocumentListRange()
        Try
            ' The match is by substring, so any name containing "LBDoc" anywhere is affected.
            For Each MyName As Name In Globals.ThisAddIn.Application.Names
                If MyName.Name.Contains("LBDoc") Then
                    ' RefersToLocal gives the address in the user's locale form, and Range
                    ' resolves it in the running Excel application.
                    Globals.ThisAddIn.Application.Range(MyName.RefersToLocal).Clear()
                    MyName.Delete()
                End If
            Next
            ' AddDocumentList runs only after the old names are gone, so no earlier LBDoc name
            ' remains when it starts.
            AddDocumentList()
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            ' Unlike the matching functions, this error is shown to the user and not rethrown.
            MsgBox(ex.Message.ToString)
        End Try
    End Sub

#End Region

End Class
