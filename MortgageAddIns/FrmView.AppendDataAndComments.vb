' Writes field amounts into workbook named ranges, handles cell comments made of four-line blocks
' whose first line is "Value : n", and rebuilds stored formulas by putting computed values in
' place of cell references. AddappendData walks dctAddAppendData and updates matching names. The
' comment helpers split text on CR/LF with empty lines dropped, so block arithmetic counts only
' non-blank lines. GetNonUserDefinedComment stores the lines above the first "Value" line in
' dctUserDefinedComment, keyed "Sheet!Address", and SetUserDefinedComments later writes them back.
' FilterDataFormula fills dctDataFormula1 for each form and then calls NewFormulaOutput.
Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Imports System.Net.Mail
Imports Microsoft.Office.Core
Imports System.Runtime.InteropServices.Marshal
Imports System
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.FileIO
Imports JaldaTro
Imports GalleVik_ExcelBookMarkReader
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Xml.XPath
Imports ExcelFormulaParser
Imports System.Data
Imports System.Data.DataTableExtensions
Imports Telerik.WinControls.UI
Imports ADODB
Imports Model
Imports System.Collections.Generic
Imports Add_Ins_Helper
Partial Public Class FrmView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' For each form and suffix pair, every field builds the key "LB_FC_" &amp; FaxCode &amp;
    ''' suffix and scans all workbook names containing it. Checked fields add their amount to the
    ''' cell and unchecked fields clear it. An error on one field is swallowed so the remaining
    ''' fields still run.
    ''' </summary>
    Private Sub AddappendData()
        Try
            For Each FX In dctAddAppendData
                Dim currentForm As New FaxForm
                currentForm = FX.Key
                For Each FXFields In currentForm.arrobjfields
                    Dim Key As String = "LB_FC_" & FXFields.FaxCode & FX.Value
                    Try
                        For Each fnames As Excel.Name In Globals.ThisAddIn.Application.Names
                            If fnames.Name.Contains(Key) Then
                                Dim strcellref As String() = fnames.Name.ToString.Split("_")
                                ' "LB_FC_A1X" splits into three parts and is processed;
                                ' "LB_FC_A1X_2" gives four parts and is skipped, as is any key
                                ' whose code or suffix holds an underscore.
                                If strcellref.Length = 3 Then
                                    If FXFields.checked Then
                                        If Globals.ThisAddIn.Application.Range(fnames.Name).Value IsNot Nothing Then
                                            ''viewing repetable and add append data modify on 20120905
                                            Try
                                                ' If the cell holds 5 and the amount is 3, the cell
                                                ' becomes 8. If it holds text such as "abc", the
                                                ' addition throws and the handler below writes
                                                ' "abc3" instead.
                                                Dim existingvalue As Integer = FXFields.amount + Globals.ThisAddIn.Application.Range(fnames.Name).Value
                                                Globals.ThisAddIn.Application.Range(fnames.Name).Value = Globals.ThisAddIn.Application.Range(fnames.Name).Value + FXFields.amount
                                            Catch ex As Exception
                                                Globals.ThisAddIn.Application.Range(fnames.Name).Value = Globals.ThisAddIn.Application.Range(fnames.Name).Value & FXFields.amount
                                            End Try
                                            ''end of changes

                                        Else
                                            Globals.ThisAddIn.Application.Range(fnames.Name).Value = FXFields.amount
                                        End If
                                    Else
                                        Globals.ThisAddIn.Application.Range(fnames.Name).Value = ""
                                    End If
                                End If
                            End If
                        Next
                    Catch ex As Exception

                    End Try
                Next
            Next

        Catch ex As Exception
            ' Failures outside the per-field handler are logged and then rethrown to the caller.
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Sums the "Value" line of each complete four-line block and returns "Value : total=a+b". For
    ''' example, blocks starting "Value : 10" and "Value : 5" give "Value : 15=10+5". A single block
    ''' gives "". If a value is not numeric, the error is logged and the function returns Nothing.
    ''' </summary>
    Private Function FirstLineOfComment(ByVal Comment As String) As String
        Dim TotalsComment As String
        Try
            Dim CommentRowCount As Integer
            Dim CommentArray() As String = Comment.Split(New Char() {CType(vbLf, Char), CType(vbCr, Char)}, StringSplitOptions.RemoveEmptyEntries)
            ' "\" drops any partial block of four lines, so 8 lines give 2 entries
            ' and 10 lines give 2.
            CommentRowCount = CommentArray.Length \ 4
            Dim total As Double = 0
            Dim formula As String
            Dim numericvalue As String
            For i = 0 To CommentRowCount - 1
                numericvalue = CommentArray(i * 4).Replace("Value", "").Replace(":", "").Replace(" ", "")
                total = total + Convert.ToDouble(numericvalue)
                If i = 0 Then
                    formula = numericvalue
                Else
                    formula = formula & "+" & numericvalue
                End If

            Next
            If CommentRowCount = 1 Then
                TotalsComment = ""
            Else
                TotalsComment = "Value : " & total & "=" & formula
            End If
            Return TotalsComment
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
        End Try
    End Function
    ''' <summary>
    ''' Like the one-argument overload, but newvalue is added to the total and appended as the last
    ''' term. The string is built even for a single block: "Value : 10" with newvalue 5 gives "Value
    ''' : 15=10+5". With no blocks it gives "Value : 5=+5".
    ''' </summary>
    Private Function FirstLineOfComment(ByVal Comment As String, ByVal newvalue As Double) As String
        Dim TotalsComment As String
        Try
            Dim CommentRowCount As Integer
            Dim CommentArray() As String = Comment.Split(New Char() {CType(vbLf, Char), CType(vbCr, Char)}, StringSplitOptions.RemoveEmptyEntries)
            CommentRowCount = CommentArray.Length \ 4
            Dim total As Double = 0
            Dim formula As String
            Dim numericvalue As String
            total = total + newvalue
            For i = 0 To CommentRowCount - 1
                numericvalue = CommentArray(i * 4).Replace("Value", "").Replace(":", "").Replace(" ", "")
                total = total + Convert.ToDouble(numericvalue)
                If i = 0 Then
                    formula = numericvalue
                Else

                    formula = formula & "+" & numericvalue
                End If

            Next
            formula = formula & "+" & newvalue
            TotalsComment = "Value : " & total & "=" & formula
            Return TotalsComment
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
        End Try
    End Function
    Private Function GetNonUserDefinedComment(ByVal Comment As String, ByVal CommentLoaction As String, ByVal FillUserDefinedCommentRepository As Boolean) As String
        Dim userDefined As String
        Dim CommentArray() As String = Comment.Split(New Char() {CType(vbLf, Char), CType(vbCr, Char)}, StringSplitOptions.RemoveEmptyEntries)

        Dim userCommentStartIndex As Integer = -1

        For i = 0 To CommentArray.Length - 1
            If CommentArray(i).StartsWith("Value") Then
                userCommentStartIndex = i

                Exit For
            End If
        Next

        ' The index stays -1 when no line starts with "Value";
        ' then nothing is returned.
        If userCommentStartIndex <> -1 Then
            ' The VB array bound is the upper index, so the array holds Length - start elements,
            ' which is exactly the tail being copied.
            Dim strUserDefinedComment(CommentArray.Length - (userCommentStartIndex + 1)) As String
            Array.Copy(CommentArray, userCommentStartIndex, strUserDefinedComment, 0, strUserDefinedComment.Length)
            userDefined = String.Join(System.Environment.NewLine, strUserDefinedComment)

            If FillUserDefinedCommentRepository Then
                Dim systemCalcListEndIndex As Integer = userCommentStartIndex - 1

                ' The lines are stored only when at least one line comes before the "Value" line.
                If systemCalcListEndIndex >= 0 Then
                    Dim strSystemCalcList(systemCalcListEndIndex) As String
                    Array.Copy(CommentArray, 0, strSystemCalcList, 0, strSystemCalcList.Length)
                    UserDefinedCommentRepository(CommentLoaction, String.Join(System.Environment.NewLine, strSystemCalcList))
                End If
            End If
        Else
            userDefined = String.Empty
        End If

        Return userDefined
    End Function
    ''' <summary>
    ''' Uses the same scan as GetNonUserDefinedComment but returns only the index of the first
    ''' "Value" line, or -1 when there is none.
    ''' </summary>
    Private Function GetUserDefinedCommentindex(ByVal Comment As String, ByVal CommentLoaction As String) As Integer
        Dim CommentArray() As String = Comment.Split(New Char() {CType(vbLf, Char), CType(vbCr, Char)}, StringSplitOptions.RemoveEmptyEntries)

        Dim userCommentIndex As Integer = -1
        For i = 0 To CommentArray.Length - 1
            If CommentArray(i).StartsWith("Value") Then
                userCommentIndex = CType(i, Integer)
                Exit For
            End If
        Next

        Return userCommentIndex
    End Function
    ''' <summary>
    ''' The first comment stored for a location wins, and later calls for the same key are ignored.
    ''' </summary>
    Private Function UserDefinedCommentRepository(ByVal CommentLocation As String, ByVal Comment As String)
        Try
            If Not dctUserDefinedComment.ContainsKey(CommentLocation) Then dctUserDefinedComment.Add(CommentLocation, Comment)
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Each key is split on "!" into sheet name and cell address. The stored text goes on top, with
    ''' any comment already on the cell kept below it. Each cell is then passed to
    ''' CommonFunction.FormatComments.
    ''' </summary>
    Private Sub SetUserDefinedComments()
        Try
            For Each SheetCommentaddress In dctUserDefinedComment
                Dim strcellref() As String = SheetCommentaddress.Key.Split("!")

                Dim objComment = Globals.ThisAddIn.Application.Worksheets(strcellref(0)).Range(strcellref(1))

                If objComment.Comment IsNot Nothing Then
                    Dim existingComments As Excel.Comment
                    existingComments = Globals.ThisAddIn.Application.Worksheets(strcellref(0)).Range(strcellref(1)).Comment
                    Dim ExistingCommenttext As String = existingComments.Text

                    ' Excel's AddComment fails on a cell that already has a comment, so the old
                    ' one is read, deleted and re-created with the merged text.
                    Globals.ThisAddIn.Application.Worksheets(strcellref(0)).Range(strcellref(1)).Comment.delete()

                    Globals.ThisAddIn.Application.Worksheets(strcellref(0)).Range(strcellref(1)).AddComment(SheetCommentaddress.Value & vbCrLf & ExistingCommenttext)

                Else
                    Globals.ThisAddIn.Application.Worksheets(strcellref(0)).Range(strcellref(1)).AddComment(SheetCommentaddress.Value)

                End If
                Dim c As New CommonFunction
                c.FormatComments(strcellref(0), strcellref(1))

            Next
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Looks for the four-line block whose lines equal ReplaceComment's lines and returns the index
    ''' of its first line, i * 4. A match on the third block returns 8. When no block matches, the
    ''' function ends without Return and yields the Integer default 0.
    ''' </summary>
    Public Function ReplaceCommentStartIndex(ByVal OriginalComment As String, ByVal ReplaceComment As String) As Integer


        Dim ReplaceComentActualIndex As Integer

        Dim CommentArray() As String = OriginalComment.Split(New Char() {CType(vbLf, Char), CType(vbCr, Char)}, StringSplitOptions.RemoveEmptyEntries)
        Dim ReplaceCommentArray() As String = ReplaceComment.Split(New Char() {CType(vbLf, Char), CType(vbCr, Char)}, StringSplitOptions.RemoveEmptyEntries)
        ' Only complete blocks are examined, which keeps the four-line window in IsCommentExists
        ' inside the array.
        Dim CommentRowCount As Integer = CommentArray.Length \ 4

        For i = 0 To CommentRowCount - 1
            If IsCommentExists(CommentArray, i, ReplaceCommentArray) Then

                ReplaceComentActualIndex = i * 4
                Return ReplaceComentActualIndex
            End If
        Next

    End Function
    ''' <summary>
    ''' Joins the four lines that start at line startindex * 4 and compares them, as text, with
    ''' ReplaceComment joined the same way. Blank lines have already been removed from both. The
    ''' caller must keep startindex * 4 + 4 within the array.
    ''' </summary>
    Public Function IsCommentExists(ByVal OriginalComment() As String, ByVal startindex As Integer, ByVal ReplaceComment() As String) As Boolean
        Dim SplitOriginalComment As String

        SplitOriginalComment = String.Join(System.Environment.NewLine, OriginalComment, startindex * 4, 4)

        Dim cmt As String = String.Join(System.Environment.NewLine, ReplaceComment)
        If SplitOriginalComment = cmt Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Errors from formula rebuilding are logged and shown to the user rather than rethrown.
    ''' </summary>
    Private Sub WriteDataFormula()
        Try
            FilterDataFormula()
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try


    End Sub
    ''' <summary>
    ''' For each form in dctAddDeleteData, rows from table 2 are chosen by form code and year. Each
    ''' row's CellData reference is replaced in its formula by a computed value, NewFormulaOutput is
    ''' called, and the dictionary is cleared before the next form.
    ''' </summary>
    Private Sub FilterDataFormula()
        For Each kvp In dctAddDeleteData
            Dim fxform As New FaxForm
            Dim yr As String
            fxform = kvp.Key
            If fxform.OriginalYr = FaxForm.TaxYearTypeEnum.CY Then
                yr = "CY"
            Else
                yr = "PY"
            End If
            ' The form code is the first two dot-separated parts of the first field's code, so
            ' "A.B.C" becomes "A.B". A code with no dot throws here.
            Dim strfform As String = fxform.arrobjfields.Item(0).FaxCode

            Dim strformcode() As String = strfform.Split(New Char() {CChar(".")})
            Dim frmform As String = strformcode(0) & "." & strformcode(1)
            Dim selectquery As String = "FaxForm = '" & frmform & "' And Yr = '" & yr & "'"
            Dim dt() As DataRow = dsApplictionRepetableGroupData.Tables(2).Select(selectquery)
            If dt.Length <> 0 Then
                Dim frmId As Integer
                Dim value As Decimal
                Dim originalformula As String
                Dim regformula As String
                For Each dr As DataRow In dt

                    frmId = dr("FormulaID")
                    If fxform.checked Then
                        ' Unchecked forms still call FormulaDatavalue, but their value is then
                        ' forced to 0.
                        value = FormulaDatavalue(fxform, dr("CellData"), dr("SheetName") & "|" & dr("CellAddress"))
                    Else
                        value = FormulaDatavalue(fxform, dr("CellData"), dr("SheetName") & "|" & dr("CellAddress"))
                        value = "0"
                    End If

                    ' Rows that share a FormulaID build on the already substituted formula. For
                    ' "X1+X2", row X1 with 4 gives "4+X2", and then row X2 with 3 gives "4+3".
                    If Not dctDataFormula1.ContainsKey(frmId) Then
                        originalformula = dr("Formula")
                    Else
                        originalformula = dctDataFormula1.Item(frmId)
                    End If
                    regformula = dr("CellData").ToString.Trim.Replace(" ", "")
                    Dim Replaceformula As String = originalformula.Replace(regformula, value)

                    ' Remove-then-Add overwrites the entry, because Dictionary.Add throws on a
                    ' duplicate key.
                    If dctDataFormula1.ContainsKey(frmId) Then
                        dctDataFormula1.Remove(frmId)
                    End If
                    dctDataFormula1.Add(frmId, Replaceformula)
                Next
                NewFormulaOutput()
                ' Clearing the dictionary makes the next form start again from the formulas in the
                ' table rows.
                dctDataFormula1.Clear()
            End If

        Next

    End Sub


End Class
