' Computes the value of a worksheet cell reference of the form LB("code.CY") or LB("code.PY") by
' summing the amounts of the fax form's fields whose code and tax year produce that exact text.
' The sum is positive when the form is checked and negative when it is not. Each matching field
' also updates the Excel comment on the formula cell named by FormulaLocation. A checked form
' appends a new entry built by GetDataComment. An unchecked form cuts that entry back out of the
' existing comment, and CommonFunction.FormatComments then restyles the cell's comment.
Imports Add_Ins_Helper
Imports AlriDorNew
Imports O2S.Components.PDF4NET.PDFFile
Imports libpdfNET
Imports libpdfNET.PDFFile
Imports O2S.Components.PDF4NET
Imports O2S.Components.PDF4NET.IO
Imports O2S.Components.PDF4NET.IO.TextExtractor
Imports MortgageAddIns.FrmView
Imports O2S.Components.PDF4NET.Graphics.Fonts
Imports O2S.Components.PDF4NET.Annotations
Imports O2S.Components.PDF4NET.Graphics
Imports O2S.Components.PDF4NET.Forms
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports ExcelFormulaParser
Partial Public Class FrmView
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Walks every field in objfax.arrobjfields, so several fields with the same code and year all
    ''' contribute. FormulaLocation and objfax.FormName are both read as two parts split on "|", and
    ''' index 1 must exist in each or the array access throws. Returns 0 when no field matches.
    ''' </summary>
    Private Function FormulaDatavalue(ByVal objfax As FaxForm, ByVal CellData As String, FormulaLocation As String) As Decimal
        Dim TotalAmnt As Decimal = 0
        For Each Fields As Add_Ins_Helper.FaxFormField In objfax.arrobjfields
            Dim SubPrimFldname As String
            ' The suffix comes from the form's OriginalYr, not from CellData. A form whose
            ' OriginalYr is not CurrentTaxYear can therefore only match .PY references.
            If objfax.OriginalYr = FaxForm.TaxYearTypeEnum.CurrentTaxYear Then
                SubPrimFldname = Fields.FaxCode & ".CY"
            Else
                SubPrimFldname = Fields.FaxCode & ".PY"
            End If
            ' Chr(34) is a double quote, so a FaxCode X on a current-year form becomes LB("X.CY").
            ' The comparison below is an exact, case-sensitive string match against CellData.
            SubPrimFldname = "LB(" & Chr(34).ToString & SubPrimFldname & Chr(34).ToString & ")"
            If SubPrimFldname = CellData Then
                ' The first branch runs whenever the running total is still 0, not only on the
                ' first match. Because it sets amount or -amount, which equals 0 plus or minus
                ' amount, the result is the same as the add and subtract branches. For example,
                ' two checked matches of 100 and 50 give 150, and unchecked they give -150.
                If TotalAmnt = 0 Then
                    If objfax.checked = True Then
                        TotalAmnt = Fields.amount 'Change Done for Tfs id 67229
                        ' The sheet is the part of FormulaLocation before "|" with every "=" and
                        ' "'" removed, and the range is the part after it. For example, ='Sheet
                        ' 1'|$B$4 addresses $B$4 on Sheet 1. The second "|" part of FormName is
                        ' passed to GetDataComment.
                        Dim FileName() As String = objfax.FormName.Split("|")
                        Dim CellArr() As String = FormulaLocation.Split("|")
                        Dim Comment As String
                        ' The last GetDataComment argument is True only when the field's DataType
                        ' is 2 and the target cell's number format contains a percent sign. In
                        ' every other case it is False.
                        If Fields.DataType = 2 AndAlso Globals.ThisAddIn.Application.Worksheets(CellArr(0).Replace("=", "").Replace("'", "")).Range(CellArr(1)).NumberFormat.ToString().Contains("%") Then
                            Comment = GetDataComment(Fields.ApplicationFileID, Fields.amount, Fields.FilePageNo, FileName(1), Fields.Namerange, True)
                        Else
                            Comment = GetDataComment(Fields.ApplicationFileID, Fields.amount, Fields.FilePageNo, FileName(1), Fields.Namerange, False)
                        End If
                        ' Excel's Range.AddComment fails on a cell that already has a comment. The
                        ' old text is therefore read, the comment deleted, and a new one added
                        ' with the old text, a line break and then the new entry.
                        If (Not Globals.ThisAddIn.Application.Worksheets(CellArr(0).Replace("=", "").Replace("'", "")).Range(CellArr(1)).Comment Is Nothing) Then
                            Dim CellComment As Microsoft.Office.Interop.Excel.Comment
                            CellComment = Globals.ThisAddIn.Application.Worksheets(CellArr(0).Replace("=", "").Replace("'", "")).Range(CellArr(1)).Comment
                            Dim oldComment As String
                            oldComment = CellComment.Text()
                            Globals.ThisAddIn.Application.Worksheets(CellArr(0).Replace("=", "").Replace("'", "")).Range(CellArr(1)).Comment.Delete()
                            Globals.ThisAddIn.Application.Worksheets(CellArr(0).Replace("=", "").Replace("'", "")).Range(CellArr(1)).AddComment(oldComment & vbCrLf & Comment)
                        Else
                            Globals.ThisAddIn.Application.Worksheets(CellArr(0).Replace("=", "").Replace("'", "")).Range(CellArr(1)).AddComment(Comment)
                        End If
                        ' FormatComments runs after every match, whether or not a comment already
                        ' existed.
                        Dim objcf As New CommonFunction
                        objcf.FormatComments(CellArr(0).Replace("=", "").Replace("'", ""), CellArr(1))
                    Else
                        ' An unchecked form subtracts the field's amount. The comment built here
                        ' is not added to the cell; it only serves to locate the matching entry in
                        ' the existing comment so that entry can be removed.
                        TotalAmnt = Fields.amount * -1
                        ' The local names are swapped relative to the checked branch. FileName
                        ' holds the sheet and cell from FormulaLocation, and CellArr holds the
                        ' FormName parts.
                        Dim FileName() As String = FormulaLocation.Split("|")
                        Dim CellArr() As String = objfax.FormName.Split("|")
                        Dim Comment As String
                        If Fields.DataType = 2 AndAlso Globals.ThisAddIn.Application.Worksheets(FileName(0).Replace("=", "").Replace("'", "")).Range(FileName(1)).NumberFormat.ToString().Contains("%") Then
                            Comment = GetDataComment(Fields.ApplicationFileID, Fields.amount, Fields.FilePageNo, CellArr(1), Fields.Namerange, True)
                        Else
                            Comment = GetDataComment(Fields.ApplicationFileID, Fields.amount, Fields.FilePageNo, CellArr(1), Fields.Namerange, False)
                        End If

                        ' Nothing is removed when the cell has no comment. Only FormatComments
                        ' runs in that case.
                        If (Not Globals.ThisAddIn.Application.Worksheets(FileName(0).Replace("=", "").Replace("'", "")).Range(FileName(1)).Comment Is Nothing) Then
                            Dim ReplaceComment As Microsoft.Office.Interop.Excel.Comment
                            Dim separators As Char() = New Char(1) {Chr(10), Chr(13)}
                            ReplaceComment = Globals.ThisAddIn.Application.Worksheets(FileName(0).Replace("=", "").Replace("'", "")).Range(FileName(1)).Comment()
                            Dim cl2 As String
                            Dim cl1 As String
                            Dim CurrentNonUserDefComment As String
                            ' The key passed to GetNonUserDefinedComment is the sheet name, "!",
                            ' and the cell address without "$" signs, e.g. Sheet 1!B4.
                            Dim SheetName As String = FileName(0).Replace("=", "").Replace("'", "") & "!" & FileName(1).Replace("$", "")
                            ' When GetNonUserDefinedComment returns text, only that text (cl1) is
                            ' edited. The rebuilt comment contains only lines taken from cl1.
                            CurrentNonUserDefComment = GetNonUserDefinedComment(ReplaceComment.Text, SheetName, True)
                            If CurrentNonUserDefComment <> String.Empty Then
                                cl1 = CurrentNonUserDefComment
                            Else
                                cl1 = ReplaceComment.Text()
                            End If
                            Dim zcindex As Integer
                            ' ReplaceCommentStartIndex gives the position of the entry to drop.
                            ' That position is used as an index into the non-empty lines of cl1,
                            ' and the four lines starting there are treated as the entry.
                            zcindex = ReplaceCommentStartIndex(cl1, Comment)
                            Dim cl3 As String = Nothing
                            Dim cl4 As String = Nothing
                            ' Splitting on both CR and LF with RemoveEmptyEntries turns each CRLF
                            ' into a single break and discards blank lines. Line positions
                            ' therefore count only non-empty lines.
                            Dim w() As String = cl1.Split(separators, StringSplitOptions.RemoveEmptyEntries)
                            If zcindex = 0 Then
                                cl2 = String.Join(System.Environment.NewLine, w, 4, w.Length - 4)
                            Else
                                If (zcindex + 4 = w.Length) Then
                                    cl2 = String.Join(System.Environment.NewLine, w, 0, zcindex)
                                Else
                                    cl2 = String.Join(System.Environment.NewLine, w, 0, zcindex)
                                    cl3 = (String.Join(System.Environment.NewLine, w, zcindex + 4, w.Length - (zcindex + 4)))
                                End If
                            End If

                            ' The comment is always deleted, and it is re-added only when cl2 has
                            ' text. Removing the sole entry therefore leaves the cell with no
                            ' comment.
                            Globals.ThisAddIn.Application.Worksheets(FileName(0).Replace("=", "").Replace("'", "")).Range(FileName(1)).Comment.Delete()
                            If cl2 IsNot Nothing AndAlso cl2 <> "" Then
                                If cl3 Is Nothing Then
                                    Globals.ThisAddIn.Application.Worksheets(FileName(0).Replace("=", "").Replace("'", "")).Range(FileName(1)).AddComment(cl2)
                                Else
                                    Globals.ThisAddIn.Application.Worksheets(FileName(0).Replace("=", "").Replace("'", "")).Range(FileName(1)).AddComment(cl2 & vbCrLf & cl3)
                                End If
                            End If
                        End If
                        Dim objcf As New CommonFunction
                        objcf.FormatComments(FileName(0).Replace("=", "").Replace("'", ""), FileName(1))
                    End If
                Else
                    ' Later matches on a checked form add to the running total. They append a
                    ' comment the same way as the first match, but here the FormName and
                    ' FormulaLocation parts are held in CellArr and FormulaCell.
                    If objfax.checked = True Then
                        TotalAmnt = TotalAmnt + Fields.amount 'Change Done for Tfs id 67229
                        Dim CellArr() As String = objfax.FormName.Split("|")
                        Dim FormulaCell() As String = FormulaLocation.Split("|")
                        Dim Comment As String
                        If Fields.DataType = 2 AndAlso Globals.ThisAddIn.Application.Worksheets(FormulaCell(0).Replace("=", "").Replace("'", "")).Range(FormulaCell(1)).NumberFormat.ToString().Contains("%") Then
                            Comment = GetDataComment(Fields.ApplicationFileID, Fields.amount, Fields.FilePageNo, CellArr(1), Fields.Namerange, True)
                        Else
                            Comment = GetDataComment(Fields.ApplicationFileID, Fields.amount, Fields.FilePageNo, CellArr(1), Fields.Namerange, False)
                        End If
                        If (Not Globals.ThisAddIn.Application.Worksheets(FormulaCell(0).Replace("=", "").Replace("'", "")).Range(FormulaCell(1)).Comment Is Nothing) Then
                            Dim CellComment As Microsoft.Office.Interop.Excel.Comment
                            CellComment = Globals.ThisAddIn.Application.Worksheets(FormulaCell(0).Replace("=", "").Replace("'", "")).Range(FormulaCell(1)).Comment
                            Dim oldComment As String
                            oldComment = CellComment.Text()
                            Globals.ThisAddIn.Application.Worksheets(FormulaCell(0).Replace("=", "").Replace("'", "")).Range(FormulaCell(1)).Comment.Delete()
                            Globals.ThisAddIn.Application.Worksheets(FormulaCell(0).Replace("=", "").Replace("'", "")).Range(FormulaCell(1)).AddComment(oldComment & vbCrLf & Comment)
                        Else
                            Globals.ThisAddIn.Application.Worksheets(FormulaCell(0).Replace("=", "").Replace("'", "")).Range(FormulaCell(1)).AddComment(Comment)
                        End If
                        Dim objcf As New CommonFunction
                        objcf.FormatComments(FormulaCell(0).Replace("=", "").Replace("'", ""), FormulaCell(1))
                    Else
                        ' Later matches on an unchecked form subtract from the total. They remove
                        ' that field's comment entry with the same four-line cut used for the
                        ' first unchecked match.
                        TotalAmnt = TotalAmnt - Fields.amount
                        Dim FileName() As String = FormulaLocation.Split("|")
                        Dim CellArr() As String = objfax.FormName.Split("|")
                        Dim Comment As String
                        If Fields.DataType = 2 AndAlso Globals.ThisAddIn.Application.Worksheets(FileName(0).Replace("=", "").Replace("'", "")).Range(FileName(1)).NumberFormat.ToString().Contains("%") Then
                            Comment = GetDataComment(Fields.ApplicationFileID, Fields.amount, Fields.FilePageNo, CellArr(1), Fields.Namerange, True)
                        Else
                            Comment = GetDataComment(Fields.ApplicationFileID, Fields.amount, Fields.FilePageNo, CellArr(1), Fields.Namerange, False)
                        End If
                        If (Not Globals.ThisAddIn.Application.Worksheets(FileName(0).Replace("=", "").Replace("'", "")).Range(FileName(1)).Comment Is Nothing) Then

                            Dim ReplaceComment As Microsoft.Office.Interop.Excel.Comment
                            Dim separators As Char() = New Char(1) {Chr(10), Chr(13)}
                            ReplaceComment = Globals.ThisAddIn.Application.Worksheets(FileName(0).Replace("=", "").Replace("'", "")).Range(FileName(1)).Comment()

                            Dim cl2 As String
                            Dim cl1 As String
                            Dim CurrentNonUserDefComment As String
                            Dim SheetName As String = FileName(0).Replace("=", "").Replace("'", "") & "!" & FileName(1).Replace("$", "")
                            CurrentNonUserDefComment = GetNonUserDefinedComment(ReplaceComment.Text, SheetName, True)
                            If CurrentNonUserDefComment <> String.Empty Then
                                cl1 = CurrentNonUserDefComment
                            Else
                                cl1 = ReplaceComment.Text()
                            End If
                            Dim zcindex As Integer
                            zcindex = ReplaceCommentStartIndex(cl1, Comment)
                            Dim cl3 As String = Nothing
                            Dim cl4 As String = Nothing
                            Dim w() As String = cl1.Split(separators, StringSplitOptions.RemoveEmptyEntries)
                            ' As in the first unchecked match, index 0 drops the leading four
                            ' lines and needs at least four lines to be present.
                            If zcindex = 0 Then
                                cl2 = String.Join(System.Environment.NewLine, w, 4, w.Length - 4)
                            Else
                                If (zcindex + 4 = w.Length) Then
                                    cl2 = String.Join(System.Environment.NewLine, w, 0, zcindex)
                                Else
                                    cl2 = String.Join(System.Environment.NewLine, w, 0, zcindex)
                                    cl3 = (String.Join(System.Environment.NewLine, w, zcindex + 4, w.Length - (zcindex + 4)))
                                End If
                            End If

                            ' After deletion, the cell is re-commented only when text remains
                            ' before the removed entry.
                            Globals.ThisAddIn.Application.Worksheets(FileName(0).Replace("=", "").Replace("'", "")).Range(FileName(1)).Comment.Delete()
                            If cl2 IsNot Nothing AndAlso cl2 <> "" Then
                                If cl3 Is Nothing Then
                                    Globals.ThisAddIn.Application.Worksheets(FileName(0).Replace("=", "").Replace("'", "")).Range(FileName(1)).AddComment(cl2)
                                Else
                                    Globals.ThisAddIn.Application.Worksheets(FileName(0).Replace("=", "").Replace("'", "")).Range(FileName(1)).AddComment(cl2 & vbCrLf & cl3)
                                End If
                            End If
                        End If
                        Dim objcf As New CommonFunction
                        objcf.FormatComments(FileName(0).Replace("=", "").Replace("'", ""), FileName(1))
                    End If

                End If
            End If
        Next
        ' The signed sum over all matching fields. It is negative for an unchecked form with
        ' positive amounts.
        Return TotalAmnt
    End Function


End Class
