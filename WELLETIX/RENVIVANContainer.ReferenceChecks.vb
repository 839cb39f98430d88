' Prepares the engagement's pages for saving and keeps the status bar current. It marks duplicate
' references as deleted, finds the first reference that is uncertain and unverified or left blank
' and moves to it, and checks that multi-instance forms have a primary reference. All of these
' skip organizer pages that DeleteOrganizerPage excludes, as well as pages flagged deleted or
' permanently deleted. They walk the 1-based page and reference arrays from index 1, and wrap each
' GoToPage call in blnPageChangeMode. The rest totals one field across pages that share the
' selected page's template, reloads the selected page when a timer finds its ID listed, and swaps
' the saving and locked status images.
Imports System.Security.Cryptography
Partial Public Class RENVIVANContainer
    Inherits System.Windows.Forms.Form

#Region "Remove Duplicate References"

    ''' <summary>
    ''' Works page by page: eligible references are grouped by form, field and row; in each group
    ''' holding more than one, a primary is chosen and the rest get Operation Deleted. An exception
    ''' stops the scan silently, and changes already made to earlier pages stay.
    ''' </summary>
    Private Sub RemoveDuplicateReferences()
        Dim objRENVIVANPage As PVPLibrary.RENVIVANPage = Nothing
        Dim objRENVIVANReference As PVPLibrary.RENVIVANReference = Nothing
        Dim hshRef As New Hashtable
        Dim strKey As String
        Dim alTmpRef As ArrayList
        Dim intPrimeRefIndex As Integer

        Try
            ' Starts at 1, so index 0 of the page array is never visited.
            For j As Integer = 1 To UBound(CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage)
                ' A fresh table for each page means duplicates are only found within one page,
                ' never across pages.
                hshRef = New Hashtable
                ' The organizer check runs before the deleted flags, so an excluded page is
                ' skipped whatever its flags say.
                If DeleteOrganizerPage(CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(j)) Then
                    'do nothing
                ElseIf CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(j).IsDeleted <> "Y" And CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(j).IsPermanentlyDeleted <> "Y" Then
                    objRENVIVANPage = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(j)
                    For i As Integer = 1 To UBound(objRENVIVANPage.arrRENVIVANReference)
                        objRENVIVANReference = objRENVIVANPage.arrRENVIVANReference(i)
                        ' Summary, footer, already deleted and frozen references never join a
                        ' group, so this method never marks them deleted.
                        If objRENVIVANReference.RefType <> PVPLibrary.RENVIVANReference.ReferenceTypeEnum.SummaryReference And _
                            objRENVIVANReference.DataType <> PVPLibrary.RENVIVANReference.DataTypeEnum.Footer And _
                            objRENVIVANReference.Operation <> PVPLibrary.RENVIVANReference.OperationEnum.Deleted And _
                            objRENVIVANReference.FreezeData = False Then
                            ' Example: form 12, field 7, row 0 gives the key "12-7-0"; references
                            ' sharing all three parts fall into the same list.
                            strKey = objRENVIVANReference.FaxFormID & "-" & objRENVIVANReference.FaxFormFieldID & "-" & objRENVIVANReference.FaxRowNumber
                            ' The Hashtable indexer returns Nothing for a missing key, so the
                            ' first reference seen for a key creates its list.
                            If hshRef(strKey) Is Nothing Then
                                hshRef(strKey) = New ArrayList
                            End If

                            ' Stores the array index rather than the reference, so the later loops
                            ' read back into objRENVIVANPage.arrRENVIVANReference.
                            DirectCast(hshRef(strKey), ArrayList).Add(i)

                        End If
                    Next

                    ' Only reference objects are changed inside this loop, not the table, so
                    ' enumerating its keys stays valid.
                    For Each strKey In hshRef.Keys
                        If DirectCast(hshRef(strKey), ArrayList).Count > 1 Then 'more than 1 reference for the same form/form field/row
                            alTmpRef = DirectCast(hshRef(strKey), ArrayList)
                            ' Zero means no primary found, which cannot clash with a real index
                            ' because references start at 1.
                            intPrimeRefIndex = 0
                            ' The loop does not exit on a match, so the last match wins. Example:
                            ' group 3, 5, 8 with 3 and 8 filled and FromOCR 0 gives primary 8.
                            For Each inttmpRef As Integer In alTmpRef   'first check for reference which is from ocr=0 & filled
                                objRENVIVANReference = objRENVIVANPage.arrRENVIVANReference(inttmpRef)
                                If objRENVIVANReference.FromOCR = 0 And objRENVIVANReference.VerifiedValue <> "" Then
                                    intPrimeRefIndex = inttmpRef
                                End If
                            Next inttmpRef
                            ' Falls back to filled references with FromOCR 1, again keeping the
                            ' last match; other FromOCR values are never candidates.
                            If intPrimeRefIndex = 0 Then 'primary reference not found so check for ocr=1 reference
                                For Each inttmpRef As Integer In alTmpRef
                                    objRENVIVANReference = objRENVIVANPage.arrRENVIVANReference(inttmpRef)
                                    If objRENVIVANReference.FromOCR = 1 And objRENVIVANReference.VerifiedValue <> "" Then
                                        intPrimeRefIndex = inttmpRef
                                    End If
                                Next inttmpRef
                            End If
                            ' When no reference in the group has a verified value, nothing is
                            ' deleted. Example: indices 3 and 5 both blank leaves both live.
                            If intPrimeRefIndex > 0 Then 'Now we have found original reference
                                For Each inttmpRef As Integer In alTmpRef   'consider remaining reference of the same form/field & older/updated reference
                                    If intPrimeRefIndex <> inttmpRef Then
                                        objRENVIVANPage.arrRENVIVANReference(inttmpRef).Operation = PVPLibrary.RENVIVANReference.OperationEnum.Deleted
                                    End If
                                Next inttmpRef
                            End If
                        End If
                    Next strKey
                End If
            Next j
        Catch ex As Exception
            'Do nothing
        Finally
            ' Runs on success and after a swallowed exception alike.
            objRENVIVANPage = Nothing
            objRENVIVANReference = Nothing
            hshRef = Nothing
        End Try
    End Sub

#End Region 'Remove Duplicate References

    'Shows the error messages on saving the page.
    'This function highlights the references with Uncertaingty checkbok checked but not verified

#Region "Check uncertain field"

    ''' <summary>
    ''' Returns True after moving to the first live reference, in page order, with UnCertainChar
    ''' above zero, Verified "N" and not deleted. Returns False, without navigating, when none is
    ''' found.
    ''' </summary>
    Private Function CheckUncertainField() As Boolean
        Dim FindUncertainField As Boolean = False
        Dim objRENVIVANPage As PVPLibrary.RENVIVANPage
        Dim objRENVIVANReference As PVPLibrary.RENVIVANReference
        For k As Integer = 1 To UBound(CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage)
            If CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(k).IsDeleted <> "Y" And CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(k).IsPermanentlyDeleted <> "Y" Then
                objRENVIVANPage = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(k)
                ' Unlike CheckBlankField and CheckPrimaryField, superseded pages are skipped here
                ' too.
                If DeleteOrganizerPage(objRENVIVANPage) OrElse objRENVIVANPage.IsSuperseded Then 'do nothing
                Else
                    If objRENVIVANPage.IsSuperseded = False Then
                        For i As Integer = 1 To UBound(objRENVIVANPage.arrRENVIVANReference)
                            objRENVIVANReference = objRENVIVANPage.arrRENVIVANReference(i)
                            ' On bookmark-only pages, references with an empty PSIdentifier are
                            ' not checked.
                            If CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(k).IsBookmarkOnly = True And objRENVIVANReference.PSIdentifier = "" Then
                                'do nothing
                            Else
                                If objRENVIVANReference.UnCertainChar > 0 And objRENVIVANReference.Verified = "N" And objRENVIVANReference.Operation <> PVPLibrary.RENVIVANReference.OperationEnum.Deleted Then
                                    blnPageChangeMode = True
                                    ' The page is shown before the reference is selected and
                                    ' highlighted, so the reference being highlighted is on the
                                    ' displayed page.
                                    GoToPage(k, False, False)
                                    blnPageChangeMode = False
                                    CommonCode.objRENVIVAN.SelectReferenceFromOutside(objRENVIVANReference)
                                    HighlightReference(objRENVIVANReference.ID)

                                    FindUncertainField = True
                                    ' Leaves only the reference loop; the check after it ends the
                                    ' page loop as well.
                                    Exit For
                                End If
                            End If
                        Next

                        If FindUncertainField Then Exit For
                    End If
                End If
            End If
        Next
        CheckUncertainField = FindUncertainField
        objRENVIVANPage = Nothing
        objRENVIVANReference = Nothing
    End Function

