' Works out the value for a worksheet cell holding an LB("code.CY") or LB("code.PY") reference by
' scanning every field of every form in dctAddDeleteData, and keeps that cell's Excel comment in
' step with each field that matches. Matching fields of checked forms add their amount and append
' a four-line block (value, source file and page, form type, name range) to the comment. Matching
' fields of unchecked forms subtract their amount and, when a comment exists, cut that block back
' out. The file name comes from the ApplicationFiles table of dstemplateinfo, and block positions
' come from GetNonUserDefinedComment and ReplaceCommentStartIndex. Each branch ends with
' CommonFunction.FormatComments on the same cell. Loop order decides which comment text exists
' when each block is appended or cut, but not the returned total.
Imports System.IO
Imports ExcelFormulaParser
Imports Telerik.WinControls.UI
Imports System.Data.OleDb
Imports Add_Ins_Helper

Partial Public Class FrmView
    Inherits System.Windows.Forms.Form


#Region "Event"
#Region "Old Event"
    ''' <summary>
    ''' CellData is compared verbatim with the built LB formula text, and FormulaLocation carries
    ''' sheet and cell joined by a pipe, e.g. ='Sheet1'|$B$5 resolves to sheet Sheet1 and range
    ''' $B$5. With no match, including an empty dctAddDeleteData, the result is 0 and no comment is
    ''' touched.
    ''' </summary>
    Private Function oldFormulaDatavalue(ByVal CellData As String, ByVal FormulaLocation As String) _
       As Decimal
        Dim val As Decimal = New Decimal
        ' Only the dictionary keys are read; the String values play no part in this method.
        For Each keyval As KeyValuePair(Of FaxForm, String) In dctAddDeleteData
            Dim form As New FaxForm
            form = keyval.Key
            For Each field As FaxFormField In form.arrobjfields
                Dim strLBFormula As String
                ' The suffix follows the form's year, so FaxCode A1 on a current-year form yields
                ' A1.CY and on any other year A1.PY.
                If form.OriginalYr = FaxForm.TaxYearTypeEnum.CurrentYear Then
                    strLBFormula = field.FaxCode & ".CY"
                Else
                    strLBFormula = field.FaxCode & ".PY"
                End If
                ' Wrapping with ControlChars.Quote reproduces the cell text exactly, e.g.
                ' LB("A1.CY") including the double quotes, so the equality test below can succeed.
                strLBFormula = "LB(" & ControlChars.Quote & strLBFormula & ControlChars.Quote & ")"

                ' Each field is tested, so one CellData can match several fields across forms and
                ' each match adds to the result and to the comment.
                If strLBFormula = CellData Then
                    ' Since val is zero here, assigning the amount or its negation gives the same
                    ' total as the add and subtract in the Else branch; this branch also runs
                    ' again whenever earlier matches have netted back to zero.
                    If val = 0 Then

                        If form.checked Then
                            val = CType(field.amount, Decimal)
                            ' FormName must contain a pipe, because element 1 becomes the Form
                            ' Type line of the comment block.
                            Dim arrformname As String() = form.FormName.Split("|")
                            Dim arrFormlocation() As String = FormulaLocation.Split("|")
                            'Fetching the file name and the page no
                            Dim strnewform As String
                            ' ApplicationFileID is quoted into a DataTable.Select filter, and the
                            ' comment uses the FileName of the first row returned.
                            Dim strCriteria As String = "ApplicationFileID= '" & field.ApplicationFileID & "'"
                            Dim result As DataRow()
                            result = dstemplateinfo.Tables(GalleVikTables.ApplicationFiles).Select(strCriteria)
                            ' The block is four lines (value, file with page, form type, name
                            ' range), which is the line count the removal branches below skip
                            ' over.
                            strnewform = "Value: " & field.amount & vbCrLf & "File: " & result(0)("FileName").ToString() & ", PageNo: " & field.FilePageNo & vbCrLf & "Form Type: " & arrformname(1) & vbCrLf & field.Namerange
                            ' The sheet name is part 0 of FormulaLocation with every = and '
                            ' stripped, and the range address is part 1 as given.
                            If Globals.ThisAddIn.Application.Worksheets.Item(arrFormlocation(0).Replace("=", "").Replace("'", "").ToString()).Range(arrFormlocation(1)).Comment IsNot Nothing Then
                                'Append
                                Dim objCmt As Microsoft.Office.Interop.Excel.Comment = Globals.ThisAddIn.Application.Worksheets.Item(arrFormlocation(0).Replace("=", "").Replace("'", "").ToString()).Range(arrFormlocation(1)).Comment
                                ' The comment is not edited in place: its text is read, the
                                ' comment deleted, and a new one added holding the old text
                                ' followed by the new block on a new line.
                                Dim strexisting As String = objCmt.Text()

                                Globals.ThisAddIn.Application.Worksheets.Item(arrFormlocation(0).Replace("=", "").Replace("'", "").ToString()).Range(arrFormlocation(1)).Comment.Delete()

                                Globals.ThisAddIn.Application.Worksheets.Item(arrFormlocation(0).Replace("=", "").Replace("'", "").ToString()).Range(arrFormlocation(1)).AddComment(strexisting & vbCrLf & strnewform)
                            Else
                                Globals.ThisAddIn.Application.Worksheets.Item(arrFormlocation(0).Replace("=", "").Replace("'", "").ToString()).Range(arrFormlocation(1)).AddComment(strnewform)
                            End If
                            ' Formatting runs after the add or rebuild so the recreated comment
                            ' gets a consistent layout.
                            Dim objcom As New CommonFunction
                            objcom.FormatComments(arrFormlocation(0).Replace("=", "").Replace("'", "").ToString(), arrFormlocation(1))
                        Else
                            ' A field on an unchecked form counts against the total, and its block
                            ' is removed from the comment instead of added.
                            val = field.amount * -1
                            Dim arrFormlocation() As String = FormulaLocation.Split("|")
                            Dim arrformname As String() = form.FormName.Split("|")
                            Dim strnewform As String
                            Dim strCriteria As String = "ApplicationFileID= '" & field.ApplicationFileID & "'"
                            Dim result As DataRow()
                            result = dstemplateinfo.Tables(GalleVikTables.ApplicationFiles).Select(strCriteria)
                            strnewform = "Value: " & field.amount & vbCrLf & "File: " & result(0)("FileName").ToString() & ", PageNo: " & field.FilePageNo & vbCrLf & "Form Type: " & arrformname(1) & vbCrLf & field.Namerange
                            If Globals.ThisAddIn.Application.Worksheets.Item(arrFormlocation(0).Replace("=", "").Replace("'", "").ToString()).Range(arrFormlocation(1)).Comment IsNot Nothing Then
                                ' Splitting on both LF and CR with empty entries removed turns
                                ' CRLF-separated text into one element per visible line.
                                Dim lineSeparator As Char() = New Char() {ControlChars.Lf, ControlChars.Cr}
                                Dim objCmt As Microsoft.Office.Interop.Excel.Comment = Globals.ThisAddIn.Application.Worksheets.Item(arrFormlocation(0).Replace("=", "").Replace("'", "").ToString()).Range(arrFormlocation(1)).Comment
                                ' Builds a Sheet!Cell address without dollar signs, e.g. Sheet1!B5
                                ' from ='Sheet1' and $B$5, for the lookup of the non-user-defined
                                ' part of the comment.
                                Dim strCellAddress As String = arrFormlocation(0).Replace("=", "").Replace("'", "") & "!" & arrFormlocation(1).Replace("$", "")
                                Dim strSystemComment As String = GetNonUserDefinedComment(objCmt.Text(), strCellAddress, True)
                                Dim strCommentText As String
                                ' When a system part is returned only that text is sliced and
                                ' written back; otherwise the full comment text is used.
                                If strSystemComment <> String.Empty Then
                                    strCommentText = strSystemComment
                                Else
                                    strCommentText = objCmt.Text()
                                End If
                                ' The index is a line position in arrCommentLines, and the four
                                ' lines from it onward are the ones dropped.
                                Dim intStartIndex As Integer = ReplaceCommentStartIndex(strCommentText, strnewform)
                                Dim commentPart1 As String = Nothing
                                Dim commentPart2 As String = Nothing
                                Dim arrCommentLines As String() = strCommentText.Split(lineSeparator, StringSplitOptions.RemoveEmptyEntries)

                                If intStartIndex = 0 Then 'Comment is Last and all heading is listed in the Part 1
                                    commentPart1 = String.Join(Environment.NewLine, arrCommentLines, 4, arrCommentLines.Length - 4)
                                ElseIf intStartIndex + 4 = arrCommentLines.Length Then   'Comment is first & all heading is in Part 2
                                    commentPart1 = String.Join(Environment.NewLine, arrCommentLines, 0, intStartIndex)
                                Else
                                    commentPart1 = String.Join(Environment.NewLine, arrCommentLines, 0, intStartIndex)
                                    commentPart2 = String.Join(Environment.NewLine, arrCommentLines, intStartIndex + 4, arrCommentLines.Length - (intStartIndex + 4))
                                End If
                                ' The old comment is deleted before anything is written back,
                                ' whatever the slicing produced.
                                Globals.ThisAddIn.Application.Worksheets.Item(arrFormlocation(0).Replace("=", "").Replace("'", "").ToString()).Range(arrFormlocation(1)).Comment.Delete()

                                ' If nothing remains, e.g. the comment held only this one block,
                                ' the cell is left with no comment.
                                If (Not commentPart1 Is Nothing AndAlso commentPart1 <> "") Then


                                    If commentPart2 Is Nothing Then
                                        Globals.ThisAddIn.Application.Worksheets.Item(arrFormlocation(0).Replace("=", "").Replace("'", "").ToString()).Range(arrFormlocation(1)).AddComment(commentPart1)
                                    Else
                                        ' Rejoining the parts with a CRLF closes the gap left by
                                        ' the removed block.
                                        Globals.ThisAddIn.Application.Worksheets.Item(arrFormlocation(0).Replace("=", "").Replace("'", "").ToString()).Range(arrFormlocation(1)).AddComment(commentPart1 & vbCrLf & commentPart2)
                                    End If

                                End If
                            End If
                            ' Called on this path whether or not the cell had a comment to
                            ' rebuild.
                            Dim objcom As New CommonFunction
                            objcom.FormatComments(arrFormlocation(0).Replace("=", "").Replace("'", "").ToString(), arrFormlocation(1))
                        End If
                    Else
                        ' Same checked and unchecked split as the first match, but amounts now
                        ' accumulate on the running total.
                        If form.checked Then
                            ' Example: matching checked fields of 100 and 50 and an unchecked one
                            ' of 30 give 100 + 50 - 30 = 120 in any order, since a first unchecked
                            ' match sets -30 and the rest add to it.
                            val = val + field.amount
                            Dim arrformname As String() = form.FormName.Split("|")
                            Dim arrFormlocation() As String = FormulaLocation.Split("|")
                            Dim strnewform As String
                            Dim strCriteria As String = "ApplicationFileID= '" & field.ApplicationFileID & "'"
                            Dim result As DataRow()
                            result = dstemplateinfo.Tables(GalleVikTables.ApplicationFiles).Select(strCriteria)
                            ' The block text and the append rules are the same as in the
                            ' first-match branch.
                            strnewform = "Value: " & field.amount & vbCrLf & "File: " & result(0)("FileName").ToString() & ", PageNo: " & field.FilePageNo & vbCrLf & "Form Type: " & arrformname(1) & vbCrLf & field.Namerange
                            If Globals.ThisAddIn.Application.Worksheets.Item(arrFormlocation(0).Replace("=", "").Replace("'", "").ToString()).Range(arrFormlocation(1)).Comment IsNot Nothing Then
                                Dim objCmt As Microsoft.Office.Interop.Excel.Comment = Globals.ThisAddIn.Application.Worksheets.Item(arrFormlocation(0).Replace("=", "").Replace("'", "").ToString()).Range(arrFormlocation(1)).Comment
                                Dim strexisting As String = objCmt.Text()

                                Globals.ThisAddIn.Application.Worksheets.Item(arrFormlocation(0).Replace("=", "").Replace("'", "").ToString()).Range(arrFormlocation(1)).Comment.Delete()
                                Globals.ThisAddIn.Application.Worksheets.Item(arrFormlocation(0).Replace("=", "").Replace("'", "").ToString()).Range(arrFormlocation(1)).AddComment(strexisting & vbCrLf & strnewform)
                            Else
                                Globals.ThisAddIn.Application.Worksheets.Item(arrFormlocation(0).Replace("=", "").Replace("'", "").ToString()).Range(arrFormlocation(1)).AddComment(strnewform)

                            End If
                            Dim objcom As New CommonFunction
                            objcom.FormatComments(arrFormlocation(0).Replace("=", "").Replace("'", "").ToString(), arrFormlocation(1))
                        Else
                            val = val - field.amount
                            Dim arrFormlocation() As String = FormulaLocation.Split("|")
                            Dim arrformname As String() = form.FormName.Split("|")
                            Dim strnewform As String
                            Dim strCriteria As String = "ApplicationFileID= '" & field.ApplicationFileID & "'"
                            Dim result As DataRow()
                            result = dstemplateinfo.Tables(GalleVikTables.ApplicationFiles).Select(strCriteria)
                            strnewform = "Value: " & field.amount & vbCrLf & "File: " & result(0)("FileName").ToString() & ", PageNo: " & field.FilePageNo & vbCrLf & "Form Type: " & arrformname(1) & vbCrLf & field.Namerange
                            If Globals.ThisAddIn.Application.Worksheets.Item(arrFormlocation(0).Replace("=", "").Replace("'", "").ToString()).Range(arrFormlocation(1)).Comment IsNot Nothing Then
                                Dim lineSeparator As Char() = New Char() {ControlChars.Lf, ControlChars.Cr}
                                Dim objCmt As Microsoft.Office.Interop.Excel.Comment = Globals.ThisAddIn.Application.Worksheets.Item(arrFormlocation(0).Replace("=", "").Replace("'", "").ToString()).Range(arrFormlocation(1)).Comment
                                Dim strCellAddress As String = arrFormlocation(0).Replace("=", "").Replace("'", "") & "!" & arrFormlocation(1).Replace("$", "")
                                Dim strSystemComment As String = GetNonUserDefinedComment(objCmt.Text(), strCellAddress, True)
                                Dim strCommentText As String
                                If strSystemComment <> String.Empty Then
                                    strCommentText = strSystemComment
                                Else
                                    strCommentText = objCmt.Text()
                                End If
                                ' The same four-line slicing as the first-match removal applies,
                                ' so the index must fall on a block start for the cut to land on
                                ' block boundaries.
                                Dim intStartIndex As Integer = ReplaceCommentStartIndex(strCommentText, strnewform)
                                Dim commentPart1 As String = Nothing
                                Dim commentPart2 As String = Nothing
                                Dim arrCommentLines As String() = strCommentText.Split(lineSeparator, StringSplitOptions.RemoveEmptyEntries)

                                If intStartIndex = 0 Then 'Comment is Last and all heading is listed in the Part 1
                                    commentPart1 = String.Join(Environment.NewLine, arrCommentLines, 4, arrCommentLines.Length - 4)
                                ElseIf intStartIndex + 4 = arrCommentLines.Length Then   'Comment is first & all heading is in Part 2
                                    commentPart1 = String.Join(Environment.NewLine, arrCommentLines, 0, intStartIndex)
                                Else
                                    commentPart1 = String.Join(Environment.NewLine, arrCommentLines, 0, intStartIndex)
                                    commentPart2 = String.Join(Environment.NewLine, arrCommentLines, intStartIndex + 4, arrCommentLines.Length - (intStartIndex + 4))
                                End If
                                Globals.ThisAddIn.Application.Worksheets.Item(arrFormlocation(0).Replace("=", "").Replace("'", "").ToString()).Range(arrFormlocation(1)).Comment.Delete()

                                ' An empty part 1 leaves the cell without a comment, as in the
                                ' first-match removal.
                                If (Not commentPart1 Is Nothing AndAlso commentPart1 <> "") Then


                                    If commentPart2 Is Nothing Then
                                        Globals.ThisAddIn.Application.Worksheets.Item(arrFormlocation(0).Replace("=", "").Replace("'", "").ToString()).Range(arrFormlocation(1)).AddComment(commentPart1)
                                    Else
                                        Globals.ThisAddIn.Application.Worksheets.Item(arrFormlocation(0).Replace("=", "").Replace("'", "").ToString()).Range(arrFormlocation(1)).AddComment(commentPart1 & vbCrLf & commentPart2)
                                    End If

                                End If
                            End If
                            Dim objcom As New CommonFunction
                            objcom.FormatComments(arrFormlocation(0).Replace("=", "").Replace("'", "").ToString(), arrFormlocation(1))
                        End If
                    End If
                End If
            Next

        Next
        ' The net of all matching fields across all forms, positive for checked forms and negative
        ' for unchecked ones.
        Return val
    End Function
#End Region
#End Region
End Class
