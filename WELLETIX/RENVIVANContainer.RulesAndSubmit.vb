' Validates the engagement's field references against their configured rules and submits the
' engagement. It also remaps or deletes the references on the current page when that page's OCR
' template changes. EvaluateFaxFormFields runs each eligible field through EvaluateRule, which
' sends it to one rule checker. Every checker returns 1 for pass and 0 for fail.
' EvaluateFaxFormFields records the first failing rule's tip and sets the shared blnDignostics
' flag, which SubmitEngagement reads to decide whether to send the user back to correct fields or
' to save through the web service. All engagement arrays are walked from index 1.
Imports System.Data.SqlClient
Imports EvriFen
Imports System.Threading
Imports WELLETIX.CommonCode
Imports WELLETIX.RENVIVANContainer
Imports System.Text.RegularExpressions

Partial Public Class RENVIVANContainer
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Walks every live page and every reference on it, and stores a tip in Dignostics for each
    ''' correctable field that fails one of its up to ten rules. Pages are skipped when
    ''' DeleteOrganizerPage says so, when they are flagged deleted or permanently deleted, or when
    ''' they are superseded. Bookmark-only pages keep only references that carry a PSIdentifier.
    ''' </summary>
    Private Sub EvaluateFaxFormFields()

        Dim strEvaluatedValue As String
        Dim strDiagnostics As String = ""
        ' Holds 1 or 0 rather than a Boolean, to match the results of EvaluateRule. It is reset to
        ' 1 for each reference.
        Dim blnOCRCorrect As Integer = 1

        ' Class-level flag read by SubmitEngagement after this call. It is cleared here and only
        ' ever set to True below, so one failing field anywhere keeps it set.
        blnDignostics = False

        Try
            For m As Integer = 1 To UBound(objEngagement.arrRENVIVANPage)
                'Incase of new deleted page do not include it for verification
                If Not DeleteOrganizerPage(CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(m)) Then
                    'If the page is DELETED, then it should not be validated
                    If CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(m).IsDeleted <> "Y" And CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(m).IsPermanentlyDeleted <> "Y" Then
                        With objEngagement.arrRENVIVANPage(m)
                            'Even if there is no fax form based on imaged 9999 type form, fields can exist on page
                            'If page is superseeded then don't check

                            If Not .IsSuperseded Then
                                For n As Integer = 1 To UBound(.arrRENVIVANReference)
                                    If Not (CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(m).IsBookmarkOnly And .arrRENVIVANReference(n).PSIdentifier = "") Then

                                        blnOCRCorrect = 1

                                        With .arrRENVIVANReference(n)
                                            ' Frozen and duplicate references are neither checked
                                            ' nor cleared, so their existing Dignostics text is
                                            ' left as it is.
                                            If Not .FreezeData And Not .IsDuplicate = "Y" Then
                                                strEvaluatedValue = .VerifiedValue

                                                ' GoTo e0 leaves the reference loop entirely. It
                                                ' therefore skips every remaining reference on this
                                                ' page, not only the one marked IncorrectSSN or
                                                ' IncorrectEIN.
                                                If (.DataType = PVPLibrary.RENVIVANReference.DataTypeEnum.SSN Or .DataType = PVPLibrary.RENVIVANReference.DataTypeEnum.EIN) And (.VerifiedValue.ToLower = "IncorrectSSN".ToLower Or .VerifiedValue.ToLower = "IncorrectEIN".ToLower) Then
                                                    'If data is marked incorrect, do not evaluate fax form fields
                                                    GoTo e0
                                                Else
                                                    ' A missing value becomes the string "0" by implicit
                                                    ' conversion. A Required rule then passes, and a
                                                    ' Range rule sees a length of 1.
                                                    If strEvaluatedValue Is Nothing Then
                                                        strEvaluatedValue = 0
                                                    End If
                                                    ' Only fields flagged for correction are evaluated.
                                                    ' A field is also skipped if the user already typed
                                                    ' an override or if it is marked deleted.
                                                    If .ForCorrection = "Y" And .OverrideValue = "" And Not .Operation = PVPLibrary.RENVIVANReference.OperationEnum.Deleted Then

                                                        ' The rules run in order 1 to 10, and the first one
                                                        ' returning 0 stops the chain and supplies its tip.
                                                        ' For example, if Rule1 passes and Rule2 fails,
                                                        ' RuleTip2 is stored and Rules 3 to 10 never run. A
                                                        ' return of 2 from a comparison counts as a pass
                                                        ' here.
                                                        If EvaluateRule(.RuleType1, .Rule1, .PageID, CInt(.FaxRowNumber), CInt(.DataType), strEvaluatedValue) = 0 Then
                                                            blnOCRCorrect = 0
                                                            strDiagnostics = .RuleTip1
                                                        ElseIf EvaluateRule(.RuleType2, .Rule2, .PageID, CInt(.FaxRowNumber), CInt(.DataType), strEvaluatedValue) = 0 Then
                                                            blnOCRCorrect = 0
                                                            strDiagnostics = .RuleTip2
                                                        ElseIf EvaluateRule(.RuleType3, .Rule3, .PageID, CInt(.FaxRowNumber), CInt(.DataType), strEvaluatedValue) = 0 Then
                                                            blnOCRCorrect = 0
                                                            strDiagnostics = .RuleTip3
                                                        ElseIf EvaluateRule(.RuleType4, .Rule4, .PageID, CInt(.FaxRowNumber), CInt(.DataType), strEvaluatedValue) = 0 Then
                                                            blnOCRCorrect = 0
                                                            strDiagnostics = .RuleTip4
                                                        ElseIf EvaluateRule(.RuleType5, .Rule5, .PageID, CInt(.FaxRowNumber), CInt(.DataType), strEvaluatedValue) = 0 Then
                                                            blnOCRCorrect = 0
                                                            strDiagnostics = .RuleTip5
                                                        ElseIf EvaluateRule(.RuleType6, .Rule6, .PageID, CInt(.FaxRowNumber), CInt(.DataType), strEvaluatedValue) = 0 Then
                                                            blnOCRCorrect = 0
                                                            strDiagnostics = .RuleTip6
                                                        ElseIf EvaluateRule(.RuleType7, .Rule7, .PageID, CInt(.FaxRowNumber), CInt(.DataType), strEvaluatedValue) = 0 Then
                                                            blnOCRCorrect = 0
                                                            strDiagnostics = .RuleTip7
                                                        ElseIf EvaluateRule(.RuleType8, .Rule8, .PageID, CInt(.FaxRowNumber), CInt(.DataType), strEvaluatedValue) = 0 Then
                                                            blnOCRCorrect = 0
                                                            strDiagnostics = .RuleTip8
                                                        ElseIf EvaluateRule(.RuleType9, .Rule9, .PageID, CInt(.FaxRowNumber), CInt(.DataType), strEvaluatedValue) = 0 Then
                                                            blnOCRCorrect = 0
                                                            strDiagnostics = .RuleTip9
                                                        ElseIf EvaluateRule(.RuleType10, .Rule10, .PageID, CInt(.FaxRowNumber), CInt(.DataType), strEvaluatedValue) = 0 Then
                                                            blnOCRCorrect = 0
                                                            strDiagnostics = .RuleTip10
                                                        End If

                                                        ' A failing rule with an empty tip leaves the
                                                        ' field's old Dignostics text in place and does not
                                                        ' raise blnDignostics.
                                                        If blnOCRCorrect = 0 Then
                                                            If strDiagnostics <> "" Then
                                                                .Dignostics = strDiagnostics
                                                                blnDignostics = True
                                                            End If
                                                        Else
                                                            .Dignostics = ""
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End With
                                    End If
                                Next
                            End If