#End Region 'Check uncertain field

#Region "Delete Organizer Page"

    ''' <summary>
    ''' Returns True only for a non-null page whose positive TemplateID resolves to a template with
    ''' DocumentTypeID 3 while the engagement's DeleteOrganizerData is above zero. Any exception
    ''' yields False.
    ''' </summary>
    Private Function DeleteOrganizerPage(ByVal Pg As PVPLibrary.RENVIVANPage) As Boolean
        Dim DeletePage As Boolean = False
        Dim iTmplIndex As Integer
        Try
            If Not Pg Is Nothing Then
                If Pg.TemplateID > 0 Then
                    iTmplIndex = CommonCode.objRENVIVAN.objEngagement.GetSPVOCRTemplateIndex(Pg.TemplateID)
                    ' AndAlso prevents indexing the template array when the lookup gives 0 or
                    ' less.
                    If iTmplIndex > 0 AndAlso CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(iTmplIndex).DocumentTypeID = 3 Then
                        If CommonCode.objRENVIVAN.objEngagement.DeleteOrganizerData > 0 Then
                            DeletePage = True
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            'Do Nothing
        End Try
        Return DeletePage
    End Function

#End Region 'Delete Organizer Page

#Region "Check Blank Field"

    'Shows the error messages on saving the page.
    'This function highlights the references with blank verified value
    'Same logic is being used for showing the error message on creating the fax
    Private Function CheckBlankField() As Boolean
        ' Uses the same navigate, select and highlight order as CheckUncertainField, stopping at
        ' the first blank reference. The test is an exact empty VerifiedValue, so a value of
        ' spaces counts as filled here, unlike in NoofEmptyFieldsPresent.
        Dim FindBlankField As Boolean = False
        Dim objRENVIVANPage As PVPLibrary.RENVIVANPage
        Dim objRENVIVANReference As PVPLibrary.RENVIVANReference
        For k As Integer = 1 To UBound(CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage)
            If DeleteOrganizerPage(CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(k)) Then
                'Do nothing
            ElseIf CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(k).IsDeleted <> "Y" And CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(k).IsPermanentlyDeleted <> "Y" Then
                objRENVIVANPage = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(k)
                For i As Integer = 1 To UBound(objRENVIVANPage.arrRENVIVANReference)
                    objRENVIVANReference = objRENVIVANPage.arrRENVIVANReference(i)
                    ' On bookmark-only pages, references with an empty PSIdentifier are not
                    ' checked.
                    If CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(k).IsBookmarkOnly = True And objRENVIVANReference.PSIdentifier = "" Then
                        'do nothing
                    Else
                        ' Applies the same exclusions as the duplicate grouping (summary, footer,
                        ' deleted, frozen) and adds the blank-value test.
                        If objRENVIVANReference.RefType <> PVPLibrary.RENVIVANReference.ReferenceTypeEnum.SummaryReference And _
                            objRENVIVANReference.VerifiedValue = "" And _
                            objRENVIVANReference.DataType <> PVPLibrary.RENVIVANReference.DataTypeEnum.Footer And _
                            objRENVIVANReference.Operation <> PVPLibrary.RENVIVANReference.OperationEnum.Deleted And _
                            objRENVIVANReference.FreezeData = False Then
                            blnPageChangeMode = True
                            GoToPage(k, False, False)
                            blnPageChangeMode = False
                            CommonCode.objRENVIVAN.SelectReferenceFromOutside(objRENVIVANReference)
                            HighlightReference(objRENVIVANReference.ID)
                            FindBlankField = True
                            Exit For
                        End If
                    End If
                Next

                If FindBlankField Then Exit For
            End If
        Next
        CheckBlankField = FindBlankField
        objRENVIVANPage = Nothing
        objRENVIVANReference = Nothing
    End Function

#End Region 'Check Blank Field

#Region "Check Primary Field"

    'Checks primary fail for multiinstance fax forms on saving the page.
    'This function highlights the references which are not from the primary fail
    Private Function CheckPrimaryField() As Boolean
        ' For each live page whose template needs a primary check and which has live references,
        ' at least one non-deleted reference must have PSIdentifier "P". The first page that fails
        ' is shown and False is returned.
        Dim FindPrimaryField As Boolean = False
        Dim objRENVIVANPage As PVPLibrary.RENVIVANPage
        Dim objRENVIVANReference As PVPLibrary.RENVIVANReference
        For k As Integer = 1 To UBound(CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage)
            If DeleteOrganizerPage(CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(k)) Then
                'do nothing
            ElseIf CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(k).IsDeleted <> "Y" And CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(k).IsPermanentlyDeleted <> "Y" Then
                objRENVIVANPage = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(k)
                ' Reset for each page. Since a skipped page leaves the value untouched, an
                ' engagement with no pages, or with every page skipped, returns False.
                FindPrimaryField = False
                If IsMultiInstanceForm(objRENVIVANPage.TemplateID) Then
                    ' A page with no live non-summary references passes without further checks.
                    If CheckReferenceExist(objRENVIVANPage) Then
                        For i As Integer = 1 To UBound(objRENVIVANPage.arrRENVIVANReference)
                            objRENVIVANReference = objRENVIVANPage.arrRENVIVANReference(i)
                            ' This scan does not exclude summary references, so a non-deleted
                            ' summary reference marked "P" satisfies the check.
                            If objRENVIVANReference.PSIdentifier = "P" And objRENVIVANReference.Operation <> PVPLibrary.RENVIVANReference.OperationEnum.Deleted Then
                                FindPrimaryField = True
                                Exit For
                            End If
                        Next
                        ' Only navigates; unlike the other checks, no reference is selected or
                        ' highlighted.
                        If FindPrimaryField = False Then
                            'Go to the page only when no reference is from primary fail, this will stop irritating page change
                            blnPageChangeMode = True
                            GoToPage(k, False, False)
                            blnPageChangeMode = False
                        End If
                    Else
                        FindPrimaryField = True
                    End If
                    If FindPrimaryField = False Then Exit For
                Else
                    FindPrimaryField = True 'Since there is only one fail in this form so no need for checking primary fail
                End If
            End If
        Next
        CheckPrimaryField = FindPrimaryField
        objRENVIVANPage = Nothing
        objRENVIVANReference = Nothing
    End Function

#End Region 'Check Primary Field

    ''' <summary>
    ''' True when the template's FaxFormInstance is "M" and CheckPrimary is set, and also when the
    ''' ID is 0 or less or the lookup returns Nothing. Otherwise the function's default value,
    ''' False, is returned. Reads objEngagement rather than CommonCode.objRENVIVAN.objEngagement.
    ''' </summary>
    Private Function IsMultiInstanceForm(ByVal intTemplateID As Integer) As Boolean
        Dim objFaxForm As PVPLibrary.SPVOCRTemplate
        If intTemplateID > 0 Then
            objFaxForm = objEngagement.arrSPVOCRTemplate(objEngagement.GetSPVOCRTemplateIndex(intTemplateID))
            If Not objFaxForm Is Nothing Then
                If objFaxForm.FaxFormInstance = "M" And objFaxForm.CheckPrimary Then
                    IsMultiInstanceForm = True
                End If
            Else
                Return True
            End If
        Else
            objFaxForm = Nothing
            Return True
        End If
        objFaxForm = Nothing
    End Function

