' Fills the workbook from fax-form data and manages the sheets that repeatable groups are written
' to. FormulaDatavalue turns one LB("code") cell reference into a value from dsFaxdata and leaves
' source details in the cell's comment. FormulaOutput writes the formulas in dctDataFormula1 into
' cells named LBF_ plus the key. WriteRepeatablesToOutput walks objPopulationData.RepeatbleList
' and either edits an existing LB_RG_ named range or builds a new one. It relies on
' IsExistsRepetableGroupRange having just set EditRepetableGroup and EditRepetableSheetName.
Imports System.IO

Imports Microsoft.Office.Interop
Imports MSEXCEL = Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Tools.Excel
Imports Add_Ins_Helper
Imports ExcelFormulaParser
Imports O2S.Components.PDF4NET

Partial Public Class ucRefreshToolbar
    Inherits System.Windows.Forms.UserControl


    'added to handle repeatable rangegroup editing

    'changes added for Formula Mapping.
    ''' <summary>
    ''' Formula method to hold Formula Data value .
    ''' </summary>
    Private Function FormulaDatavalue(CellData As String, FormulaLocation As String) As String
        ' FormulaLocation is expected as a RefersTo-style address such as ='Sheet 1'!$C$5, so
        ' after the split below index 0 holds the sheet and index 1 the cell.
        Dim LocationSplit() As String
        ' Starts as "0" through implicit conversion, and the result is returned as text. With no
        ' matching rows the function returns "0".
        Dim dtValue As String = 0
        Dim currentAddress As String = FormulaLocation
        Dim drFax As DataRow()
        Dim drFaxdata As DataRow
        Dim strFaxSearch As String
        LocationSplit = currentAddress.Split("!")
        ' Keeps only the code inside the reference. For example, LB("INC01") becomes INC01, which
        ' is then matched exactly against FaxDWPCodeYear.
        Dim strOption As String = CellData.Replace("LB(", "").Replace(")", "").Replace("""", "")
        strFaxSearch = "FaxDWPCodeYear= '" & strOption & "'"
        drFax = dsFaxdata.Tables(0).Select(strFaxSearch)
        If drFax IsNot Nothing AndAlso drFax.Length <> 0 Then
            Try


                For Each drFaxdata In drFax

                    Dim strValue As String = "LB(" & """" & drFaxdata("FaxDWPCodeYear").ToString() & """" & ")"

                    Try
                        ' DataType 1 and 2 are summed as decimals across all matching rows. For
                        ' example, FFValue "12.5" and "7" give "19.5", and an empty FFValue adds
                        ' 0. Any other type is not summed: each row replaces the value, so the
                        ' last row wins, and an empty FFValue resets it to 0.
                        If drFaxdata("DataType").ToString() = "1" Or drFaxdata("DataType").ToString() = "2" Then

                            If drFaxdata("FFValue") = "" Then

                                dtValue = System.Convert.ToDecimal(dtValue) + 0
                            Else
                                dtValue = System.Convert.ToDecimal(dtValue) + System.Convert.ToDecimal(drFaxdata("FFValue"))
                            End If
                        Else
                            If drFaxdata("FFValue") = "" Then
                                dtValue = 0
                            Else
                                dtValue = System.Convert.ToString(drFaxdata("FFValue"))
                            End If


                        End If

                        ' Only rows with a value leave a trace in the cell comment. The file name
                        ' comes from the dstemplateinfo row with the same ApplicationFileID.
                        If drFaxdata("FFValue") <> "" Then


                            ' An Excel cell holds at most one comment. A new comment is added when
                            ' none exists; otherwise the old text is read, the comment deleted,
                            ' and a new one built from the old text plus this row's details, so
                            ' several rows accumulate in one comment.
                            If Globals.ThisAddIn.Application.Worksheets(LocationSplit(0).Replace("=", "").Replace("'", "")).Range(LocationSplit(1)).Comment Is Nothing Then
                                Dim strFilter As String = "ApplicationFileID= '" & drFaxdata("ApplicationFileID") & "'"
                                Dim dr As DataRow() = dstemplateinfo.Tables(1).Select(strFilter)
                                Dim newComment As String = "Value: " & drFaxdata("FFValue") & vbNewLine & "File: " & dr(0)("FileName").ToString() & ", PageNo: " & drFaxdata("FilePageNo") & vbNewLine & "Form Type: " & drFaxdata("FaxFormName") & vbNewLine & drFaxdata("FaxFieldName")


                                Globals.ThisAddIn.Application.Worksheets(LocationSplit(0).Replace("=", "").Replace("'", "")).Range(LocationSplit(1)).AddComment(newComment)

                            Else
                                Dim cellComment As MSEXCEL.Comment = Globals.ThisAddIn.Application.Worksheets(LocationSplit(0).Replace("=", "").Replace("'", "")).Range(LocationSplit(1)).Comment
                                Dim strCommentText As String = cellComment.Text

                                Globals.ThisAddIn.Application.Worksheets(LocationSplit(0).Replace("=", "").Replace("'", "")).Range(LocationSplit(1)).Comment.delete

                                Dim strFilter As String = "ApplicationFileID= '" & drFaxdata("ApplicationFileID") & "'"
                                Dim dr As DataRow() = dstemplateinfo.Tables(1).Select(strFilter)
                                Dim StrValue1 As String = "Value: " & drFaxdata("FFValue") & vbNewLine & "File: " & dr(0)("FileName").ToString() & ", PageNo: " & drFaxdata("FilePageNo") & vbNewLine & "Form Type: " & drFaxdata("FaxFormName") & vbNewLine & drFaxdata("FaxFieldName")

                                Globals.ThisAddIn.Application.Worksheets(LocationSplit(0).Replace("=", "").Replace("'", "")).Range(LocationSplit(1)).AddComment(strCommentText & vbNewLine & StrValue1)

                            End If
                            CommonFnct.FormatComments(LocationSplit(0).Replace("=", "").Replace("'", ""), LocationSplit(1))
                        End If

                    Catch ex As Exception
                        ' A failing row is logged and skipped, and the remaining rows and the
                        ' running value carry on.
                        CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
                    End Try


                Next
            Catch ex As Exception
                CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
                MsgBox(ex.Message.ToString())
            End Try
            Return dtValue
        Else
            dtValue = 0
            Return dtValue
        End If

    End Function
    Private Sub FormulaOutput()
        ' Each key in dctDataFormula1 is tried on its own, so an error on one key shows a message
        ' and moves on to the next key.
        For Each kvp In dctDataFormula1
            Try
                For Each name As MSEXCEL.Name In Globals.ThisAddIn.Application.Names
                    ' The name must be exactly "LBF_" plus this key, either workbook-level or
                    ' sheet-scoped, and is overwritten with the formula.
                    If name.Name = "LBF_" & kvp.Key OrElse name.Name.EndsWith("!LBF_" & kvp.Key) Then
                        Dim LocationSplit() As String
                        ' RefersToLocal looks like ='Sheet 1'!$B$4. Removing "=" and the quotes
                        ' from the part before "!" leaves the sheet name used to find the range.
                        Dim currentAddress As String = name.RefersToLocal.ToString()
                        LocationSplit = currentAddress.Split("!")
                        LocationSplit(0) = LocationSplit(0).Replace("=", "")
                        LocationSplit(0) = LocationSplit(0).Replace("'", "")
                        Dim SelectFormula As String = Globals.ThisAddIn.Application.Worksheets(LocationSplit(0)).Range("LBF_" & kvp.Key).Formula.ToString()
                        Globals.ThisAddIn.Application.Worksheets(LocationSplit(0)).Range("LBF_" & kvp.Key).Formula = CStr(kvp.Value)

                    End If

                Next

            Catch ex As Exception
                CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
                MsgBox(ex.Message.ToString())
            End Try
        Next
    End Sub


    ''' <summary>
    ''' Adds a sheet only when no sheet has that name. With no arguments, Worksheets.Add places the
    ''' new sheet before the active one.
    ''' </summary>
    Public Sub CreateSheet(ByVal strSheetName As String)
        Try

            If Not SheetExists(strSheetName) = True Then
                Globals.ThisAddIn.Application.Worksheets.Add().Name = strSheetName
            Else
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString())
        End Try

    End Sub
    ''' <summary>
    ''' Finds the highest numbered sheet named Group_N and adds Group_(N+1) right after it. For
    ''' example, with Income_02 and Income_3 present, Income_4 is added after Income_3. With none
    ''' present, Group_02 is added after prvSheetName. The strSheetName argument is overwritten. On
    ''' an error the message is shown and Nothing is returned.
    ''' </summary>
    Public Function CreateSheet(ByVal strSheetName As String, ByVal prvSheetName As String, ByVal RepeatableGroupName As String) As String
        Try

            Dim cntGroup As Integer
            Dim newSheetName As String
            Dim prevent As String


            For Each sht As MSEXCEL.Worksheet In Globals.ThisAddIn.Application.Worksheets
                If sht.Name.StartsWith(RepeatableGroupName & "_") Then

                    Dim strArry As String() = sht.Name.Split(New Char() {"_"c})
                    ' The whole name is split on every underscore, so only names with exactly one
                    ' underscore count. A group name that itself contains an underscore therefore
                    ' never matches.
                    If strArry.Length = 2 Then
                        Try
                            ' Serves only as a numeric check: a non-numeric suffix makes CDbl
                            ' throw, and the empty Catch skips that sheet.
                            Dim chkvalue As Double = CDbl(CStr(strArry(1))) + 2

                            If cntGroup = 0 Then
                                cntGroup = CInt(strArry(1))
                                prevent = sht.Name
                            Else
                                ' Uses <=, so on equal numbers such as Income_2 and Income_02 the
                                ' sheet met later becomes the anchor.
                                If cntGroup <= CDbl(strArry(1)) Then
                                    cntGroup = CInt(strArry(1))
                                    prevent = sht.Name

                                End If

                            End If
                        Catch
                        End Try

                    End If

                End If
            Next
            If cntGroup = 0 Then
                prevent = prvSheetName

                strSheetName = RepeatableGroupName & "_" & "02"
            Else
                ' The suffix is parsed as a number, so zero padding is lost: after Income_02 comes
                ' Income_3.
                strSheetName = RepeatableGroupName & "_" & (cntGroup + 1).ToString()

            End If


            Dim strSheet As MSEXCEL.Worksheet
            ' Worksheets.Add takes (Before, After, Count, Type); only After is passed, which puts
            ' the new sheet directly after prevent.
            strSheet = Globals.ThisAddIn.Application.Worksheets.Add(, Globals.ThisAddIn.Application.Worksheets(prevent), , )
            strSheet.Name = strSheetName
            Return strSheet.Name

        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString())
        End Try
    End Function
    Public Function SheetExists(ByVal strSheetName As String) As Boolean
        ' Indexing Worksheets with a missing name raises an error. With Resume Next it is seen
        ' through Err.Number, which is then cleared so callers do not inherit it.
        On Error Resume Next
        Dim strName As String

        strName = Globals.ThisAddIn.Application.Worksheets(strSheetName).Name
        If Err.Number = 0 Then
            SheetExists = True
        Else
            Err.Clear()

            SheetExists = False
        End If

    End Function
    Private Sub WriteRepeatablesToOutput()

        ' Each repeatable has EntityCount entity sets, indexed from 1, and each entity is written
        ' as its own group.
        Dim intEntity As Integer = 1
        If objPopulationData.RepeatbleList.Count = 0 Then

            Exit Sub

        Else
            Try
                Dim lastEntity As Double
                lastEntity = 0

                For Each itmRpt As LBRepeatable In objPopulationData.RepeatbleList.Values
                    For intEntity = 1 To itmRpt.EntityCount
                        ' The first field of the entity set supplies the ApplicationFaxFormSetID.
                        ' When it is 0 the entity is skipped without writing anything.
                        Dim iapplicationfaxformsetid As Long = TryCast(itmRpt.EntitySets(intEntity)(0), LBField).ApplicationFaxFormSetID
                        If iapplicationfaxformsetid <> 0 Then
                            ' IsExistsRepetableGroupRange must run right before
                            ' EditRepetableRange, because it stores the matched range name and
                            ' sheet in EditRepetableGroup and EditRepetableSheetName.
                            If IsExistsRepetableGroupRange("LB_RG_" & itmRpt.RepeatableRangeName.Trim() & "_" & itmRpt.FaxFormSetID & "_" & iapplicationfaxformsetid) Then
                                EditRepetableRange(EditRepetableGroup, itmRpt, intEntity)
                            Else
                                Dim iNextRow As Integer
                                ' The next counter comes from a prefix without the application id.
                                ' "RS" groups count by sheet and the other orientations by named
                                ' range.
                                If itmRpt.Orientation = "RS" Then
                                    iNextRow = GetRepetableSheetRangeCounter("LB_RG_" & itmRpt.RepeatableRangeName.Trim() & "_" & itmRpt.FaxFormSetID, itmRpt.SheetName)
                                Else
                                    iNextRow = GetRepetableNameRangeCounter("LB_RG_" & itmRpt.RepeatableRangeName.Trim() & "_" & itmRpt.FaxFormSetID, itmRpt.SheetName)
                                End If
                                Dim strCounter As String
                                If iNextRow.ToString().Length = 1 Then
                                    strCounter = (iNextRow).ToString()
                                Else
                                    strCounter = iNextRow.ToString()
                                End If

                                ' For example, range name " Owners ", FaxFormSetID 12, application
                                ' id 345 and counter 3 give LB_RG_Owners_12_345_3.
                                Dim strRepetablegroupName As String = "LB_RG_" & itmRpt.RepeatableRangeName.Trim() & "_" & itmRpt.FaxFormSetID & "_" & iapplicationfaxformsetid & "_" & strCounter
                                If strRepetablegroupName <> "" Then


                                    ' VA and VR write vertically and HA and HC horizontally, with
                                    ' the Boolean set True for VA and HA. RS writes to a new sheet
                                    ' using iNextRow. Any other orientation code writes nothing.
                                    Select Case itmRpt.Orientation
                                        Case "VA"
                                            AddDatatoSheet_VertiCally(strRepetablegroupName, itmRpt, True, intEntity)
                                        Case "VR"
                                            AddDatatoSheet_VertiCally(strRepetablegroupName, itmRpt, False, intEntity)
                                        Case "HA"
                                            AddDatatoSheet_Horizontally(strRepetablegroupName, itmRpt, True, intEntity)
                                        Case "HC"
                                            AddDatatoSheet_Horizontally(strRepetablegroupName, itmRpt, False, intEntity)
                                        Case "RS"
                                            AddDatatoNewSheet(strRepetablegroupName, itmRpt, iNextRow, intEntity)

                                    End Select

                                End If

                            End If

                        End If
                    Next

                Next
            Catch ex As Exception
                ' An error here ends the loop, so the remaining entities and repeatables are not
                ' written.
                CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
                MsgBox(ex.Message.ToString())
            End Try
        End If


    End Sub
    ''' <summary>
    ''' Returns True for the first workbook name containing the given text plus "_". As a side
    ''' effect it sets EditRepetableGroup to the name without any sheet prefix and
    ''' EditRepetableSheetName to the sheet it refers to. After a shown error it returns False.
    ''' </summary>
    Private Function IsExistsRepetableGroupRange(ByVal strReptableNameRange As String) As Boolean

        Dim GroupName() As String
        Dim LocationSplit() As String

        Try


            For Each RepetableName As MSEXCEL.Name In Globals.ThisAddIn.Application.Names
                ' The first name containing the given text followed by "_" wins, matched by substring.
                If RepetableName.Name.Contains(strReptableNameRange & "_") Then
                    ' Sheet-scoped names read like Sheet1!LB_RG_..., so index 1 is the bare name.
                    ' Workbook-level names have no "!" and are used whole.
                    GroupName = RepetableName.Name.Split("!")
                    If GroupName.Length > 1 Then
                        EditRepetableGroup = GroupName(1)
                        Dim currentAddress As String = RepetableName.RefersToLocal.ToString()
                        LocationSplit = currentAddress.Split("!")
                        LocationSplit(0) = LocationSplit(0).Replace("=", "")
                        LocationSplit(0) = LocationSplit(0).Replace("'", "")
                        EditRepetableSheetName = LocationSplit(0)
                    Else
                        EditRepetableGroup = GroupName(0)
                        Dim currentAddress As String = RepetableName.RefersToLocal.ToString()
                        LocationSplit = currentAddress.Split("!")
                        LocationSplit(0) = LocationSplit(0).Replace("=", "")
                        LocationSplit(0) = LocationSplit(0).Replace("'", "")
                        EditRepetableSheetName = LocationSplit(0)
                    End If
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString())
        End Try

    End Function

End Class