' Target of the IncorrectSSN/IncorrectEIN jump. Control resumes with the next page.
e0:
                        End With
                    End If
                End If
            Next
        Catch ex As Exception
            ' Any exception ends the loop for all remaining pages. blnDignostics keeps whatever it
            ' held when the error happened.
            CommonCode.WriteErrorInFile(ex, False, 0)
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches one rule to the checker for its kind and returns 1 (pass) or 0 (fail).
    ''' CheckComparison can also return 2.
    ''' </summary>
    Private Function EvaluateRule(ByVal strOcrRuleType As String, ByVal strOcrRule As String, ByVal intPageID As Integer, ByVal intFaxRowNumber As Integer, ByVal intDataType As Integer, ByVal strCurrentValue As String) As Integer
        Dim strDiagnostics As String = ""
        Dim blnReturn As Integer = 0

        ' A rule that cannot be evaluated fails, so its tip is shown and the other fields and
        ' pages are still checked.
        Try
            Select Case strOcrRuleType
                Case PVPLibrary.RENVIVANReference.OCRRuleEnum.Comparison

                    blnReturn = CheckComparison(strOcrRule, intPageID, intFaxRowNumber, intDataType)

                Case PVPLibrary.RENVIVANReference.OCRRuleEnum.List

                    blnReturn = CheckList(strOcrRule, strCurrentValue, intPageID, intFaxRowNumber)

                Case PVPLibrary.RENVIVANReference.OCRRuleEnum.Range

                    blnReturn = CheckRange(strOcrRule, strCurrentValue)

                Case PVPLibrary.RENVIVANReference.OCRRuleEnum.Required

                    blnReturn = CheckRequired(strOcrRule, strCurrentValue)

                Case PVPLibrary.RENVIVANReference.OCRRuleEnum.RegEx

                    blnReturn = CheckRegEx(strOcrRule, strCurrentValue)

                Case Else
                    ' A rule type matching none of the five kinds passes, so empty rule slots on a
                    ' reference never block it.
                    blnReturn = 1
            End Select
        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex, False, 0)
            blnReturn = 0
        End Try

        Return blnReturn

    End Function

    ''' <summary>
    ''' Evaluates a comparison formula through EvaluateFormula.ParseFormula1, using the group
    ''' instance (the fax row number) and the page.
    ''' </summary>
    Private Function CheckComparison(ByVal strExpression As String, ByVal intPageID As Integer, ByVal intGroupInstance As Integer, Optional ByVal DataType As Integer = 0) As Integer
        Dim objEvaluateFormula As New EvaluateFormula
        Dim strValue As String

        strValue = objEvaluateFormula.ParseFormula1(strExpression, intGroupInstance, intPageID, DataType)

        If strValue = "1" Then
            objEvaluateFormula = Nothing
            Return 1
        ElseIf strValue = "2" Then
            objEvaluateFormula = Nothing
            Return 2
        Else
            objEvaluateFormula = Nothing
            ' An empty result becomes 0 (fail). Any other text is converted to Integer on return.
            ' Text that cannot be converted throws, and EvaluateRule turns that into a fail.
            Return IIf(strValue = "", 0, strValue)
        End If
    End Function

    ''' <summary>
    ''' Passes (returns 1) when strData matches, ignoring case, any item in a comma-separated list.
    ''' Otherwise it returns 0.
    ''' </summary>
    Private Function CheckList(ByVal strExpression As String, ByVal strData As String, ByVal intPageID As Integer, ByVal intGroupInstance As Integer) As Integer
        Dim blnRule As Boolean = True
        Dim arrExp() As String
        Dim strValue As String = ""
        Dim dv As DataView

        ' Items are split on commas, so a quoted literal cannot itself contain a comma.
        arrExp = Split(strExpression, ",")

        Try
            For i As Integer = 0 To arrExp.Length - 1
                ' Each item's outer delimiters choose its source: [name] is a drop-down list,
                ' {code} a formula value, <code> proforma data, and "text" a literal. An item
                ' without matching delimiters is ignored.
                If Mid(arrExp(i), 1, 1) = "[" And Mid(arrExp(i), arrExp(i).Length, 1) = "]" Then
                    dv = New DataView
                    dv = CommonCode.objRENVIVAN.objDropDownList.GetDDDataView(Mid(arrExp(i), 2, arrExp(i).Length - 2))
                    ' Exit For here leaves only this inner loop, so the outer loop goes on to the
                    ' following items even after a drop-down match.
                    For j As Integer = 0 To dv.Count - 1
                        If UCase(strData) = UCase(dv(j).Item("ParameterDetailValue")) Then
                            blnRule = False
                            Exit For
                        End If
                    Next
                    dv = Nothing
                ElseIf Mid(arrExp(i), 1, 1) = "{" And Mid(arrExp(i), arrExp(i).Length, 1) = "}" Then
                    Dim objEvaluateFormula As New EvaluateFormula
                    Dim strValue1 As String

                    strValue1 = objEvaluateFormula.GetValue(Mid(arrExp(i), 2, arrExp(i).Length - 2), intPageID, intGroupInstance, False)

                    ' GetValue's result may carry extra parts after "~~"; only the first part is
                    ' compared.
                    strValue = Split(strValue1, "~~")(0)
                    If UCase(strData) = UCase(strValue) Then
                        blnRule = False
                        Exit For
                    End If
                    objEvaluateFormula = Nothing
                ElseIf Mid(arrExp(i), 1, 1) = "<" And Mid(arrExp(i), arrExp(i).Length, 1) = ">" Then
                    ' A "-1" sets the result back to fail, even if an earlier drop-down item had
                    ' matched. A match on the proforma value passes and ends the loop.
                    strValue = GetProformaValue(Mid(arrExp(i), 2, arrExp(i).Length - 2), strData)
                    If strValue = "-1" Then
                        blnRule = True
                    ElseIf UCase(strData) = UCase(strValue) Then
                        blnRule = False
                        Exit For
                    End If
                ElseIf Mid(arrExp(i), 1, 1) = """" And Mid(arrExp(i), arrExp(i).Length, 1) = """" Then
                    If UCase(strData) = UCase(Mid(arrExp(i), 2, arrExp(i).Length - 2)) Then
                        blnRule = False
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
        End Try

        ' Exceptions inside the loop are swallowed, so the result is whatever blnRule held at that
        ' moment.
        If blnRule Then
            Return 0
        Else
            Return 1
        End If
    End Function

    ''' <summary>
    ''' Looks up proforma rows whose FieldDWPCode equals strDWPCode. It returns the stored value
    ''' when one of those rows equals strValue, ignoring case.
    ''' </summary>
    Private Function GetProformaValue(ByVal strDWPCode As String, ByVal strValue As String) As String
        Dim blnFound As Boolean = False

        For i As Integer = 1 To UBound(objEngagement.arrRENVIVANProformadData)
            If objEngagement.arrRENVIVANProformadData(i).FieldDWPCode = strDWPCode Then
                blnFound = True
                If UCase(objEngagement.arrRENVIVANProformadData(i).Value) = UCase(strValue) Then
                    Return objEngagement.arrRENVIVANProformadData(i).Value
                End If
            End If
        Next

        ' "-1" means the code exists but none of its values match. If the code is absent, the
        ' function ends without a Return and gives Nothing.
        If blnFound Then
            Return "-1"
        End If

    End Function

    ''' <summary>
    ''' Checks string length against comma-separated MIN-n and MAX-n bounds. For example,
    ''' "MIN-3,MAX-9" passes "12345" (length 5) and fails "12" (length 2). Other items are ignored.
    ''' </summary>
    Private Function CheckRange(ByVal strExpression As String, ByVal strValue As String) As Integer
        Dim arrExp() As String
        Dim arrRange() As String

        arrExp = Split(strExpression, ",")

        For i As Integer = 0 To arrExp.Length - 1
            ' A bound without "-" or with a non-numeric number throws here, and EvaluateRule
            ' treats that as a fail.
            arrRange = Split(arrExp(i), "-")
            If UCase(arrRange(0)) = "MIN" Then
                If CInt(arrRange(1)) > strValue.Length Then
                    Return 0
                End If
            ElseIf UCase(arrRange(0)) = "MAX" Then
                If CInt(arrRange(1)) < strValue.Length Then
                    Return 0
                End If
            End If
        Next

        Return 1
    End Function

    ''' <summary>
    ''' Only the expression "Y" makes the field mandatory. Any other expression always passes.
    ''' </summary>
    Private Function CheckRequired(ByVal strExpression As String, ByVal strValue As String) As Integer
        If strExpression = "Y" Then
            If strValue.Length <= 0 Then
                Return 0
            Else
                Return 1
            End If
        Else
            Return 1
        End If
    End Function

    Private Function CheckRegEx(ByVal strExpression As String, ByVal strValue As String) As Integer

        ' IsMatch succeeds on a match anywhere in the value unless the pattern is anchored. An
        ' invalid pattern throws and is counted as a fail by EvaluateRule.
        If Not Regex.IsMatch(strValue, strExpression, RegexOptions.IgnoreCase) Then
            Return 0
        Else
            Return 1
        End If

    End Function

    ''' <summary>
    ''' Saves the current page, asks for confirmation, runs the blocking checks, and then either
    ''' sends the user to fix fields or saves the engagement through the web service and closes the
    ''' form. BlnNoData jumps straight to the save, skipping the de-duplication, the page save, the
    ''' confirmation and every check.
    ''' </summary>
    Public Sub SubmitEngagement(Optional ByVal BlnNoData As Boolean = False)
        If BlnNoData Then
            GoTo SubmitData
        End If

        ' Duplicate references and the page save happen before the confirmation, so they persist
        ' in memory even if the user answers No.
        RemoveDuplicateReferences() 'Remove duplicate reference of DataTypeEnum.header or DataTypeEnum.structuredtable

        'Save this page data
        SaveData()

        If MessageBox.Show("Are you sure you want to submit the engagement?", "GalleVik", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

            If CommonCode.objRENVIVAN.FromServiceCenter = True Then

                ' Uncertain-field and blank-field checks are skipped while the engagement is both
                ' flagged for scan verification and in it. The uncertain-field check runs only for
                ' engagements from the service center.
                If Not (objEngagement.ScanVerification = "Y" And objEngagement.InScanVerification = "Y") Then
                    If CheckUncertainField() Then
                        MessageBox.Show("There are some uncertain fields to verify. Please check.", "GalleVik", MessageBoxButtons.OK)
                        blnInCorrection = True
                        Exit Sub
                    End If
                End If
            End If

            ' In scan verification EvaluateFaxFormFields does not run, so blnDignostics keeps the
            ' value from its last run.
            If Not (objEngagement.ScanVerification = "Y" And objEngagement.InScanVerification = "Y") Then
                If CheckBlankField() Then
                    MessageBox.Show("There are some blank fields to verify. Please check.", "GalleVik", MessageBoxButtons.OK)
                    Exit Sub
                End If

                If Not CheckPrimaryField() Then
                    'we are only providing warning if there is no primary field on page, it is user's call whether wants to populate the other fields on page or not
                    If MessageBox.Show("There are no primary fields on this page.Still you want to submit the return?", "GalleVik", MessageBoxButtons.OKCancel) = DialogResult.Cancel Then Exit Sub
                End If

                'Validate OCR fields only if it is ScanVerification=N. For ScanVerfication=Y, only necessary fields from fax forms should be verified, as all other informations has been gathered from imaging
                EvaluateFaxFormFields() 'Evaluate values from fax form and ocr rules

            End If

            ' Another save already in progress stops this one before anything is sent.
            If CommonCode.blnInProcess = True Then
                Exit Sub
            End If

            ' A failing rule sends the user to page 1 in correction mode and highlights the first
            ' field needing attention, instead of saving.
            If blnDignostics Then

                blnPageChangeMode = True
                Me.objSD.GoToPage(1, False, False, False)
                blnPageChangeMode = False
                blnInCorrection = True
                HighlightFirstUncertainField(False, True)
            Else
' Also reached directly through GoTo when BlnNoData is True.
SubmitData:
                blnInCorrection = False

                Dim objSV As New SPVerification
                Dim objSVWizard As New SPVerificationWizard

                Try
                    ' Set before the web call and cleared again in Finally, so the check above
                    ' rejects overlapping submits.
                    CommonCode.blnInProcess = True

                    CommonCode.StartVerification(True)

                    CommonCode.SetLoadingMessage("Saving information...")
                    ' The pause and DoEvents let the loading message paint before the blocking web
                    ' call.
                    Thread.Sleep(500)
                    Application.DoEvents()

                    ' In scan verification the last page is recorded as the first page's ID.
                    If objEngagement.ScanVerification = "Y" And objEngagement.InScanVerification = "Y" Then
                        objEngagement.LastPageID = objEngagement.arrRENVIVANPage(1).ID
                    End If

                    objSV.SetUrl = CommonCode.gstrWebServicePath

                    CommonCode.objRENVIVAN.ShowSavingFormInStatus(True, "")

                    Cursor.Current = Cursors.WaitCursor

                    ' The engagement returned by the service replaces objEngagement entirely.
                    objEngagement = objSV.SaveEngagement(CommonCode.strGUID, objEngagement, intUserID, True)

                    CommonCode.blnInProcess = False

                    ' The form closes only on an empty ErrorDescription. On an error it stays open
                    ' with the returned engagement.
                    If objEngagement.ErrorDescription = "" Then
                        blnSaved = True
                        Me.Close()
                    End If
                Catch ex As Exception
                    Throw ex

                Finally
                    CommonCode.blnInProcess = False
                    objSV = Nothing
                    objSVWizard = Nothing
                    ' Not once the window has closed: under Mono the status's DoEvents would take the quit message of the
                    ' closed main window, and the program would not end.
                    If Not IsDisposed Then CommonCode.objRENVIVAN.ShowSavingFormInStatus(False, "")

                    Cursor.Current = Cursors.Default

                    ' Errors while closing the animation form are ignored, so they cannot mask an
                    ' exception thrown above.
                    Try
                        If CommonCode.frmGIF IsNot Nothing Then
                            CommonCode.frmGIF.Close()
                            CommonCode.frmGIF = Nothing
                        End If
                    Catch ex As Exception
                    End Try
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Linear search of the engagement's form types by ID. If no entry matches, the function ends
    ''' without a Return and gives Nothing.
    ''' </summary>
    Public Function GetProformaFormType(ByVal intFormTypeID As Integer) As PVPLibrary.RENVIVANFormType
        For i As Integer = 1 To UBound(objEngagement.arrRENVIVANFormType)
            If objEngagement.arrRENVIVANFormType(i).ID = intFormTypeID Then
                Return objEngagement.arrRENVIVANFormType(i)
            End If
        Next

    End Function

    ''' <summary>
    ''' Re-targets the references on the page at SourceDocCurPageIndex after its OCR template
    ''' changes, and marks the page as modified and not superseded. The default of -1 means no new
    ''' template, and every reference is marked deleted.
    ''' </summary>
    Public Sub DeleteRefOnSelectedPage(Optional ByVal NewOCRTemplateID As Integer = -1)

        Me.Cursor = Cursors.WaitCursor

        'If no new OCR template is selected then mark all references as deleted
        If NewOCRTemplateID = -1 Then
            For j As Integer = 1 To UBound(CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.objSD.SourceDocCurPageIndex).arrRENVIVANReference)
                Dim objRENVIVANReference As PVPLibrary.RENVIVANReference = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.objSD.SourceDocCurPageIndex).arrRENVIVANReference(j)
                objRENVIVANReference.Operation = PVPLibrary.RENVIVANReference.OperationEnum.Deleted
            Next
        Else
            Dim blnMatchFound As Boolean = False
            For j As Integer = 1 To UBound(CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.objSD.SourceDocCurPageIndex).arrRENVIVANReference)

                Dim objRENVIVANReference As PVPLibrary.RENVIVANReference = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.objSD.SourceDocCurPageIndex).arrRENVIVANReference(j)

                ' References already marked deleted are left untouched and are never revived.
                If Not objRENVIVANReference.Operation = PVPLibrary.RENVIVANReference.OperationEnum.Deleted Then
                    blnMatchFound = False

                    '3) Now check whether current reference exist in New OCR template in the same order
                    For k As Integer = 1 To UBound(CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(NewOCRTemplateID).arrRENVIVANTemplate(1).arrRENVIVANTemplateField)
                        ' Matching uses trimmed, case-insensitive FaxDWPCode against the fields of
                        ' the first template in the new OCR template, so field order does not
                        ' matter. The first match wins.
                        If LCase(objRENVIVANReference.FaxDWPCode.Trim()) = LCase(CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(NewOCRTemplateID).arrRENVIVANTemplate(1).arrRENVIVANTemplateField(k).FaxDWPCode.Trim()) Then
                            objRENVIVANReference.FaxFormFieldID = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(NewOCRTemplateID).arrRENVIVANTemplate(1).arrRENVIVANTemplateField(k).FaxFormFieldID
                            objRENVIVANReference.FaxFormID = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(NewOCRTemplateID).arrRENVIVANTemplate(1).arrRENVIVANTemplateField(k).FaxFormID
                            ' The template ID is copied from the page's TemplateID, not from
                            ' NewOCRTemplateID, so it takes whatever value the page holds when
                            ' this runs.
                            objRENVIVANReference.OCRTemplateID = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.objSD.SourceDocCurPageIndex).TemplateID
                            objRENVIVANReference.Operation = PVPLibrary.RENVIVANReference.OperationEnum.Modified
                            blnMatchFound = True
                            ' Unfreezing makes EvaluateFaxFormFields check the remapped field
                            ' again on submit.
                            objRENVIVANReference.FreezeData = False
                            Exit For
                        End If
                    Next

                    ' A reference whose code has no counterpart in the new template is marked
                    ' deleted.
                    If Not blnMatchFound Then objRENVIVANReference.Operation = PVPLibrary.RENVIVANReference.OperationEnum.Deleted
                End If
            Next
        End If

        Me.Cursor = Cursors.Default

        'Marked page, supersede false
        CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.objSD.SourceDocCurPageIndex).IsSuperseded = False
        ' Clearing EngagementFormID, together with IsSuperseded, detaches the page from any form
        ' it was superseded onto.
        CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.objSD.SourceDocCurPageIndex).EngagementFormID = 0
        CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.objSD.SourceDocCurPageIndex).Operation = PVPLibrary.RENVIVANPage.OperationEnum.Modified


        CommonCode.objRENVIVAN.IsSupercededPage = False

        If CommonCode.objRENVIVAN.objSD.IsSourceDocPrimary Then
            ' The loading flag is held only while the superseded combo is set to 0, and it is
            ' cleared right after.
            CommonCode.objRENVIVAN.objIV.blnIsSupersededComboLoading = True
            CommonCode.objRENVIVAN.objIV.cmbSuperSeded.SelectedValue = 0
            CommonCode.objRENVIVAN.objIV.blnIsSupersededComboLoading = False
        End If


        ' Redrawing follows the data changes above, so the views show the new Deleted and Modified
        ' states.
        Me.objSD.RedrawReferences()

        If CommonCode.objRENVIVAN.objSD.IsSourceDocPrimary Then
            Me.objIF.SuspendLayout()
            Me.objIF.DrawControls()
            Me.objIF.ResumeLayout()
        End If

        If Not CommonCode.objRENVIVAN.objSD Is Nothing Then
            CommonCode.objRENVIVAN.objSD.RedrawAllConcernedSourceDocumentsVW("")
        End If
    End Sub

End Class
