' Writes formula text from dctDataFormula1 into worksheet ranges named "LBF_" plus each key,
' either replacing the formula (NewFormulaOutput) or adding to it (FormulaOutput).
' UpdateRepetableGroups runs three repeatable-group steps in a fixed order.
' AddDeleteRepetableGroupData walks each FaxForm in dctadddeleteRepeteableFaxForm. It builds a
' "LB_FC_" name for every field. For a checked field it writes the field's amount and a comment
' into each named range containing that name. For an unchecked field it blanks the value and
' removes the comments.
Imports AlriDorNew
Imports Add_Ins_Helper
Partial Public Class FrmView
    Inherits System.Windows.Forms.Form
    Private Sub NewFormulaOutput()
        For Each dctItem As KeyValuePair(Of String, String) In dctDataFormula1
            ' The Try sits inside the key loop, so a failing key is logged and shown, and the loop
            ' moves on to the next key.
            Try
                For Each resultName As Microsoft.Office.Interop.Excel.Name In Globals.ThisAddIn.Application.Names
                    ' Only the name "LBF_" & key, workbook-level or sheet-scoped, is written.
                    If resultName.Name = "LBF_" & dctItem.Key OrElse resultName.Name.EndsWith("!LBF_" & dctItem.Key) Then
                        ' RefersToLocal is like "='Sheet 1'!$B$4"; splitting on "!" and stripping
                        ' "=" and quotes leaves "Sheet 1", the worksheet used to resolve the name.
                        Dim currentNameSplited As String() = resultName.RefersToLocal.ToString().Split("!"c)
                        currentNameSplited(0) = currentNameSplited(0).Replace("=", "")
                        currentNameSplited(0) = currentNameSplited(0).Replace("'", "")
                        Globals.ThisAddIn.Application.Worksheets(currentNameSplited(0)).Range("LBF_" & dctItem.Key).Formula = dctItem.Value
                    End If
                Next
            Catch ex As Exception
                CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
                MsgBox(ex.Message.ToString)
            End Try
        Next
    End Sub
    Private Sub FormulaOutput()
        For Each dctItem As KeyValuePair(Of String, String) In dctDataFormula1
            Try
                For Each resultName As Microsoft.Office.Interop.Excel.Name In Globals.ThisAddIn.Application.Names
                    ' Both the workbook-level name and any sheet-scoped "Sheet!LBF_key" match, so
                    ' each matching name triggers the append below.
                    If resultName.Name = "LBF_" & dctItem.Key OrElse resultName.Name.EndsWith("!LBF_" & dctItem.Key) Then
                        Dim currentNameSplited As String() = resultName.RefersToLocal.ToString().Split("!"c)
                        currentNameSplited(0) = currentNameSplited(0).Replace("=", "")
                        currentNameSplited(0) = currentNameSplited(0).Replace("'", "")
                        ' The current formula is read before anything is written, because the
                        ' append builds on it.
                        Dim formula As String = Globals.ThisAddIn.Application.Worksheets(currentNameSplited(0)).Range("LBF_" & dctItem.Key).Formula.ToString
                        ' Each "=" in the dictionary value becomes "+", so an existing "=A1" plus
                        ' "=B2" gives the text "=A1+B2".
                        Globals.ThisAddIn.Application.Worksheets(currentNameSplited(0)).Range("LBF_" & dctItem.Key).value = formula & dctItem.Value.Replace("=", "+")
                        ' TrimStart drops the leading "=" and "= " is prefixed again, so the
                        ' example above is stored as the formula "= A1+B2".
                        Globals.ThisAddIn.Application.Worksheets(currentNameSplited(0)).Range("LBF_" & dctItem.Key).Formula = "= " & (formula & dctItem.Value.Replace("=", "+")).TrimStart("="c)
                    End If
                Next
            Catch ex As Exception
                CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
                MsgBox(ex.Message.ToString)
            End Try
        Next
    End Sub
    Private Sub UpdateRepetableGroups()
        Try

            ' The steps run in this order. An exception in one skips the remaining steps and is
            ' logged and shown once.
            AddDeleteRepetableGroupData()
            AddDeleteRepetableFormula()
            AppendClearRepetableGroupData()
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub
#Region "Delete Repetable Groups Form"

    Private Sub AddDeleteRepetableGroupData()
        Dim kvp As KeyValuePair(Of Add_Ins_Helper.FaxForm, Integer)
        Dim curFaxForm As Add_Ins_Helper.FaxForm
        Dim OrYr As String
        Dim cmName, commentstr As String
        For Each kvp In dctadddeleteRepeteableFaxForm
            curFaxForm = New FaxForm
            curFaxForm = kvp.Key
            ' The ".CY" or ".PY" suffix from OriginalYr is part of every field's name, so the same
            ' fax code maps to different ranges per tax year.
            If curFaxForm.OriginalYr = FaxForm.TaxYearTypeEnum.Preparer_year Then
                OrYr = ".CY"
            Else
                OrYr = ".PY"
            End If
            ' Runs once per form, before any of that form's fields are written.
            clearAppendRange(curFaxForm.LinkFaxFormid & "_" & curFaxForm.ApplicationFaxFormId)
            For Each FFfield As Add_Ins_Helper.FaxFormField In curFaxForm.arrobjfields
                ' For example, FaxCode "W2", preparer year and ApplicationFaxFormId 7 give
                ' "LB_FC_W2.CY_7".
                cmName = "LB_FC_" & FFfield.FaxCode & OrYr & "_" & curFaxForm.ApplicationFaxFormId
                cmName = cmName.Trim
                Try
                    If FFfield.checked Then
                        ' FormName must contain a "|"; the segment after the first one is passed
                        ' to GetDataComment.
                        Dim strFFName As String() = curFaxForm.FormName.Split("|"c)
                        For Each nm As Microsoft.Office.Interop.Excel.Name In Globals.ThisAddIn.Application.Names
                            ' Contains rather than equality, so sheet-scoped names such as
                            ' "Sheet1!LB_FC_W2.CY_7" also match.
                            If nm.Name.Contains(cmName) Then
                                Globals.ThisAddIn.Application.Range(nm.Name).Value = FFfield.amount
                                ' The final argument is True only for DataType 2 fields whose
                                ' target cell has a percent number format.
                                If FFfield.DataType = 2 AndAlso Globals.ThisAddIn.Application.Range(nm.Name).NumberFormat.ToString.Contains("%") Then
                                    commentstr = GetDataComment(FFfield.ApplicationFileID, FFfield.amount, FFfield.FilePageNo, strFFName(1), FFfield.Namerange, True)
                                Else
                                    commentstr = GetDataComment(FFfield.ApplicationFileID, FFfield.amount, FFfield.FilePageNo, strFFName(1), FFfield.Namerange, False)
                                End If


                                ' Excel's AddComment fails on a cell that already has a comment,
                                ' so an existing comment is read, deleted and re-added with the
                                ' new text appended.
                                If Globals.ThisAddIn.Application.Range(nm.Name).Comment IsNot Nothing Then
                                    If FFfield.DataType = 1 Or FFfield.DataType = 2 Then
                                        Dim c As Microsoft.Office.Interop.Excel.Comment
                                        c = Globals.ThisAddIn.Application.Range(nm.Name).Comment
                                        Dim strtext As String = c.Text()
                                        Globals.ThisAddIn.Application.Range(nm.Name).Comment.Delete()
                                        Globals.ThisAddIn.Application.Range(nm.Name).AddComment(strtext & vbNewLine & commentstr)
                                    Else
                                        Dim c As Microsoft.Office.Interop.Excel.Comment
                                        c = Globals.ThisAddIn.Application.Range(nm.Name).Comment
                                        Dim strtext As String = c.Text()
                                        ' The address is the name's RefersTo with "=", quotes and
                                        ' "$" removed, e.g. "='Sheet 1'!$B$4" becomes "Sheet
                                        ' 1!B4".
                                        Dim strAddress As String = nm.RefersTo.ToString.Replace("=", "").Replace("'", "").Replace("$", "")
                                        Dim iCommentMatch As Integer = GetUserDefinedCommentindex(strtext, strAddress)
                                        If iCommentMatch = -1 Then
                                            Globals.ThisAddIn.Application.Range(nm.Name).Comment.Delete()
                                            Globals.ThisAddIn.Application.Range(nm.Name).AddComment(strtext & vbNewLine & commentstr)
                                        End If
                                    End If
                                Else
                                    Globals.ThisAddIn.Application.Range(nm.Name).AddComment(commentstr)
                                End If
                                ' Comment text is set to Calibri 11, not bold, automatic color,
                                ' and auto-sized to fit.
                                If Globals.ThisAddIn.Application.Range(nm.Name).Comment IsNot Nothing Then
                                    With Globals.ThisAddIn.Application.Range(nm.Name).Comment
                                        With .Shape.TextFrame.Characters.Font
                                            .Name = "Calibri"
                                            .Size = 11
                                            .Bold = False
                                            .ColorIndex = 0
                                        End With
                                        .Shape.TextFrame.AutoSize = True
                                        ' Wide comments are reshaped to width 200 with the same
                                        ' area: 400 by 50 (area 20000) becomes 200 by 100.
                                        If .Shape.Width > 300 Then
                                            Dim area As Long = .Shape.Width * .Shape.Height
                                            .Shape.Width = 200
                                            .Shape.Height = area / 200
                                        End If
                                    End With
                                End If
                            End If
                        Next
                    Else
                        ' Unchecked fields clear every matching range's value.
                        For Each nm As Microsoft.Office.Interop.Excel.Name In Globals.ThisAddIn.Application.Names
                            If nm.Name.Contains(cmName) Then
                                Globals.ThisAddIn.Application.Range(nm.Name).Value = ""
                                If Globals.ThisAddIn.Application.Range(nm.Name).Comment IsNot Nothing Then
                                    Dim c As Microsoft.Office.Interop.Excel.Comment
                                    c = Globals.ThisAddIn.Application.Range(nm.Name).Comment
                                    Dim strtext As String = c.Text()
                                    Dim strAddress As String = nm.RefersTo.ToString.Replace("=", "").Replace("'", "").Replace("$", "")
                                    Dim commentadd As String = GetNonUserDefinedComment(strtext, strAddress, True)
                                    ' All comments on the cell are cleared.
                                    Globals.ThisAddIn.Application.Range(nm.Name).ClearComments()
                                End If
                            End If
                        Next
                    End If
                Catch ex As Exception

                End Try
            Next
        Next
    End Sub
#End Region
End Class