#Region "Check Reference Exist"

    ''' <summary>
    ''' With no argument it checks the page at objSD.SourceDocCurPageIndex. Returns True at the
    ''' first reference that is neither a summary nor deleted.
    ''' </summary>
    Public Function CheckReferenceExist(Optional ByVal objPage As PVPLibrary.RENVIVANPage = Nothing) As Boolean
        Dim blnRefExist As Boolean = False
        Dim objRef As PVPLibrary.RENVIVANReference
        If objPage Is Nothing Then objPage = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.objSD.SourceDocCurPageIndex)
        For I As Integer = 1 To UBound(objPage.arrRENVIVANReference)
            objRef = objPage.arrRENVIVANReference(I)
            If objRef.RefType <> PVPLibrary.RENVIVANReference.ReferenceTypeEnum.SummaryReference AndAlso _
                                        objRef.Operation <> PVPLibrary.RENVIVANReference.OperationEnum.Deleted Then
                blnRefExist = True
                Exit For
            End If
        Next
        CheckReferenceExist = blnRefExist
        ' Clears only the local ByVal copy of the reference; the caller's variable is unaffected.
        objPage = Nothing
        objRef = Nothing
    End Function

#End Region 'Check Reference Exist

#Region "Function to display the total"

    ''' <summary>
    ''' Uses two passes over pages that share the selected page's TemplateID and are not superseded.
    ''' The first builds a label for each page and writes it into every reference's Identifier. The
    ''' second sums this field over references whose Identifier matches the selected page's label.
    ''' </summary>
    Public Sub DisplayTotal(ByVal intFaxFormFieldID As Integer)
        Dim dblTotal As Double
        Dim intPageFaxFormID As Integer
        Dim strparamVerifiedValue As String
        Dim strStatusTotal As String
        Dim intSelectedPageFaxFormID As Integer
        Dim paramint As Integer
        Dim strparamPSIdentifier As String
        Dim intRef As Integer
        Dim j As Integer
        Dim k As Integer

        Try
            strparamVerifiedValue = ""
            strStatusTotal = ""
            ' The selected page's TemplateID is the only grouping criterion for both passes.
            intPageFaxFormID = objEngagement.arrRENVIVANPage(SelectedPageIndex).TemplateID
            intSelectedPageFaxFormID = objEngagement.arrRENVIVANPage(SelectedPageIndex).ID
            For i As Integer = 1 To UBound(objEngagement.arrRENVIVANPage)
                If objEngagement.arrRENVIVANPage(i).TemplateID = intPageFaxFormID And objEngagement.arrRENVIVANPage(i).IsSuperseded = False Then
                    ' Reset for each page so one page's label never carries over to the next.
                    strparamVerifiedValue = ""

                    intRef = UBound(objEngagement.arrRENVIVANPage(i).arrRENVIVANReference)
                    For j = 1 To intRef
                        If objEngagement.arrRENVIVANPage(i).arrRENVIVANReference(j).Operation <> PVPLibrary.RENVIVANReference.OperationEnum.Deleted Then
                            strparamPSIdentifier = objEngagement.arrRENVIVANPage(i).arrRENVIVANReference(j).PSIdentifier
                            ' Only row 0 counts. With "P" Smith, then "S" A in array order, the
                            ' label is "Smith(A)". If "S" comes first, the later "P" overwrites
                            ' it, leaving "Smith". Among several "P" references, the last one
                            ' wins.
                            If strparamPSIdentifier = "P" Then
                                If objEngagement.arrRENVIVANPage(i).arrRENVIVANReference(j).FaxRowNumber = 0 Then
                                    strparamVerifiedValue = objEngagement.arrRENVIVANPage(i).arrRENVIVANReference(j).VerifiedValue
                                End If
                            ElseIf strparamPSIdentifier = "S" Then
                                If objEngagement.arrRENVIVANPage(i).arrRENVIVANReference(j).FaxRowNumber = 0 Then
                                    If strparamVerifiedValue <> "" Then
                                        strparamVerifiedValue = strparamVerifiedValue & "(" & objEngagement.arrRENVIVANPage(i).arrRENVIVANReference(j).VerifiedValue & ")"
                                    Else
                                        strparamVerifiedValue = objEngagement.arrRENVIVANPage(i).arrRENVIVANReference(j).VerifiedValue
                                    End If
                                End If
                            End If
                        End If
                    Next

                    If objEngagement.arrRENVIVANPage(i).IsSuperseded = False Then
                        For paramint = 1 To UBound(objEngagement.arrRENVIVANPage(i).arrRENVIVANReference)
                            ' Overwrites Identifier on every reference of the page, deleted ones
                            ' included, on every call.
                            objEngagement.arrRENVIVANPage(i).arrRENVIVANReference(paramint).Identifier = strparamVerifiedValue
                        Next

                        If objEngagement.arrRENVIVANPage(i).ID = intSelectedPageFaxFormID Then
                            ' Stays empty when the selected page has no label, and then the total
                            ' shown is 0.
                            strStatusTotal = strparamVerifiedValue

                        End If
                    End If
                End If
            Next

            dblTotal = 0
            If Not strStatusTotal = "" Then

                For p As Integer = 1 To UBound(objEngagement.arrRENVIVANPage)
                    If objEngagement.arrRENVIVANPage(p).TemplateID = intPageFaxFormID And objEngagement.arrRENVIVANPage(p).IsSuperseded = False Then
                        For k = 1 To UBound(objEngagement.arrRENVIVANPage(p).arrRENVIVANReference)
                            ' Label matching ties pages together, so two same-template pages
                            ' labelled "Smith(A)" are summed together while "Smith" is kept apart.
                            If strStatusTotal = objEngagement.arrRENVIVANPage(p).arrRENVIVANReference(k).Identifier Then
                                If objEngagement.arrRENVIVANPage(p).arrRENVIVANReference(k).FaxFormFieldID = intFaxFormFieldID And objEngagement.arrRENVIVANPage(p).arrRENVIVANReference(k).Operation <> PVPLibrary.RENVIVANReference.OperationEnum.Deleted Then

                                    ' Parsed with CDbl under the current culture. A blank or
                                    ' non-numeric value is skipped and adds nothing to the
                                    ' total. Example: two pages
                                    ' labelled "Smith" holding 100 and 250.5 in this field show "
                                    ' Total=350.5".
                                    If IsNumeric(objEngagement.arrRENVIVANPage(p).arrRENVIVANReference(k).VerifiedValue) Then dblTotal = dblTotal + CDbl(objEngagement.arrRENVIVANPage(p).arrRENVIVANReference(k).VerifiedValue)
                                End If
                            End If

                        Next
                    End If
                Next
            End If
            ' Concatenating a Double formats it with the current culture, for example "350.5" or
            ' "350,5".
            ToolStripStatusLabel1.Text = " Total=" & dblTotal
            ToolStripStatusLabel1.TextAlign = ContentAlignment.MiddleLeft
        Catch ex As Exception
            'Do nothing
        End Try
    End Sub

    ''' <summary>
    ''' Stops the timer during the handler and restarts it on every exit path. Reloads the selected
    ''' page when its ID appears in the comma-separated strRDCPageID and the page is not out for
    ''' data entry.
    ''' </summary>
    Private Sub Timer_Refresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_Refresh.Tick
        Dim p As Integer
        Try
            Timer_Refresh.Stop()
            ' Wrapping both sides in commas matches whole IDs only: list "4,12" becomes ",4,12,",
            ' which contains ",12," but not ",2,".
            If InStr("," & strRDCPageID & ",", "," & objEngagement.arrRENVIVANPage(intSelectedPageIndex).ID & ",", CompareMethod.Text) > 0 Then
                If objSD.IsThisPageSentForDataEntry(intSelectedPageIndex) = False Then
                    p = intSelectedPageIndex
                    ' Zeroed so that the selected index no longer equals p when GoToPage(p, True,
                    ' False) runs.
                    intSelectedPageIndex = 0
                    CommonCode.objRENVIVAN.GoToPage(p, True, False)
                End If
            End If
            ' Cleared after every tick whether or not it matched, so each listed ID triggers at
            ' most one reload.
            strRDCPageID = ""
            Timer_Refresh.Start()
        Catch ex As System.Threading.ThreadAbortException
            ' ResetAbort cancels the pending abort so the handler can restart the timer instead of
            ' the thread ending.
            System.Threading.Thread.ResetAbort()
            Timer_Refresh.Start()
        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex, False, 0)
            Timer_Refresh.Start()
        End Try
    End Sub

