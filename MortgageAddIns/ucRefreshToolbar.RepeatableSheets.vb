' Copies one repeatable group's extracted field values onto a repeated worksheet, then rebuilds
' that group's formulas for the sheet. WriteRepeatableEntitySetToRepetableSheet walks the designer
' rows for the group. For each matched cell it writes the value, named range, highlight and source
' comment; when clearing, it empties unmatched cells. It then calls PrepareAppendedFormula and
' PrepareDataFormula. Those build formula text in the shared dctAppendedFormula and dctDataFormula
' dictionaries, fetch user comments with GetUserDefinedCommentsonly before writing, and restore
' them with SetUserDefinedComments afterwards.
Imports Microsoft.Office.Interop

Imports AlriDorNew

Partial Public Class ucRefreshToolbar
    Inherits UserControl

#Region "Repeatable Sheets"

#Region "Copy Cell Value Comment etc"

    ''' <summary>
    ''' Clear selects between first-write and re-edit behaviour. When True, designer cells with no
    ''' matching field are emptied and the formula helpers run with their edit flag False. When
    ''' False, unmatched cells are left alone and the helpers get True. Errors from this method and
    ''' from the rethrowing helpers end here: they are logged and shown in a message box, not passed
    ''' to the caller.
    ''' </summary>
    Private Sub WriteRepeatableEntitySetToRepetableSheet(ByVal arrFields As ArrayList, _
                                                ByVal strNewRange As String, _
                                                ByVal strSheetName As String, ByVal RepeatableGroupID As Integer, ByVal Clear As Boolean, ByVal strOldSheetName As String)

        Try

            Dim objRange As Excel.Range
            Dim RowIndex, ColIndex, TotalRows, TotalColumns As Integer
            Dim TempField As Add_Ins_Helper.LBField
            Dim NameRangeName, FileLogicalName As String
            Dim filename As String
            Dim emptyEntitySet As Boolean = False
            Dim selectCondition As String
            Dim dtFilteredTable As DataTable
            Dim drsSelectedFaxField As DataRow()

            ' The group id is quoted, so the DataTable filter compares it as text against the
            ' RepeatableGroupid column.
            selectCondition = "RepeatableGroupid= '" & RepeatableGroupID & "'"

            drsSelectedFaxField = dsTemplateDesignData.Tables(0).Select(selectCondition)


            ' Emptied here because PrepareAppendedFormula only clears it when the group has
            ' appended formulas, yet WriteRepSheetAppendedDataFormulavalue still iterates it;
            ' without this, entries left from an earlier call would be written to this sheet.
            dctAppendedFormula.Clear()

            ' ColIndex receives the row number and RowIndex the column number, and the rest of the
            ' method uses them that way in cells(ColIndex, RowIndex); both are overwritten per
            ' designer row before use.
            ColIndex = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strNewRange).Row
            RowIndex = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strNewRange).Column
            TotalRows = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strNewRange).Rows.Count
            TotalColumns = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strNewRange).Columns.Count

            ' Each designer row is matched against the fields by CellAddress. If arrFields is
            ' empty, nothing is written or cleared.
            For Each dr As DataRow In drsSelectedFaxField
                For Each TempField In arrFields
                    If dr("CellAddress").ToString() = TempField.CellAddress Then
                        ' The cell position comes from the designer row's CellRow and CellColumn,
                        ' not from strNewRange, so the designer data fixes where each field lands
                        ' on the repeated sheet.
                        ColIndex = CInt(Convert.ToInt64(dr("CellRow")))
                        RowIndex = CInt(Convert.ToInt64(dr("CellColumn")))

                        If TempField.ApplicationFieldID > 0 Then
                            ' Fields that feed a formula get no direct value, no named range and
                            ' no data comment, because the formula helpers below fill those cells.
                            If TempField.FormulaID.Count = 0 Then

                                Globals.ThisAddIn.Application.Worksheets(strSheetName).cells(ColIndex, RowIndex).value = TempField.FFValue
                                ' The named range is made unique per form by suffixing the form
                                ' id, e.g. field range "LoanAmt" with form id 7 becomes
                                ' "LoanAmt_7".
                                NameRangeName = TempField.LBNamedRange & "_" & TempField.ApplicationFaxFormID
                                NameRangeName = NameRangeName.Trim
                                AddNameRangeTOCell(NameRangeName, ColIndex, RowIndex, strSheetName)

                            End If
                        End If
                        objRange = Globals.ThisAddIn.Application.Worksheets(strSheetName).cells(ColIndex, RowIndex)

                        ' Only fields flagged "N" for AutoVerified are coloured; verified cells
                        ' keep their existing fill.
                        If TempField.AutoVerified = "N" Then
                            objRange.Interior.Color = Color.FromArgb(Int32.Parse("FFFFB0", System.Globalization.NumberStyles.HexNumber))
                        End If

                        If Not (objRange.Comment Is Nothing) Then
                            Dim objComment As Excel.Comment = objRange.Comment
                            Dim strCommentText As String
                            strCommentText = objComment.Text()

                            ' The old comment is passed to GetNonUserDefinedComment before
                            ' ClearComments removes it; the return value is not used here.
                            Dim oldAuthor As String = GetNonUserDefinedComment(objComment.Text(), strSheetName & "!" & objRange.Address, True)

                        End If

                        objRange.ClearComments()

                        ' ClearComments has just run, so this branch is where the fresh data
                        ' comment is built.
                        If objRange.Comment Is Nothing Then
                            Dim iscash As Integer = 0
                            ' For DataType 2, the cell's number format decides the last
                            ' GetDataComment argument: a format containing "%" passes True, and
                            ' anything else passes False. Other data types always pass False.
                            If TempField.DataType = 2 Then
                                If Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(objRange.Address).NumberFormat.ToString().Contains("%") Then
                                    iscash = 1
                                Else
                                    iscash = 0
                                End If
                            End If

                            Dim strNewComment As String
                            If iscash Then
                                strNewComment = GetDataComment(CStr(TempField.ApplicationFileID), TempField.FFValue, CStr(TempField.FilePageNo), TempField.FaxFormName, TempField.FaxFieldName, True)
                            Else
                                strNewComment = GetDataComment(CStr(TempField.ApplicationFileID), TempField.FFValue, CStr(TempField.FilePageNo), TempField.FaxFormName, TempField.FaxFieldName, False)
                            End If

                            If TempField.FormulaID.Count = 0 Then
                                objRange.AddComment(strNewComment)
                            End If

                            ' Formatting is applied to the cell even when no comment was added
                            ' because the field has formulas.
                            CommonFnct.FormatComments(strSheetName, ColIndex, RowIndex)
                        End If

                        ' Stops at the first field matching this designer row, so a duplicate
                        ' CellAddress later in arrFields is never written.
                        Exit For
                    Else
                        ' This branch runs for every non-matching field checked before a match.
                        ' The cell may be emptied several times and then rewritten when its
                        ' matching field is reached; the net effect is that only designer cells
                        ' with no matching field stay empty.
                        If Clear = True Then
                            ColIndex = CInt(Convert.ToInt64(dr("CellRow")))
                            RowIndex = CInt(Convert.ToInt64(dr("CellColumn")))

                            Globals.ThisAddIn.Application.Worksheets(strSheetName).cells(ColIndex, RowIndex).value = Nothing

                            objRange = Globals.ThisAddIn.Application.Worksheets(strSheetName).cells(ColIndex, RowIndex)

                            If Not (objRange.Comment Is Nothing) Then
                                Dim objComment As Excel.Comment = objRange.Comment
                                Dim strCommentText As String
                                strCommentText = objComment.Text()

                                Dim oldAuthor As String = GetNonUserDefinedComment(objComment.Text(), strSheetName & "!" & objRange.Address, True)

                            End If

                            objRange.ClearComments()

                        End If
                    End If

                Next
            Next


            ' The helper flag is the inverse of Clear: a clearing pass rebuilds and writes
            ' formulas now, and a non-clearing pass runs the edit path.
            If Clear = True Then
                PrepareAppendedFormula(arrFields, strNewRange, strSheetName, strOldSheetName, RepeatableGroupID, False)
                PrepareDataFormula(arrFields, strNewRange, strSheetName, RepeatableGroupID, False)
            Else
                PrepareAppendedFormula(arrFields, strNewRange, strSheetName, strOldSheetName, RepeatableGroupID, True)
                PrepareDataFormula(arrFields, strNewRange, strSheetName, RepeatableGroupID, True)
            End If

        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Fills dctAppendedFormula with the group's appended formulas, keyed "Sheet!Address", with
    ''' strOldSheetName replaced by strSheetName. It then forwards parts 3 and 4 of strNewRange,
    ''' split on "_", to WriteRepSheetAppendedDataFormulavalue. strNewRange must therefore have at
    ''' least five parts, or the indexing throws.
    ''' </summary>
    Private Sub PrepareAppendedFormula(ByVal arrFields As ArrayList, ByVal strNewRange As String, ByVal strSheetName As String, ByVal strOldSheetName As String, ByVal RepeatableGroupID As Integer, ByVal blEdited As Boolean)
        Try
            Dim strSelectCondition As String
            Dim strRange() As String
            Dim drFiltered As DataRow()
            Dim FormulaID As String
            Dim dr As DataRow
            Dim FormulaAddress As String
            Dim Formula As String
            Dim NewFormula As String
            Dim IsAppendFormula1 As Boolean

            IsAppendFormula1 = IsAppendFormulaExists(RepeatableGroupID)

            If IsAppendFormula1 = True Then
                ' The filter column here is RepeatableGrid, which differs from the
                ' RepeatableGroupid column used on the template design table.
                strSelectCondition = "RepeatableGrid= '" & RepeatableGroupID & "'"
                drFiltered = dtAppendedFormula.Select(strSelectCondition)
                dctAppendedFormula.Clear()
                For Each dr In drFiltered

                    FormulaID = dr("FormulaID")
                    ' When several rows share one sheet and address, the text already stored for
                    ' that key is used, so each row's change builds on the previous result instead
                    ' of starting over from the stored Formula.
                    If dctAppendedFormula.ContainsKey(dr("SheetName") & "!" & dr("FormulaAddress")) = False Then
                        Formula = dr("Formula")
                    Else
                        Formula = dctAppendedFormula(dr("SheetName") & "!" & dr("FormulaAddress"))
                    End If

                    ' Plain text replacement: with old name "Loan1" and new name "Loan2",
                    ' "=Loan1!B5*2" becomes "=Loan2!B5*2".
                    NewFormula = Formula.Replace(strOldSheetName, strSheetName)

                    ' Remove-then-Add overwrites the key; calling Add on an existing key would
                    ' throw.
                    If dctAppendedFormula.ContainsKey(dr("SheetName") & "!" & dr("FormulaAddress")) = True Then
                        dctAppendedFormula.Remove(dr("SheetName") & "!" & dr("FormulaAddress"))
                    End If
                    dctAppendedFormula.Add(dr("SheetName") & "!" & dr("FormulaAddress"), NewFormula)


                Next


            End If
            ' Example: "X_Y_Z_12_345_1" gives FaxFormSetID "12" and ApplicationFaxFormSetID "345".
            strRange = strNewRange.Split("_")
            If blEdited = False Then
                WriteRepSheetAppendedDataFormulavalue(arrFields, strNewRange, strSheetName, strOldSheetName, RepeatableGroupID, strRange(3), strRange(4), False)

            Else
                WriteRepSheetAppendedDataFormulavalue(arrFields, strNewRange, strSheetName, strOldSheetName, RepeatableGroupID, strRange(3), strRange(4), True)

            End If


        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' In edit mode it only records the group in dctAppendedFaxData, and only if appended data
    ''' formulas exist. Otherwise it resolves every formula in dctAppendedFormula into concrete
    ''' values, writes them with AddAppendedFormula, restores user comments, and empties both
    ''' working dictionaries.
    ''' </summary>
    Private Sub WriteRepSheetAppendedDataFormulavalue(ByVal arrFields As ArrayList, ByVal strNewRange As String, ByVal strSheetName As String, ByVal strOldSheetName As String, ByVal RepeatableGroupID As Integer, ByVal FaxFormSetID As String, ByVal ApplicationFaxFormSetID As String, ByVal blEdit As Boolean)
        Try

            Dim TempField As Add_Ins_Helper.LBField
            Dim FileLogicalName As String
            Dim IstotalRow As Boolean = False
            Dim sheetRange1() As String
            If blEdit = True Then
                If IsAppendDataFormulaExists(RepeatableGroupID) = True Then
                    ' Only the first call per group is recorded; the stored value joins the range
                    ' and old sheet name with "!".
                    If dctAppendedFaxData.ContainsKey(RepeatableGroupID) = False Then
                        dctAppendedFaxData.Add(RepeatableGroupID, strNewRange & "!" & strOldSheetName)
                    End If

                End If
            Else

                Dim strCellValue As String = "0"
                Dim strCurrentSheetName As String = ""
                Dim strTotal As String = ""
                Dim colCellValue As Dictionary(Of String, String) = New Dictionary(Of String, String)


                For Each KVP As KeyValuePair(Of String, String) In dctAppendedFormula
                    ' Keys were built as "Sheet!Address", so part 0 is the sheet and part 1 the
                    ' cell address.
                    Dim formArray() As String = KVP.Key.Split("!")
                    Dim str As String = KVP.Value
                    Dim dr2 As DataRow

                    ' dtDesignerData is read right after FormulaParsing runs on this formula text.
                    FormulaParsing(KVP.Value)


                    For Each dr2 In dtDesignerData.Rows
                        ' strCurrentSheetName and strTotal remember the last sheet and address, so
                        ' user-defined comments are fetched once per formula cell rather than once per designer row.
                        If strCurrentSheetName <> formArray(0) OrElse strTotal <> formArray(1) Then

                            GetUserDefinedCommentsonly(formArray(0), formArray(1))
                            strCurrentSheetName = formArray(0)
                            strTotal = formArray(1)
                        End If

                        ' The lookup uses the two form-set ids, the designer row's Data token and
                        ' the formula cell. An empty result becomes "0", so the formula still
                        ' evaluates.
                        strCellValue = CommonFnct.GetFaxCodeData(FaxFormSetID, ApplicationFaxFormSetID, dr2("Data").ToString(), formArray(0), formArray(1))
                        If strCellValue = "" Then
                            strCellValue = CInt(0)
                        End If
                        ' Each token is substituted by plain text in row order. For example, if
                        ' Data is "Income" and the lookup returns "", every "Income" in the
                        ' formula becomes "0".
                        str = str.Replace(dr2("Data").ToString(), strCellValue)
                    Next
                    If colCellValue.ContainsKey(formArray(0) & "!" & formArray(1)) Then
                        colCellValue.Remove(formArray(0) & "!" & formArray(1))
                    End If
                    colCellValue.Add(formArray(0) & "!" & formArray(1), str)
                Next


                IstotalRow = False

                ' Part 5 of strNewRange must exist; a value of "01" or "1" marks the sheet as a
                ' total row for AddAppendedFormula.
                sheetRange1 = strNewRange.Split("_")

                If sheetRange1(5).ToString() = "01" Or sheetRange1(5).ToString() = "1" Then
                    IstotalRow = True

                End If

                AddAppendedFormula(colCellValue, IstotalRow)
                ' Runs after the formulas are written, restoring the comments collected by the
                ' GetUserDefinedCommentsonly calls in the loop.
                SetUserDefinedComments()
                colCellValue.Clear()
                dctAppendedFormula.Clear()
            End If


        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Resolves the group's data formulas for one sheet. For each formula row it looks up the value
    ''' of CellData and substitutes it into the formula text accumulated per address in
    ''' dctDataFormula. It then writes the results with AddEditDataFormula, passing blEdited
    ''' through. The two branches differ only in that flag.
    ''' </summary>
    Private Sub PrepareDataFormula(ByVal arrFields As ArrayList, ByVal strNewRange As String, ByVal strSheetName As String, ByVal RepeatableGroupID As Integer, ByVal blEdited As Boolean)
        Try
            Dim IsDataFormula1 As Boolean
            Dim strRange() As String
            Dim strCondition As String
            Dim DataFormula() As DataRow
            Dim FormulaID As Integer
            Dim cellValue As String
            Dim strPreviousText As String = ""
            Dim FormulaAddress As String
            Dim strNewvalue As String
            Dim Formula As String = "0"
            Dim newDataFormula As String


            Dim strOldSheetName As String
            Dim strNewSheetName As String = ""

            IsDataFormula1 = IsDataFormulaExists(RepeatableGroupID)

            If IsDataFormula1 = True Then
                strRange = strNewRange.Split("_")
                strCondition = "RepeatableGrid= '" & RepeatableGroupID & "'"
                DataFormula = dtFormulaData.Select(strCondition)
                If blEdited = True Then
                    For Each dr As DataRow In DataFormula
                        FormulaID = dr("FormulaID")
                        FormulaAddress = dr("FormulaAddress").ToString
                        strNewSheetName = strSheetName
                        ' strNewSheetName is set to strSheetName just above, so only the address
                        ' test matters. Consecutive rows for the same address fetch comments once;
                        ' non-adjacent repeats fetch them again.
                        If (strSheetName = strNewSheetName) AndAlso (FormulaAddress <> strPreviousText) Then
                            GetUserDefinedCommentsonly(strSheetName, dr("FormulaAddress").ToString())
                            strNewSheetName = strSheetName
                            strPreviousText = FormulaAddress
                        End If

                        cellValue = CommonFnct.GetFaxCodeData(strRange(3), strRange(4), CStr(dr("CellData")), strSheetName, dr("FormulaAddress").ToString())

                        If dctDataFormula.ContainsKey(FormulaAddress) = False Then
                            Formula = dr("Formula")
                        Else
                            Formula = dctDataFormula(FormulaAddress)
                        End If

                        If cellValue = "" Then
                            cellValue = CInt(0)
                        End If
                        ' Spaces are stripped from the token before replacement. For example,
                        ' CellData "Gross Income" becomes "GrossIncome", and with a looked-up
                        ' value of 5000, "=GrossIncome*12" becomes "=5000*12".
                        newDataFormula = Formula.Replace(dr("CellData").ToString().Trim().Replace(" ", ""), cellValue)

                        If dctDataFormula.ContainsKey(FormulaAddress) = True Then
                            dctDataFormula.Remove(FormulaAddress)
                        End If
                        dctDataFormula.Add(FormulaAddress, newDataFormula)
                    Next
                    ' The dictionary is emptied after writing, so the next call starts with no
                    ' formula text carried over from this group.
                    AddEditDataFormula(strSheetName, True)
                    SetUserDefinedComments()
                    dctDataFormula.Clear()
                Else

                    For Each dr As DataRow In DataFormula
                        FormulaID = dr("FormulaID")
                        FormulaAddress = dr("FormulaAddress").ToString
                        strNewSheetName = strSheetName
                        If (strSheetName = strNewSheetName) AndAlso (FormulaAddress <> strPreviousText) Then
                            GetUserDefinedCommentsonly(strSheetName, dr("FormulaAddress").ToString())
                            strNewSheetName = strSheetName
                            strPreviousText = FormulaAddress
                        End If

                        cellValue = CommonFnct.GetFaxCodeData(strRange(3), strRange(4), CStr(dr("CellData")), strSheetName, dr("FormulaAddress").ToString())

                        If dctDataFormula.ContainsKey(FormulaAddress) = False Then
                            Formula = dr("Formula")
                        Else
                            Formula = dctDataFormula(FormulaAddress)
                        End If

                        If cellValue = "" Then
                            cellValue = CInt(0)
                        End If
                        newDataFormula = Formula.Replace(dr("CellData").ToString().Trim().Replace(" ", ""), cellValue)

                        If dctDataFormula.ContainsKey(FormulaAddress) = True Then
                            dctDataFormula.Remove(FormulaAddress)
                        End If
                        dctDataFormula.Add(FormulaAddress, newDataFormula)
                    Next
                    AddEditDataFormula(strSheetName, False)
                    SetUserDefinedComments()
                    dctDataFormula.Clear()
                End If

            End If


        Catch ex As Exception
            ' The error is logged and rethrown, so the caller's handler shows the message to the
            ' user.
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try
    End Sub

#End Region

#End Region


End Class
