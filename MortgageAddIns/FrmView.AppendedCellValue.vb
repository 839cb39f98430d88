' Works out the signed total for a spreadsheet cell that refers to one code of a form, and keeps
' the cell's Excel note in step with that total. AppendedCellValue scans the form's fields for
' those whose lookup text matches the cell's formula text. Each match adds or subtracts that
' field's amount, depending on whether the form is checked. For each match it looks up the source
' file name in the second table of dstemplateinfo. It then either appends a four-line description
' block to the cell's note, or cuts that block back out of it. CommonFunction.FormatComments runs
' after every note change on the same sheet and cell.
Imports BOTTOMLINE_GENERATICNEW.BOTTOMLINE_GENERATICNEW
Imports BOTTOMLINE_GENERATICNEW.BOTTOMLINE_GENERATICNEW.ConstantsList
Imports Microsoft.Office.Interop
Imports Add_Ins_Helper
Imports System.Drawing.Color
Imports ExcelFormulaParser
Imports System.Drawing.Imaging
Imports Microsoft.Office.Core

Partial Public Class FrmView
    Inherits System.Windows.Forms.Form
#Region "Methods"
    ''' <summary>
    ''' Returns the sum of amounts of every matching field, positive when objFax.checked is True and
    ''' negative otherwise, since the flag belongs to the form and not to the field. CellData must
    ''' be the exact formula text, and Celladdress a "sheet!cell" reference whose sheet part may
    ''' carry "=" or quotes.
    ''' </summary>
    Private Function AppendedCellValue(ByVal objFax As FaxForm, ByVal CellData As String, ByVal Celladdress As String) As Decimal
        Try
            ' Starts at zero, so a cell with no matching field returns 0 and its note is left
            ' untouched.
            Dim total As Decimal = 0.0
            ' All matching fields are handled, not just the first, so two fields sharing a FaxCode
            ' both count. For example, amounts 100 and 50 on a checked form give 150, and on an
            ' unchecked form give -150.
            For Each objfield As FaxFormField In objFax.arrobjfields
                Dim matchstr As String
                ' The year suffix comes from the form's OriginalYr: CurrentYear gives ".CY", and
                ' every other value gives ".PY".
                If objFax.OriginalYr = FaxForm.TaxYearTypeEnum.CurrentYear Then
                    matchstr = objfield.FaxCode + ".CY"
                Else
                    matchstr = objfield.FaxCode + ".PY"
                End If
                ' Builds the literal text LB("<code>.CY") with embedded double quotes, so the
                ' match is a plain case-sensitive string compare against the cell's formula, not a
                ' parse of it.
                matchstr = "LB(" + """" + matchstr + """" + ")"
                ' Only an exact match takes part, so extra spaces or a different letter case in
                ' CellData leave the field out.
                If matchstr = CellData Then
                    ' The zero test also holds again after earlier matches cancel out. For
                    ' example, +40 then -40 brings total back to 0. Setting total here gives the
                    ' same number as adding to or subtracting from zero in the branch below.
                    If total = 0.0 Then
                        ' A checked form adds its amount and appends a description block to the
                        ' note. An unchecked form subtracts its amount and removes the matching
                        ' block.
                        If objFax.checked Then
                            Dim strAddressinfo As String()
                            Dim strtypeinfo As String()
                            Dim filterinfo As String
                            Dim rowarrinfo As DataRow()
                            ' Replaces rather than adds, which is only sound because total is zero
                            ' on this path.
                            total = objfield.amount

                            ' The form type shown in the note is the second "|"-separated part of
                            ' FormName, so FormName needs at least one "|".
                            strtypeinfo = objFax.FormName.Split("|")
                            ' Splitting "='Sheet 1'!$B$4" on "!" gives "='Sheet 1'" and "$B$4".
                            ' The sheet part is then stripped of "=" and "'" at every use to give
                            ' "Sheet 1".
                            strAddressinfo = Celladdress.Split("!")
                            ' ApplicationFileID is put inside single quotes as a DataTable filter
                            ' expression, so a quote inside the ID would change the expression.
                            filterinfo = "ApplicationFileID= '" & objfield.ApplicationFileID & "'"
                            ' The first row found supplies FileName, so at least one row with this
                            ' ApplicationFileID must exist in the second table.
                            rowarrinfo = dstemplateinfo.Tables(1).[Select](filterinfo)
                            Dim strAppliedData As String
                            ' The block is always four lines: value, file and page, form type, and
                            ' Namerange. The removal branches count on exactly this size.
                            strAppliedData = "Value: " & objfield.amount & vbNewLine & _
                                            "File: " & rowarrinfo(0)("FileName").ToString() & ", PageNo: " & objfield.FilePageNo & vbNewLine & _
                                        "Form Type: " & strtypeinfo(1) & vbNewLine & _
                                        objfield.Namerange

                            ' Range.Comment is Nothing when the cell has no note. That decides
                            ' between extending the old note and creating a new one.
                            If Not Globals.ThisAddIn.Application.Worksheets(strAddressinfo(0).Replace("=", "").Replace("'", "")).Range(strAddressinfo(1)).Comment Is Nothing Then
                                Dim strCellComment As String
                                Dim commentOld As Excel.Comment
                                commentOld = Globals.ThisAddIn.Application.Worksheets(strAddressinfo(0).Replace("=", "").Replace("'", "")).Range(strAddressinfo(1)).Comment
                                strCellComment = commentOld.Text
                                ' Excel's AddComment fails on a cell that already has a note, so
                                ' the old one is read, deleted, and re-created with the new block
                                ' after its text.
                                Globals.ThisAddIn.Application.Worksheets(strAddressinfo(0).Replace("=", "").Replace("'", "")).Range(strAddressinfo(1)).Comment.Delete()
                                Globals.ThisAddIn.Application.Worksheets(strAddressinfo(0).Replace("=", "").Replace("'", "")).Range(strAddressinfo(1)).AddComment(strCellComment & vbNewLine & strAppliedData)
                            Else
                                Globals.ThisAddIn.Application.Worksheets(strAddressinfo(0).Replace("=", "").Replace("'", "")).Range(strAddressinfo(1)).AddComment(strAppliedData)
                            End If
                            ' Formatting runs after the note is rewritten, on the same cleaned
                            ' sheet name and the same cell address.
                            Dim objCommFun As New CommonFunction
                            objCommFun.FormatComments(strAddressinfo(0).Replace("=", "").Replace("'", ""), strAddressinfo(1))
                        Else
                            ' Negates the amount, because an unchecked form takes the field's
                            ' value away from the cell.
                            total = objfield.amount * -1

                            Dim strAddressinfo As String()
                            Dim strtypeinfo As String()
                            Dim filterinfo As String
                            Dim rowarrinfo As DataRow()
                            strAddressinfo = Celladdress.Split("!")
                            strtypeinfo = objFax.FormName.Split("|")
                            filterinfo = "ApplicationFileID= '" & objfield.ApplicationFileID & "'"
                            rowarrinfo = dstemplateinfo.Tables(1).[Select](filterinfo)
                            Dim strAppliedData As String
                            strAppliedData = "Value: " & objfield.amount & vbNewLine & _
                                            "File: " & rowarrinfo(0)("FileName").ToString() & ", PageNo: " & objfield.FilePageNo & vbNewLine & _
                                        "Form Type: " & strtypeinfo(1) & vbNewLine & _
                                        objfield.Namerange

                            ' Removal only happens when a note exists. With no note, there is
                            ' nothing to take the block out of.
                            If Not Globals.ThisAddIn.Application.Worksheets(strAddressinfo(0).Replace("=", "").Replace("'", "")).Range(strAddressinfo(1)).Comment Is Nothing Then
                                ' Splitting on both CR and LF with empty entries dropped turns a
                                ' CRLF pair into a single break. Blank lines are therefore not
                                ' counted in the line positions.
                                Dim LineSeparators() As Char = {Chr(10), Chr(13)}
                                Dim strCellComment As String
                                Dim commentOld As Excel.Comment
                                commentOld = Globals.ThisAddIn.Application.Worksheets(strAddressinfo(0).Replace("=", "").Replace("'", "")).Range(strAddressinfo(1)).Comment
                                Dim newComment As String
                                Dim CommentNonUserDefine As String

                                'If originally calculated by formula and comment is different in comment box,
                                'code should consider non user comment that is specified after @ ,during Removal of formula
                                Dim strCellAddress As String
                                ' Builds "Sheet 1!B4" with the "$" signs removed, as the address
                                ' passed to GetNonUserDefinedComment.
                                strCellAddress = strAddressinfo(0).Replace("=", "").Replace("'", "") & "!" & strAddressinfo(1).Replace("$", "")
                                ' A non-empty result replaces the note's raw text as the source
                                ' for the line split. An empty result falls back to the full note
                                ' text.
                                CommentNonUserDefine = GetNonUserDefinedComment(commentOld.Text(), strCellAddress, True)
                                If (CommentNonUserDefine <> String.Empty) Then
                                    strCellComment = CommentNonUserDefine
                                Else
                                    strCellComment = commentOld.Text
                                End If

                                Dim ArrData As String()

                                Dim existingUserdefine As String
                                Dim indexreplace As Integer
                                ' The index is found in strCellComment, the same text whose lines
                                ' it is applied to. Any change to that source
                                ' must keep both at the same line positions.
                                indexreplace = ReplaceCommentStartIndex(strCellComment, strAppliedData)

                                existingUserdefine = Nothing
                                newComment = Nothing

                                ' Lines here are non-empty note lines, and indexreplace is read as
                                ' the position of the first of the four lines to drop.
                                ArrData = strCellComment.Split(LineSeparators, StringSplitOptions.RemoveEmptyEntries)
                                ' Block at the top: keep everything after its four lines. This
                                ' needs the note to have at least four lines.
                                If indexreplace = 0 Then
                                    existingUserdefine = String.Join(Environment.NewLine, ArrData, 4, ArrData.Length - 4)
                                Else
                                    If indexreplace + 4 = ArrData.Length Then
                                        existingUserdefine = String.Join(Environment.NewLine, ArrData, 0, indexreplace)
                                    Else
                                        existingUserdefine = String.Join(Environment.NewLine, ArrData, 0, indexreplace)
                                        newComment = String.Join(Environment.NewLine, ArrData, indexreplace + 4, ArrData.Length - (indexreplace + 4))
                                    End If
                                End If

                                ' The note is always deleted here. It comes back only if some text
                                ' remains after the block is cut out.
                                Globals.ThisAddIn.Application.Worksheets(strAddressinfo(0).Replace("=", "").Replace("'", "")).Range(strAddressinfo(1)).Comment.Delete()

                                ' When nothing is left, such as a note that held only this one
                                ' block, the cell ends up with no note.
                                If Not existingUserdefine = "" AndAlso Not existingUserdefine Is Nothing Then
                                    If newComment Is Nothing Then
                                        Globals.ThisAddIn.Application.Worksheets(strAddressinfo(0).Replace("=", "").Replace("'", "")).Range(strAddressinfo(1)).AddComment(existingUserdefine)
                                    Else
                                        Globals.ThisAddIn.Application.Worksheets(strAddressinfo(0).Replace("=", "").Replace("'", "")).Range(strAddressinfo(1)).AddComment(existingUserdefine & vbNewLine & newComment)
                                    End If
                                End If
                            End If
                            Dim objCommFun As New CommonFunction
                            objCommFun.FormatComments(strAddressinfo(0).Replace("=", "").Replace("'", ""), strAddressinfo(1))
                        End If

                    Else
                        ' Same rule as above: checked adds and appends, unchecked subtracts and
                        ' removes, now added onto a total that is already non-zero.
                        If objFax.checked Then
                            ' Adds onto the running total, so later matches build on earlier ones.
                            total = total + objfield.amount

                            Dim strAddressinfo As String()
                            Dim strtypeinfo As String()
                            Dim filterinfo As String
                            Dim rowarrinfo As DataRow()
                            strtypeinfo = objFax.FormName.Split("|")
                            strAddressinfo = Celladdress.Split("!")
                            filterinfo = "ApplicationFileID= '" & objfield.ApplicationFileID & "'"
                            rowarrinfo = dstemplateinfo.Tables(1).[Select](filterinfo)
                            Dim strAppliedData As String
                            strAppliedData = "Value: " & objfield.amount & vbNewLine & _
                                            "File: " & rowarrinfo(0)("FileName").ToString() & ", PageNo: " & objfield.FilePageNo & vbNewLine & _
                                        "Form Type: " & strtypeinfo(1) & vbNewLine & _
                                        objfield.Namerange

                            ' Appends the new block after the existing note text, through the same
                            ' delete and re-add step as the first-match path.
                            If Not Globals.ThisAddIn.Application.Worksheets(strAddressinfo(0).Replace("=", "").Replace("'", "")).Range(strAddressinfo(1)).Comment Is Nothing Then
                                Dim strCellComment As String
                                Dim commentOld As Excel.Comment
                                commentOld = Globals.ThisAddIn.Application.Worksheets(strAddressinfo(0).Replace("=", "").Replace("'", "")).Range(strAddressinfo(1)).Comment
                                strCellComment = commentOld.Text
                                Globals.ThisAddIn.Application.Worksheets(strAddressinfo(0).Replace("=", "").Replace("'", "")).Range(strAddressinfo(1)).Comment.Delete()
                                Globals.ThisAddIn.Application.Worksheets(strAddressinfo(0).Replace("=", "").Replace("'", "")).Range(strAddressinfo(1)).AddComment(strCellComment & vbNewLine & strAppliedData)
                            Else
                                Globals.ThisAddIn.Application.Worksheets(strAddressinfo(0).Replace("=", "").Replace("'", "")).Range(strAddressinfo(1)).AddComment(strAppliedData)
                            End If
                            Dim objCommFun As New CommonFunction
                            objCommFun.FormatComments(strAddressinfo(0).Replace("=", "").Replace("'", ""), strAddressinfo(1))
                        Else
                            ' Subtracts from the running total, and every other match in this call
                            ' does the same because checked is shared by the whole form.
                            total = total - objfield.amount

                            Dim strAddressinfo As String()
                            Dim strtypeinfo As String()
                            Dim filterinfo As String
                            Dim rowarrinfo As DataRow()
                            strAddressinfo = Celladdress.Split("!")
                            strtypeinfo = objFax.FormName.Split("|")
                            filterinfo = "ApplicationFileID= '" & objfield.ApplicationFileID & "'"
                            rowarrinfo = dstemplateinfo.Tables(1).[Select](filterinfo)
                            Dim strAppliedData As String
                            strAppliedData = "Value: " & objfield.amount & vbNewLine & _
                                            "File: " & rowarrinfo(0)("FileName").ToString() & ", PageNo: " & objfield.FilePageNo & vbNewLine & _
                                        "Form Type: " & strtypeinfo(1) & vbNewLine & _
                                        objfield.Namerange

                            ' Same four-line removal as the first-match path. The kept lines
                            ' before and after the block are joined again with a line break.
                            If Not Globals.ThisAddIn.Application.Worksheets(strAddressinfo(0).Replace("=", "").Replace("'", "")).Range(strAddressinfo(1)).Comment Is Nothing Then
                                Dim LineSeparators() As Char = {Chr(10), Chr(13)}
                                Dim strCellComment As String
                                Dim commentOld As Excel.Comment
                                commentOld = Globals.ThisAddIn.Application.Worksheets(strAddressinfo(0).Replace("=", "").Replace("'", "")).Range(strAddressinfo(1)).Comment
                                Dim newComment As String
                                Dim CommentNonUserDefine As String

                                'If originally calculated by formula and comment is different in comment box,
                                'code should consider non user comment that is specified after @ ,during Removal of formula
                                Dim strCellAddress As String
                                strCellAddress = strAddressinfo(0).Replace("=", "").Replace("'", "") & "!" & strAddressinfo(1).Replace("$", "")
                                CommentNonUserDefine = GetNonUserDefinedComment(commentOld.Text(), strCellAddress, True)
                                If (CommentNonUserDefine <> String.Empty) Then
                                    strCellComment = CommentNonUserDefine
                                Else
                                    strCellComment = commentOld.Text
                                End If

                                Dim ArrData As String()

                                Dim existingUserdefine As String
                                Dim indexreplace As Integer
                                indexreplace = ReplaceCommentStartIndex(strCellComment, strAppliedData)

                                existingUserdefine = Nothing
                                newComment = Nothing

                                ' The existing comment above about the index applies here too: the
                                ' split must use the same text that ReplaceCommentStartIndex
                                ' searched.
                                ArrData = strCellComment.Split(LineSeparators, StringSplitOptions.RemoveEmptyEntries)
                                If indexreplace = 0 Then
                                    existingUserdefine = String.Join(Environment.NewLine, ArrData, 4, ArrData.Length - 4)
                                Else
                                    If indexreplace + 4 = ArrData.Length Then
                                        existingUserdefine = String.Join(Environment.NewLine, ArrData, 0, indexreplace)
                                    Else
                                        existingUserdefine = String.Join(Environment.NewLine, ArrData, 0, indexreplace)
                                        newComment = String.Join(Environment.NewLine, ArrData, indexreplace + 4, ArrData.Length - (indexreplace + 4))
                                    End If
                                End If

                                Globals.ThisAddIn.Application.Worksheets(strAddressinfo(0).Replace("=", "").Replace("'", "")).Range(strAddressinfo(1)).Comment.Delete()

                                ' As above, an empty remainder leaves the cell without a note.
                                If Not existingUserdefine = "" AndAlso Not existingUserdefine Is Nothing Then
                                    If newComment Is Nothing Then
                                        Globals.ThisAddIn.Application.Worksheets(strAddressinfo(0).Replace("=", "").Replace("'", "")).Range(strAddressinfo(1)).AddComment(existingUserdefine)
                                    Else
                                        Globals.ThisAddIn.Application.Worksheets(strAddressinfo(0).Replace("=", "").Replace("'", "")).Range(strAddressinfo(1)).AddComment(existingUserdefine & vbNewLine & newComment)
                                    End If
                                End If
                            End If
                            Dim objCommFun As New CommonFunction
                            objCommFun.FormatComments(strAddressinfo(0).Replace("=", "").Replace("'", ""), strAddressinfo(1))
                        End If
                    End If
                End If

            Next
            ' The total reflects only fields whose lookup text matched CellData. The note changes
            ' have already been made by this point.
            Return total
        Catch ex As Exception
            ' Logs the message and stack trace under a fixed source label, then throws the
            ' exception on to the caller. Note changes made before the failure stay in place.
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex

        End Try


    End Function

#End Region

End Class