#End Region 'Function to display

#Region "Count Empty Fields"

    ''' <summary>
    ''' Counts references on the selected page that are live, not summaries, blank after Trim and
    ''' not drop-downs. Whitespace-only values count as empty here.
    ''' </summary>
    Private Function NoofEmptyFieldsPresent() As Integer
        Dim iCnt As Integer = 0
        Dim arrRefs As Array = objEngagement.arrRENVIVANPage(intSelectedPageIndex).arrRENVIVANReference
        ' Sorting runs before counting; the count itself does not depend on order.
        CommonCode.DoSortNew(arrRefs)
        iCnt = 0
        For i As Integer = 1 To UBound(arrRefs)
            ' arrRefs is typed Array, so these member accesses are late-bound and resolved at run
            ' time.
            If arrRefs(i).Operation <> PVPLibrary.RENVIVANReference.OperationEnum.Deleted And Trim(arrRefs(i).VerifiedValue) = "" And arrRefs(i).RefType <> PVPLibrary.RENVIVANReference.ReferenceTypeEnum.SummaryReference Then
                If IsThisDropDown(arrRefs(i)) = False Then
                    iCnt = iCnt + 1
                End If
            End If
        Next
        Return iCnt
    End Function

#End Region

    ''' <summary>
    ''' Uses reflection to find any public property whose name contains "ruletype", in any case,
    ''' with a value that converts to "2".
    ''' </summary>
    Private Function IsThisDropDown(ByVal objTmpRef As PVPLibrary.RENVIVANReference) As Boolean
        Dim properties() As Reflection.PropertyInfo
        Try
            IsThisDropDown = False
            properties = (objTmpRef.GetType.GetProperties)

            For Each prop As Reflection.PropertyInfo In properties
                If InStr(LCase(prop.Name), "ruletype", CompareMethod.Text) > 0 Then
                    ' A matching property holding Nothing makes ToString throw. The catch then
                    ' returns False, even if a later property would have matched.
                    If prop.GetValue(objTmpRef, Nothing).ToString() = "2" Then
                        IsThisDropDown = True
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            IsThisDropDown = False
        End Try
    End Function

