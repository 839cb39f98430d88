' Writes extracted field values into worksheet cells and gives each written cell a source comment,
' then builds formula text for the formula table. WriteFieldsToOutput walks the populated field
' list and finds each field's workbook name. It then writes the value or adds it to the cell, and
' rebuilds the cell comment; for summed fields it uses FirstLineOfComment to produce a
' running-total header. WriteDataFormula substitutes each row's cell data into formula text kept
' in dctDataFormula1 across rows sharing a FormulaID, then calls FormulaOutput. Both routines
' finish with SetUserDefinedComments, and both log any error and show it in a message box instead
' of rethrowing.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel

Imports Microsoft.Office.Tools
Imports System.Globalization
Imports Add_Ins_Helper

Partial Public Class ucRefreshToolbar

    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Each field gets its sheet created first, then the first matching workbook name decides
    ''' whether and where its value and comment are written.
    ''' </summary>
    Private Sub WriteFieldsToOutput()
        Try

            ' Validate that there are fields populated.
            If objPopulationData.FieldList.Count = 0 Then
                ' An empty list returns before SetUserDefinedComments is reached.
                Exit Sub
            End If

            ' Write the fields that have a GalleVik cell name.
            For Each objField As LBField In objPopulationData.FieldList
                ' To create the seperate sheet for each application
                CreateSheet(objField.SheetName)
                ' Set the sheet name based on the field selected.
                ' Check each named range to see if the LBWRITTENDATA exists in the LB Template
                For Each objName As Name In Globals.ThisAddIn.Application.Names
                    ' Contains is a substring test, so one range name can match several workbook
                    ' names; only a match with exactly three underscore parts is used (Exit For
                    ' below), and other matches are skipped while the search continues.
                    If objName.Name.Contains(objField.LBNamedRange) = True Then

                        Dim NMSplitValue As String() = (objName.Name.ToString).Split("_"c)
                        ' NMSplitValue validate the LBWRITTENDARA in the LB Template
                        If NMSplitValue.Length = 3 Then
                            'Write the value exists from the LB and G2G to LB Template
                            If (Not objField.FFValue Is Nothing) AndAlso Not objField.FFValue = "" Then
                                'write the LB values & G2G values from the given coordinates
                                If objField.DataType = "1" Then

                                    ' DataType "1" fields add to what the cell already holds
                                    ' through late-bound +, so the cell builds up a sum across
                                    ' writes instead of being overwritten.
                                    Globals.ThisAddIn.Application.Worksheets(objField.SheetName).Range(objField.CellAddress).Value = Globals.ThisAddIn.Application.Worksheets(objField.SheetName).Range(objField.CellAddress).Value + objField.FFValue

                                Else
                                    'write the ONly G2G values from the given coordinates
                                    Globals.ThisAddIn.Application.Worksheets(objField.SheetName).Range(objField.CellAddress).Value = objField.FFValue
                                End If

                            End If
                            'AutoVerifed is supported and verified
                            If (objField.ApplicationFieldID > 0) And (objField.FFValue <> "") Then

                                'change the cell background colour if AutoVerify is No
                                If objField.AutoVerified = "N" Then
                                    ' Cells whose value was not auto-verified get a fixed
                                    ' highlight fill; verified ones keep their current fill.
                                    Globals.ThisAddIn.Application.Worksheets(objField.SheetName).Range(objField.CellAddress).Interior.Color = Color.FromArgb(Int32.Parse("FFFFB0", System.Globalization.NumberStyles.HexNumber))
                                End If

                                ' Excel's AddComment raises an error if the cell already has a
                                ' comment, hence two paths: add a new one, or save the text,
                                ' delete and re-add.
                                If Globals.ThisAddIn.Application.Worksheets(objField.SheetName).Range(objField.CellAddress).Comment Is Nothing Then

                                    'Supressed the value for percent
                                    If objField.DataType = 2 AndAlso Globals.ThisAddIn.Application.Worksheets(objField.SheetName).Range(objField.CellAddress).NumberFormat.ToString.Contains("%") OrElse objField.DataType = 2 AndAlso (InStr(objField.FFValue, "%") > 0) Then
                                        ' The condition groups as (DataType 2 and % in the cell
                                        ' format) OrElse (DataType 2 and % in the value), so the
                                        ' True flag reaches GetDataComment only for DataType 2
                                        ' percent values.
                                        Dim GalleVikComment As String = ""
                                        GalleVikComment = GetDataComment(objField.ApplicationFileID, objField.FFValue, objField.FilePageNo, objField.FaxFormName, objField.FaxFieldName, True)
                                        Globals.ThisAddIn.Application.Worksheets(objField.SheetName).Range(objField.CellAddress).AddComment(GalleVikComment)
                                    Else
                                        Dim GalleVikComment As String = ""
                                        GalleVikComment = GetDataComment(objField.ApplicationFileID, objField.FFValue, objField.FilePageNo, objField.FaxFormName, objField.FaxFieldName, False)
                                        Globals.ThisAddIn.Application.Worksheets(objField.SheetName).Range(objField.CellAddress).AddComment(GalleVikComment)
                                    End If
                                Else '***************************************************************************************************************************************************************
                                    Dim objComm As Comment
                                    Dim ExistingComnt As String
                                    Dim GalleVikComment As String
                                    objComm = Globals.ThisAddIn.Application.Worksheets(objField.SheetName).Range(objField.CellAddress).Comment
                                    ExistingComnt = objComm.Text
                                    ' The old text is kept in ExistingComnt before deletion so it
                                    ' can be merged into the replacement comment.
                                    Globals.ThisAddIn.Application.Worksheets(objField.SheetName).Range(objField.CellAddress).Comment.delete()
                                    'Supressed the value for percent
                                    If objField.DataType = 2 AndAlso Globals.ThisAddIn.Application.Worksheets(objField.SheetName).Range(objField.CellAddress).NumberFormat.ToString.Contains("%") OrElse objField.DataType = 2 AndAlso (InStr(objField.FFValue, "%") > 0) Then
                                        GalleVikComment = GetDataComment(objField.ApplicationFileID, objField.FFValue, objField.FilePageNo, objField.FaxFormName, objField.FaxFieldName, True)
                                    Else
                                        GalleVikComment = GetDataComment(objField.ApplicationFileID, objField.FFValue, objField.FilePageNo, objField.FaxFormName, objField.FaxFieldName, False)
                                    End If

                                    If objField.DataType = "1" Then
                                        Dim Breaktesting() As Char = New [Char]() {Chr(10), Chr(13)}
                                        Dim st As String
                                        ' A RefersTo such as ='Sheet 1'!$B$4 becomes Sheet 1!B4,
                                        ' the sheet!cell key passed to GetNonUserDefinedComment.
                                        st = objName.RefersTo.ToString.Replace("=", "").Replace("'", "").Replace("$", "")

                                        Dim UserDefinedCom As String = GetNonUserDefinedComment(ExistingComnt, st, True)
                                        ' An empty result leaves the full existing comment text in
                                        ' use.
                                        If UserDefinedCom = String.Empty Then
                                        Else
                                            ExistingComnt = UserDefinedCom
                                        End If
                                        Dim SplitNonUserDefinedCmntArr() As String = ExistingComnt.Split(Breaktesting, StringSplitOptions.RemoveEmptyEntries)
                                        Dim LastIndex As Integer = SplitNonUserDefinedCmntArr.Length Mod 2
                                        Dim UserSummationLines As String
                                        Dim FirstLine As String
                                        If LastIndex = 1 Then
                                            Dim len As Integer = SplitNonUserDefinedCmntArr.Length - 1
                                            Dim strResult2(len - 1) As String
                                            Array.Copy(SplitNonUserDefinedCmntArr, 1, strResult2, 0, strResult2.Length)
                                            UserSummationLines = String.Join(Environment.NewLine, strResult2)
                                            ' FirstLineOfComment re-sums the kept history plus the
                                            ' new value; a non-numeric FFValue makes CDbl throw,
                                            ' which ends the whole field loop in the Catch.
                                            FirstLine = FirstLineOfComment(UserSummationLines, CDbl(objField.FFValue))
                                        Else
                                            Dim len As Integer = SplitNonUserDefinedCmntArr.Length
                                            Dim strResult2(len - 1) As String
                                            Array.Copy(SplitNonUserDefinedCmntArr, 0, strResult2, 0, strResult2.Length)
                                            UserSummationLines = String.Join(Environment.NewLine, strResult2)
                                            FirstLine = FirstLineOfComment(UserSummationLines, CDbl(objField.FFValue))
                                        End If
                                        ' The rebuilt comment is the new total line, then the
                                        ' earlier entries, then this write's source comment.
                                        Globals.ThisAddIn.Application.Worksheets(objField.SheetName) _
                                            .Range(objField.CellAddress).AddComment(FirstLine & vbNewLine & UserSummationLines & vbNewLine & GalleVikComment)

                                    Else
                                        ' Other data types do no summing and just append the new
                                        ' source comment to the old text.
                                        Globals.ThisAddIn.Application.Worksheets(objField.SheetName).Range(objField.CellAddress).AddComment(ExistingComnt & vbNewLine & GalleVikComment)
                                    End If

                                End If

                                ' Formatting is applied after every add or rebuild of the comment.
                                CommonFnct.FormatComments(objField.SheetName, objField.CellAddress)
                            End If
                            Exit For
                        End If

                    End If

                Next
            Next

            ' Runs once, after all fields have been written.
            SetUserDefinedComments()

        Catch ex As Exception
            ' An exception stops the remaining fields; it is logged under this category and shown
            ' to the user.
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)

        End Try

    End Sub

    'The below function is used to build the summation line of the comments.
    Private Function FirstLineOfComment(ByVal Comment As String, ByVal newvalue As Double) As String
        ' Treats every fourth non-empty line, starting with the first, as a "Value : n" line of an
        ' earlier entry, and returns a header line that totals those values plus newvalue.
        Try

            Dim Breaktesting() As Char = New [Char]() {Chr(10), Chr(13)}
            Dim LineBreakArr() As String = Comment.Split(Breaktesting, StringSplitOptions.RemoveEmptyEntries)
            ' Integer division drops a trailing partial group: 8 lines give 2 entries and 7 lines
            ' give 1.
            Dim ValuesArrLen As Integer = (LineBreakArr.Length \ 4)

            Dim AccumilatedValue As Double = 0.0

            Dim singleline As String

            Dim Accumilated As String

            AccumilatedValue = AccumilatedValue + newvalue

            For I As Integer = 0 To ValuesArrLen - 1

                singleline = LineBreakArr(I * 4) _
                    .Replace("Value", "") _
                    .Replace(":", "") _
                    .Replace(" ", "")

                AccumilatedValue = AccumilatedValue + Convert.ToDouble(singleline)

                If I = 0 Then
                    ' With no earlier entries, Accumilated stays Nothing, and newvalue 25 yields
                    ' "Value : 25=+25".
                    Accumilated = singleline
                Else
                    Accumilated = Accumilated & "+" & singleline
                End If

            Next

            Accumilated = Accumilated & "+" & newvalue

            ' For example, entries 100 and 50 with newvalue 25 give "Value : 175=100+50+25".
            Dim RetStr As String = "Value : " & AccumilatedValue & "=" & Accumilated

            Return RetStr

        Catch ex As Exception
            ' After logging, the function falls through and returns Nothing.
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)

        End Try
    End Function

    ''' <summary>
    ''' Rows in dtFormulaData1 with the same FormulaID share one formula string in dctDataFormula1,
    ''' and each row replaces its own cell-data token in that string.
    ''' </summary>
    Private Sub WriteDataFormula()
        Dim objField As Comment
        Dim FaxComment As String
        Dim Cnt As Integer = 0
        Dim Formula1 As String
        Dim retFormula1 As String
        Dim UsrDefNonUserDefinedComment As String

        Try
            Cnt = 0
            For Each dr As DataRow In dtFormulaData1.Rows
                Dim Formula As Integer = Convert.ToInt32(dr.Item("FormulaID"))

                ' Every formula cell is found through the named range "LBF_" plus its FormulaID on
                ' the row's sheet.
                Dim rng As Range = Globals.ThisAddIn.Application.Worksheets(dr.Item("SheetName").ToString()).Range("LBF_" & Formula)

                If Not Globals.ThisAddIn.Application.Worksheets(dr.Item("SheetName").ToString()).Range(rng.Address).Comment Is Nothing Then
                    'read the comment of the cell
                    objField = Globals.ThisAddIn.Application.Worksheets(dr.Item("SheetName").ToString()).Range(rng.Address).Comment



                    Dim AutoVerifiedComment As String = objField.Text

                    ' Cnt holds the last FormulaID whose comment was cleared, so a run of
                    ' consecutive rows for one formula deletes the cell comment only once.
                    If Not Cnt = Formula Then

                        Globals.ThisAddIn.Application.Worksheets(dr.Item("SheetName").ToString()).Range(rng.Address).Comment.delete()
                        UsrDefNonUserDefinedComment = GetNonUserDefinedComment(AutoVerifiedComment, dr.Item("SheetName").ToString() & "!" & rng.Address, True)
                        Cnt = Formula

                    End If


                End If

                ' The row's cell data and the formula cell's sheet!address give the replacement
                ' text for its token.
                FaxComment = CommonFnct.GetFaxCodeData(CStr(dr.Item("CellData")), dr.Item("SheetName").ToString() & "!" & rng.Address)

                'If not matching data formula found

                If dctDataFormula1.ContainsKey(Formula) = False Then
                    ' The first row of a formula starts from the table's formula text.
                    Formula1 = CStr(dr.Item("Formula"))
                Else
                    ' Later rows continue from the partly substituted text saved by earlier rows.
                    Formula1 = dctDataFormula1.Item(Formula)
                End If

                ' The token is the trimmed cell data with spaces removed; for example, formula
                ' "A+B" with rows "A" then "B" becomes "x+B" and then "x+y".
                retFormula1 = Formula1.Replace(dr.Item("CellData").ToString().Trim().Replace(" ", ""), FaxComment)

                ' Dictionary.Add throws on an existing key, so the old entry is removed before the
                ' updated formula is stored.
                If dctDataFormula1.ContainsKey(Formula) Then
                    dctDataFormula1.Remove(Formula)
                End If
                dctDataFormula1.Add(Formula, retFormula1)
            Next dr

            ' Runs only after every row has been substituted, so FormulaOutput sees complete
            ' formulas.
            FormulaOutput()

            SetUserDefinedComments()
            dctDataFormula1.Clear()

        Catch ex As Exception
            ' The dictionary is also cleared on failure, so the next run does not build on partly
            ' substituted formulas.
            dctDataFormula1.Clear()
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)

        End Try


    End Sub

End Class
