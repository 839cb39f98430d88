' Keeps worksheet cells named after fax form fields in step with the user's field selections. Each
' routine reads one dictionary, dctAddDeleteData, dctClearData or dctClearAppendData, whose
' entries pair a FaxForm with a suffix string. For every field it builds the text "LB_FC_" plus
' FaxCode plus suffix and scans the workbook names for cells to act on. AddDeleteData adds or
' subtracts each field's amount and then inserts or cuts the source block built by GetDataComment
' in the cell comment. ClearData only subtracts amounts, and ClearappendData blanks the cells of
' checked fields. Each routine logs failures that reach its outer handler and rethrows them.
#Region "References"

Imports System.Data.SqlClient
Imports Microsoft.Office.Tools.Excel
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Tools
Imports System.Runtime.Serialization.Formatters.Binary
Imports Telerik.WinControls.UI
Imports Alchemy.Classes
Imports Telerik.WinControls.Enumerations
Imports Add_Ins_Helper

#End Region

Partial Public Class FrmView
    Inherits System.Windows.Forms.Form

#Region "Common Function"

#End Region

    'This will get the appended source information for the selected fields and add to the corresponding cell comment
    Private Sub AddDeleteData()
        Try
            ' Each entry pairs a form with a suffix string. The suffix goes after the field's
            ' FaxCode to make the name text searched for, so one form can map onto name sets with
            ' different suffixes.
            For Each objFaxForm As KeyValuePair(Of FaxForm, String) In dctAddDeleteData

                ' The instance made by New is overwritten at once, so PFAXs ends up holding the
                ' dictionary key.
                Dim PFAXs As New FaxForm()
                PFAXs = objFaxForm.Key

                For Each objFaxFormFlds As FaxFormField In PFAXs.arrobjfields

                    ' Example: FaxCode "101" with suffix "A" gives "LB_FC_101A". Matching below
                    ' uses Contains, so every workbook name that includes this text is examined,
                    ' not only a name equal to it.
                    Dim strNamerange As String = "LB_FC_" & objFaxFormFlds.FaxCode & objFaxForm.Value
                    ' This Try covers one field's whole scan. A failure inside it, such as a
                    ' FormName with no "|" making strArrayName(1) throw, quietly ends that field
                    ' and moves on to the next. Only errors outside it reach the logging handler
                    ' at the end.
                    Try
                        ' Application.Names returns the names defined in the active workbook, so
                        ' the routine acts on whichever workbook is active when it runs.
                        For Each nm As Name In Globals.ThisAddIn.Application.Names

                            If nm.Name.Contains(strNamerange) Then

                                Dim strArray = nm.Name.ToString().Split("_"c)

                                ' "LB_FC_101A" splits into three parts. A name with any further
                                ' underscore, such as "LB_FC_101A_2", splits into four and is
                                ' skipped, as is any name whose FaxCode or suffix itself contains
                                ' "_".
                                If strArray.Length = 3 Then
                                    ' A checked field adds its amount to the cell and appends a
                                    ' source block to the comment. An unchecked field, in the Else
                                    ' branch further down, subtracts the amount and cuts the
                                    ' matching block back out.
                                    If objFaxFormFlds.checked = True Then

                                        If Globals.ThisAddIn.Application.Range(nm.Name).Value IsNot Nothing Then
                                            Dim dbl As Decimal
                                            ' The sum put into dbl is never used. It throws when
                                            ' the cell holds text that cannot be added to the
                                            ' amount, which sends control to the Catch before the
                                            ' cell is written.
                                            Try
                                                dbl = objFaxFormFlds.amount + Globals.ThisAddIn.Application.Range(nm.Name).Value
                                                Globals.ThisAddIn.Application.Range(nm.Name).Value = Globals.ThisAddIn.Application.Range(nm.Name).Value + objFaxFormFlds.amount
                                            Catch ex As Exception
                                                ' For a text cell the amount is appended as text.
                                                ' For example, "See note" with amount 250 becomes
                                                ' "See note250".
                                                Globals.ThisAddIn.Application.Range(nm.Name).Value = Globals.ThisAddIn.Application.Range(nm.Name).Value & objFaxFormFlds.amount
                                            End Try
                                        Else
                                            ' An empty cell simply takes the amount.
                                            Globals.ThisAddIn.Application.Range(nm.Name).Value = (objFaxFormFlds.amount)
                                        End If

                                        ' FormName must hold at least one "|". Element 1, the text
                                        ' after the first bar, is passed to GetDataComment as the
                                        ' form's name.
                                        Dim strArrayName As String() = PFAXs.FormName.Split("|"c)
                                        Dim strData As String
                                        ' The last argument to GetDataComment is True only for a
                                        ' DataType 2 field whose target cell has a percentage
                                        ' number format.
                                        If objFaxFormFlds.DataType = 2 _
                                        AndAlso Globals.ThisAddIn.Application.Range(nm.Name).NumberFormat.ToString().Contains("%") Then
                                            strData = GetDataComment(objFaxFormFlds.ApplicationFileID, objFaxFormFlds.amount, objFaxFormFlds.FilePageNo, strArrayName(1), objFaxFormFlds.Namerange, True)
                                        Else
                                            strData = GetDataComment(objFaxFormFlds.ApplicationFileID, objFaxFormFlds.amount, objFaxFormFlds.FilePageNo, strArrayName(1), objFaxFormFlds.Namerange, False)
                                        End If

                                        'If data exist then add data to comment
                                        If Globals.ThisAddIn.Application.Range(nm.Name).Comment IsNot Nothing Then
                                            Dim intNewCommentWidth As Double

                                            intNewCommentWidth = Convert.ToDouble(objFaxFormFlds.amount + 2)

                                            Dim objcomment As Comment = Globals.ThisAddIn.Application.Range(nm.Name).Comment
                                            ' RefersTo is a formula such as "='Loan Data'!$B$4".
                                            ' Stripping "=", quotes and "$" gives "Loan Data!B4",
                                            ' which is passed to GetNonUserDefinedComment along
                                            ' with the comment text.
                                            Dim strCellName As String = nm.RefersTo.ToString.Replace("=", "").Replace("'", "").Replace("$", "")

                                            Dim strSystemComment As String = GetNonUserDefinedComment(objcomment.Text, strCellName, True)
                                            Dim strFullCmt As String = objcomment.Text()

                                            ' An empty result keeps the whole existing comment
                                            ' text. The heading from FirstLineOfComment, if there
                                            ' is one, and then the new data block are appended
                                            ' below it.
                                            If strSystemComment = String.Empty Then

                                                Try
                                                    intNewCommentWidth = Convert.ToDouble(objFaxFormFlds.amount + 2)

                                                    Dim strComments As String = FirstLineOfComment(strData)
                                                    Globals.ThisAddIn.Application.Range(nm.Name).Comment.Delete()
                                                    If strComments <> "" Then
                                                        Globals.ThisAddIn.Application.Range(nm.Name).AddComment(strFullCmt & vbNewLine & strComments & vbNewLine & strData)
                                                    Else
                                                        Globals.ThisAddIn.Application.Range(nm.Name).AddComment(strFullCmt & vbNewLine & strData)
                                                    End If

                                                Catch ex As Exception

                                                    ' If the rebuild fails, the comment is reset to the
                                                    ' new data block alone, and everything it held
                                                    ' before is dropped.
                                                    Globals.ThisAddIn.Application.Range(nm.Name).Comment.Delete()
                                                    Globals.ThisAddIn.Application.Range(nm.Name).AddComment(strData)

                                                End Try

                                            Else

                                                Try
                                                    intNewCommentWidth = Convert.ToDouble(objFaxFormFlds.amount + 2)
                                                    ' Splitting on both CR and LF, with empty entries
                                                    ' removed, turns each CRLF pair into one entry per
                                                    ' visible line.
                                                    Dim strArr As String() = strSystemComment.Split((vbLf & vbCr).ToCharArray(), StringSplitOptions.RemoveEmptyEntries)
                                                    Dim val As Integer = strArr.Length Mod 2

                                                    Dim strCommentsWithoutDD As String
                                                    If val = 1 Then
                                                        Dim idx As Integer = strArr.Length - 1
                                                        ' With idx = Length - 1, the upper bound idx - 1
                                                        ' gives exactly Length - 1 slots, one for each line
                                                        ' after the first.
                                                        Dim strArr3(idx - 1) As String
                                                        Array.Copy(strArr, 1, strArr3, 0, strArr3.Length)
                                                        strCommentsWithoutDD = String.Join(Environment.NewLine, strArr3)

                                                        Dim strComments As String
                                                        strComments = FirstLineOfComment(strCommentsWithoutDD, Convert.ToDouble(objFaxFormFlds.amount))
                                                        Globals.ThisAddIn.Application.Range(nm.Name).Comment.Delete()
                                                        ' The rebuilt comment is the new heading, then the
                                                        ' earlier system lines, then the new block. Text
                                                        ' that GetNonUserDefinedComment left out of
                                                        ' strSystemComment is not carried into the new
                                                        ' comment on this path.
                                                        Globals.ThisAddIn.Application.Range(nm.Name).AddComment(strComments + vbNewLine + strCommentsWithoutDD + vbNewLine + strData)

                                                    Else
                                                        Dim idx As Integer = strArr.Length
                                                        Dim strArr3(idx - 1) As String
                                                        Array.Copy(strArr, 0, strArr3, 0, strArr3.Length)
                                                        strCommentsWithoutDD = String.Join(Environment.NewLine, strArr3)

                                                        Dim strComments As String
                                                        strComments = FirstLineOfComment(strCommentsWithoutDD, Convert.ToDouble(objFaxFormFlds.amount))
                                                        Globals.ThisAddIn.Application.Range(nm.Name).Comment.Delete()
                                                        Globals.ThisAddIn.Application.Range(nm.Name).AddComment(strComments + vbNewLine + strCommentsWithoutDD + vbNewLine + strData)

                                                    End If

                                                Catch ex As Exception
                                                    ' On any failure the comment falls back to just the
                                                    ' new data block.
                                                    Globals.ThisAddIn.Application.Range(nm.Name).Comment.Delete()
                                                    Globals.ThisAddIn.Application.Range(nm.Name).AddComment(strData)
                                                End Try

                                            End If  ' Check If Comment contians Only DD..
                                        Else    'Else Cmt is nothing
                                            ' Without an existing comment, the new comment is the
                                            ' optional heading followed by the data block.
                                            Dim intNewCommentWidth As Double

                                            Try
                                                intNewCommentWidth = Convert.ToDouble(objFaxFormFlds.amount + 2)

                                                Dim strComments As String
                                                strComments = FirstLineOfComment(strData)
                                                If strComments <> "" Then
                                                    Globals.ThisAddIn.Application.Range(nm.Name).AddComment(strComments + vbNewLine + strData)
                                                Else
                                                    Globals.ThisAddIn.Application.Range(nm.Name).AddComment(strData)
                                                End If

                                            Catch ex As Exception
                                                ' If building the heading fails, the data block is
                                                ' added on its own.
                                                Globals.ThisAddIn.Application.Range(nm.Name).AddComment(strData)
                                            End Try

                                        End If

                                        'reset comment font
                                        If Globals.ThisAddIn.Application.Range(nm.Name).Comment IsNot Nothing Then

                                            ' Each comment written above is created fresh by
                                            ' AddComment, so the font is set again on every pass.
                                            With Globals.ThisAddIn.Application.Range(nm.Name).Comment
                                                'format the Comment text
                                                With .Shape.TextFrame.Characters.Font
                                                    .Name = "Calibri"
                                                    .Size = 11
                                                    .Bold = False
                                                    .ColorIndex = 0
                                                End With

                                                'long if the cell contains the large text or more characters
                                                With .Shape
                                                    ' AutoSize fits the shape to its text. A shape that
                                                    ' ends up wider than 300 points is given a width of
                                                    ' 200 instead.
                                                    .TextFrame.AutoSize = True
                                                    If .Width > 300 Then
                                                        Dim Area As Long = .Width * .Height
                                                        .Width = 200
                                                    End If
                                                End With
                                            End With

                                        End If

                                    Else
                                        Try
                                            Dim dblnew As Decimal
                                            ' The unused sum again tests whether the cell is
                                            ' numeric. A numeric cell gets the amount subtracted,
                                            ' so 1000 with amount 250 becomes 750.
                                            dblnew = objFaxFormFlds.amount + Globals.ThisAddIn.Application.Range(nm.Name).Value
                                            Globals.ThisAddIn.Application.Range(nm.Name).Value = Globals.ThisAddIn.Application.Range(nm.Name).Value - objFaxFormFlds.amount
                                        Catch ex As Exception
                                            ' In a text cell every occurrence of the amount's text
                                            ' is removed, which undoes the text append on the
                                            ' checked path. For example, "See note250" with amount
                                            ' 250 becomes "See note".
                                            Globals.ThisAddIn.Application.Range(nm.Name).Value = Globals.ThisAddIn.Application.Range(nm.Name).Value.ToString.Replace(objFaxFormFlds.amount, "")
                                        End Try

                                        Dim strArrayName As String() = PFAXs.FormName.Split("|"c)
                                        Dim strData As String
                                        If objFaxFormFlds.DataType = 2 _
                                        AndAlso Globals.ThisAddIn.Application.Range(nm.Name).NumberFormat.ToString().Contains("%") Then
                                            strData = GetDataComment(objFaxFormFlds.ApplicationFileID, objFaxFormFlds.amount, objFaxFormFlds.FilePageNo, strArrayName(1), objFaxFormFlds.Namerange, True)
                                        Else
                                            strData = GetDataComment(objFaxFormFlds.ApplicationFileID, objFaxFormFlds.amount, objFaxFormFlds.FilePageNo, strArrayName(1), objFaxFormFlds.Namerange, False)
                                        End If

                                        'If data exist then add data to comment
                                        If Globals.ThisAddIn.Application.Range(nm.Name).Comment IsNot Nothing Then
                                            Try
                                                Dim intNewCommentWidth As Double

                                                intNewCommentWidth = Convert.ToDouble(objFaxFormFlds.amount + 2)

                                                Dim objcomment As Comment = Globals.ThisAddIn.Application.Range(nm.Name).Comment
                                                Dim strCellName As String = nm.RefersTo.ToString.Replace("=", "").Replace("'", "").Replace("$", "")
                                                ' When GetNonUserDefinedComment returns an empty
                                                ' string, the full comment text is searched instead.
                                                Dim Ext_Temp As String = GetNonUserDefinedComment(objcomment.Text, strCellName, True)
                                                Dim strFullCmt As String
                                                If Ext_Temp <> String.Empty Then
                                                    strFullCmt = Ext_Temp
                                                Else
                                                    strFullCmt = objcomment.Text()
                                                End If

                                                Dim strArr As String() = strFullCmt.Split((vbLf & vbCr).ToCharArray(), StringSplitOptions.RemoveEmptyEntries)
                                                Dim intEvenOddFlag = strArr.Length Mod 2

                                                Dim DD_End_Idx As Integer
                                                Dim strCommentsWithoutDD As String
                                                ' The same odd-count rule applies as on the checked
                                                ' path: with an odd number of lines, the first line
                                                ' is taken as a heading and left out.
                                                If intEvenOddFlag = 1 Then
                                                    Dim idx As Integer = strArr.Length - 1
                                                    Dim strArr3(idx - 1) As String
                                                    Array.Copy(strArr, 1, strArr3, 0, strArr3.Length)
                                                    strCommentsWithoutDD = String.Join(Environment.NewLine, strArr3)
                                                    ' ReplaceCommentStartIndex receives the comment
                                                    ' lines and the block GetDataComment produced for
                                                    ' this field. Its result is used below as the index
                                                    ' in arrSeq where a four-line block starts.
                                                    DD_End_Idx = ReplaceCommentStartIndex(String.Join(Environment.NewLine, strArr3), strData)
                                                Else
                                                    Dim idx As Integer = strArr.Length
                                                    Dim strArr3(idx - 1) As String
                                                    Array.Copy(strArr, 0, strArr3, 0, strArr3.Length)
                                                    strCommentsWithoutDD = String.Join(Environment.NewLine, strArr3)
                                                    DD_End_Idx = ReplaceCommentStartIndex(String.Join(Environment.NewLine, strArr3), strData)
                                                End If

                                                Dim strText As String = Nothing
                                                Dim strOldCmt As String = Nothing
                                                ' arrSeq splits the joined text again, so its
                                                ' indexes line up with the lines that DD_End_Idx
                                                ' counts.
                                                Dim arrSeq() As String = strCommentsWithoutDD.Split((vbLf & vbCr).ToCharArray(), StringSplitOptions.RemoveEmptyEntries)

                                                If DD_End_Idx = 0 Then
                                                    strText = String.Join(Environment.NewLine, arrSeq, 4, arrSeq.Length - 4)
                                                    Dim strComments As String = FirstLineOfComment(strText)
                                                    If strText IsNot Nothing AndAlso strText <> "" Then

                                                        If strComments <> "" Then
                                                            strText = strComments & vbNewLine & strText
                                                        End If
                                                    End If
                                                ElseIf DD_End_Idx + 4 = arrSeq.Length Then
                                                    strText = String.Join(Environment.NewLine, arrSeq, 0, DD_End_Idx)
                                                    Dim strComments As String = FirstLineOfComment(strText)
                                                    If strText IsNot Nothing AndAlso strText <> "" Then

                                                        If strComments <> "" Then
                                                            strText = strComments & vbNewLine & strText
                                                        End If
                                                    End If
                                                Else
                                                    strText = String.Join(Environment.NewLine, arrSeq, 0, DD_End_Idx)
                                                    strOldCmt = String.Join(Environment.NewLine, arrSeq, DD_End_Idx + 4, arrSeq.Length - (DD_End_Idx + 4))
                                                    ' The heading is computed from the text on both
                                                    ' sides of the cut, so it reflects what remains
                                                    ' after removal.
                                                    Dim strComments As String = FirstLineOfComment(strText & vbNewLine & strOldCmt)
                                                    If strText IsNot Nothing AndAlso strText <> "" Then

                                                        If strComments <> "" Then
                                                            strText = strComments & vbNewLine & strText & vbNewLine & strOldCmt
                                                        Else
                                                            strText = strText & vbNewLine & strOldCmt
                                                        End If
                                                    End If
                                                End If
                                                ' The old comment is always deleted, and a new one
                                                ' is added only when some text remains. Removing the
                                                ' last block therefore leaves the cell with no
                                                ' comment.
                                                Globals.ThisAddIn.Application.Range(nm.Name).Comment.Delete()
                                                If strText IsNot Nothing AndAlso strText <> "" Then
                                                    Globals.ThisAddIn.Application.Range(nm.Name).AddComment(strText)
                                                End If

                                            Catch ex As Exception
                                                ' Any failure while cutting the block, such as an
                                                ' index out of range, removes the comment entirely.
                                                Globals.ThisAddIn.Application.Range(nm.Name).Comment.Delete()
                                            End Try

                                        End If

                                        'reset comment font
                                        If Globals.ThisAddIn.Application.Range(nm.Name).Comment IsNot Nothing Then

                                            ' Font and size are set again on the rebuilt comment,
                                            ' as on the checked path.
                                            With Globals.ThisAddIn.Application.Range(nm.Name).Comment
                                                'format the Comment text
                                                With .Shape.TextFrame.Characters.Font
                                                    .Name = "Calibri"
                                                    .Size = 11
                                                    .Bold = False
                                                    .ColorIndex = 0
                                                End With

                                                'long if the cell contains the large text or more characters
                                                With .Shape
                                                    ' As above, a comment wider than 300 points after
                                                    ' auto-sizing is given a width of 200.
                                                    .TextFrame.AutoSize = True
                                                    If .Width > 300 Then
                                                        Dim Area As Long = .Width * .Height
                                                        .Width = 200
                                                    End If
                                                End With
                                            End With

                                        End If

                                    End If
                                End If
                            End If
                        Next

                    Catch ex As Exception
                    End Try

                Next
            Next

        Catch ex As Exception
            ' Only errors outside the per-field handler reach here. They are written to the error
            ' log with the add-in's tag and rethrown to the caller.
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Subtracts each field's amount from its matching named cells, using the same name rule as
    ''' AddDeleteData. It runs whatever the field's checked state is and leaves cell comments alone.
    ''' </summary>
    Private Sub ClearData()
        Try
            For Each objFaxForm As KeyValuePair(Of FaxForm, String) In dctClearData

                Dim PFAXs As New FaxForm()
                PFAXs = objFaxForm.Key

                For Each objFaxFormFlds As FaxFormField In PFAXs.arrobjfields

                    ' The name text is built the same way as in AddDeleteData, so both routines
                    ' reach the same cells.
                    Dim strNamerange As String = "LB_FC_" & objFaxFormFlds.FaxCode & objFaxForm.Value

                    For Each nm As Name In Globals.ThisAddIn.Application.Names

                        If nm.Name.Contains(strNamerange) Then

                            Dim strArray = nm.Name.ToString().Split("_"c)

                            If strArray.Length = 3 Then
                                ' There is no per-field Try here. An exception thrown by the
                                ' fallback in the Catch below ends the whole pass and goes to the
                                ' logging handler.
                                Try
                                    Dim ClearFieldValues As Integer
                                    ' Assigning the value to an Integer throws for text that
                                    ' cannot be converted, which sends text cells to the Catch.
                                    ' The converted number itself is not used.
                                    ClearFieldValues = Globals.ThisAddIn.Application.Range(nm.Name).Value
                                    Globals.ThisAddIn.Application.Range(nm.Name).Value = Globals.ThisAddIn.Application.Range(nm.Name).Value - objFaxFormFlds.amount

                                Catch ex As Exception
                                    ' A text cell loses every occurrence of the amount's text, as
                                    ' on the unchecked path of AddDeleteData.
                                    Globals.ThisAddIn.Application.Range(nm.Name).Value = Globals.ThisAddIn.Application.Range(nm.Name).Value.ToString.Replace(objFaxFormFlds.amount, "")
                                End Try

                            End If

                        End If
                    Next

                Next
            Next
        Catch ex As Exception
            ' The failure is logged with the add-in's tag and rethrown, so the caller sees that
            ' the clear did not finish.
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try

    End Sub

    'This will clear the source added if the source information is cleared from the unselected fields
    Private Sub ClearappendData()

        ' Only checked fields cause changes. Amounts are not subtracted and comments are not
        ' touched.
        Try
            For Each objFaxForm As KeyValuePair(Of FaxForm, String) In dctClearAppendData

                Dim PFAXs As New FaxForm()
                PFAXs = objFaxForm.Key

                For Each objFaxFormFlds As FaxFormField In PFAXs.arrobjfields

                    ' The same name text is used as in the other routines, so the cells blanked
                    ' here are the ones AddDeleteData filled.
                    Dim strNamerange As String = "LB_FC_" & objFaxFormFlds.FaxCode & objFaxForm.Value

                    ' For a checked field, every matching three-part named cell is set to an empty
                    ' string, whatever it held. An unchecked field leaves its cells unchanged.
                    If objFaxFormFlds.checked = True Then

                        ' Errors during one field's scan are swallowed, so the remaining fields
                        ' are still processed.
                        Try
                            For Each nm As Name In Globals.ThisAddIn.Application.Names

                                If nm.Name.Contains(strNamerange) Then

                                    Dim strArray = nm.Name.ToString().Split("_"c)

                                    If strArray.Length = 3 Then
                                        Globals.ThisAddIn.Application.Range(nm.Name).Value = ""

                                    End If

                                End If
                            Next

                        Catch ex As Exception

                        End Try
                    Else

                        Try

                        Catch ex As Exception

                        End Try
                    End If

                Next
            Next
        Catch ex As Exception
            ' Only errors outside the per-field handler reach here. They are logged with the
            ' add-in's tag and rethrown.
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try

    End Sub

End Class