#Region "Save Image in the status bar"

    ''' <summary>
    ''' Passing text shows that text instead of the embedded save icon. IsSaving decides visibility,
    ''' and DoEvents lets the status bar repaint before a long save continues.
    ''' </summary>
    Public Sub ShowSavingFormInStatus(ByVal IsSaving As Boolean, Optional ByVal ShowThisStringInsteadImage As String = "") 'dont show image if this is passed
        Dim sImgName As String = "save.ico"
        ToolStripStatusLabelSaving.Text = ""
        Dim imgOldSaving As System.Drawing.Image = ToolStripStatusLabelSaving.Image
        ToolStripStatusLabelSaving.Image = Nothing
        ' Not from the autosave thread, while the window may still be painting the old image.
        If imgOldSaving IsNot Nothing AndAlso Not StatusStrip1.InvokeRequired Then imgOldSaving.Dispose()
        If ShowThisStringInsteadImage = "" Then
            ' The manifest resource name is the WELLETIX prefix followed by the file name; a fresh
            ' Bitmap is created on each call.
            ToolStripStatusLabelSaving.Image = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("WELLETIX." & sImgName))
        Else
            ToolStripStatusLabelSaving.Text = ShowThisStringInsteadImage
        End If

        ToolStripStatusLabelSaving.Visible = IsSaving
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Unlike the saving label, this one always gets the clock image and disposes the previous one
    ''' unconditionally. IsLocked decides visibility.
    ''' </summary>
    Public Sub ShowLockedFormInStatus(ByVal IsLocked As Boolean)
        Dim sImgName As String = "clock.jpg"
        ToolStripStatusLabelLocked.Text = ""
        Dim imgOldLocked As System.Drawing.Image = ToolStripStatusLabelLocked.Image
        ToolStripStatusLabelLocked.Image = Nothing
        If imgOldLocked IsNot Nothing Then imgOldLocked.Dispose()
        ToolStripStatusLabelLocked.Image = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("WELLETIX." & sImgName))
        ToolStripStatusLabelLocked.Visible = IsLocked
    End Sub

#End Region

End Class
