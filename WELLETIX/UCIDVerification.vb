' Drives the strip that classifies the page selected in CommonCode.objRENVIVAN by document type,
' form type, proforma form and page type, and holds the review, send-for-data-entry and superseded
' links. DocumentList fills the combos for the current page. Each FillCmb routine rebuilds its
' list and detaches the change handler while binding, so that binding does not run the handler.
' When the page already holds references, a changed form type (outside doc type 4) or proforma
' form is applied only after the user confirms. A declined change is reverted to the accepted
' selection with blnFromPopulate set, and the handlers fired by the revert then skip their
' prompts. An applied change is written to the page, the OCR template is resolved into
' SelectedOCRTemplateIndex, SelectedOCRTemplate and SelectedTemplate, and the input form is
' redrawn.
Imports PVPLibrary

''' <summary>
''' Classification strip for the page selected in CommonCode.objRENVIVAN. intOrigDocType,
''' intOrigFormType, intOrigTypeVariation and intOrigForm hold the last accepted selection, used to
''' revert when the user declines a change.
''' </summary>
Public Class UCIDVerification
    Dim DSForm As DataSet
    Dim QueryString As String
    Dim StrDocType As String
    Dim StrType As String
    Dim StrTempdoc() As String
    Dim IntTemplateId As Integer
    Dim IntDocType As Integer
    Dim StrTemplatetype As String
    Dim dvDocType As DataView
    Dim dvFormType As DataView
    Dim dvForms As DataView
    Dim dtDocType As DataTable
    Dim dtFormType As DataTable
    Dim dtForms As DataTable
    Dim drDocType As DataRow
    Dim drFormType As DataRow
    Dim drForms As DataRow
    ''' <summary>
    ''' True while this code itself sets combo selections, either to populate or to revert. While it
    ''' is set, the form-type, form and organizer-delete paths skip change detection and prompts,
    ''' and cmbDocType_SelectedIndexChanged rebuilds the form-type list even when the doc type is
    ''' unchanged.
    ''' </summary>
    Dim blnFromPopulate As Boolean = False
    Dim intFormTypeID As Integer
    Dim intOrigFormType As Integer
    Dim intOrigDocType As Integer
    Dim intOrigForm As Integer
    Dim intOrigTypeVariation As Integer
    Public objSD As UCSPVSourceDoc
    Public objIF As UCSPVInputForm
    Dim maxLength As Integer = 0
    ''' <summary>
    ''' True while cmbSuperSeded is being bound, so cmbSuperSeded_SelectedValueChanged ignores the
    ''' value changes that binding raises.
    ''' </summary>
    Public blnIsSupersededComboLoading As Boolean = False
    ''' <summary>
    ''' Re-entry guard for cmbSuperSeded_SelectedValueChanged, set while it handles one change.
    ''' </summary>
    Dim blnIsInProcess As Boolean = False

    ''' <summary>
    ''' Sets up the strip once. The description combo and create link start disabled until
    ''' GetMultiInstance enables them for a multi-instance form type. The doc-type list is bound,
    ''' and the status labels are shown or hidden from engagement state.
    ''' </summary>
    Private Sub UCIDVerification_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The separator image comes from an embedded resource of this assembly, looked up by its
        ' manifest name.
        lblSeperator.Image = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("WELLETIX.sepbar.gif"))
        cmbDescription.Enabled = False
        lblCreateNew.Enabled = False
        FillCmbDocType()

        ' Page arrays are walked from index 1 throughout this control, so a length above 2 means
        ' at least two pages; only then is the review link shown.
        If CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage.Length > 2 Then
            lblReviewed.Visible = True
        Else
            lblReviewed.Visible = False
        End If
        lblSendForDataEntry.Visible = False
        ' When scan verification is on, its label is moved to Top = 8 within the strip.
        If CommonCode.objRENVIVAN.objEngagement.InScanVerification = "Y" Then
            lblScanVerification.Visible = True
            lblScanVerification.Top = 8
        Else
            lblScanVerification.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Reacts to a doc-type pick by recording it in IntDocType. The form-type list is rebuilt only
    ''' when the value changed or when populating code made the change. Any pending template field
    ''' is cancelled and the source document cursor is reset first. Any exception is caught and
    ''' dropped.
    ''' </summary>
    Private Sub cmbDocType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDocType.SelectedIndexChanged
        Try
            Dim blnIsChanged As Boolean = False
            CommonCode.objRENVIVAN.AddTemplateField = Nothing
            CommonCode.objRENVIVAN.objSD.Cursor = Cursors.Default
            If Not IntDocType = cmbDocType.SelectedValue Then
                blnIsChanged = True
            End If
            IntDocType = cmbDocType.SelectedValue
            If blnFromPopulate = True Or blnIsChanged = True Then
                FillCmbFormType()
            End If
            ' With no doc type, the form-type selection is first cleared with its handler
            ' detached. SelectedValue 0 is then set with the handler attached again, so the
            ' placeholder row is picked and the handler runs for that state.
            If IntDocType = 0 Then
                RemoveHandler cmbFormType.SelectedIndexChanged, AddressOf cmbFormType_SelectedIndexChanged
                cmbFormType.SelectedIndex = -1
                AddHandler cmbFormType.SelectedIndexChanged, AddressOf cmbFormType_SelectedIndexChanged
                cmbFormType.SelectedValue = 0
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmbDocType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDocType.Leave
        ' On leaving, typed text is snapped to an exact list entry by AutoCompleteCombo_Leave.
        AutoCompleteCombo_Leave(cmbDocType)
    End Sub

    Private Sub cmbDocType_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles cmbDocType.KeyPress
        ' Typing closes any open list, so keystrokes go to the edit text that the Leave handler
        ' later matches.
        cmbDocType.DroppedDown = False
    End Sub

    ''' <summary>
    ''' Widens the drop-down list to fit the widest Display text, measured with the combo's own font
    ''' on a Graphics made from its handle and disposed after the loop.
    ''' </summary>
    Private Sub cmbFormType_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFormType.DropDown
        Dim maxWidth As Int32 = 0
        Dim label As Object
        Dim g As Graphics = Graphics.FromHwnd(cmbFormType.Handle)

        For Each obj As Object In cmbFormType.Items
            label = g.MeasureString(CType(obj, DataRowView)("Display").ToString, cmbFormType.Font)
            maxWidth = Math.Max(CInt(label.width), maxWidth)
        Next
        g.Dispose()

        ' Example: if the widest text is 180 px and there are 12 items with MaxDropDownItems 8,
        ' the width becomes 210. The extra 30 makes room for the scroll bar shown when items
        ' exceed the visible count.
        If cmbFormType.Items.Count > CType(sender, ComboBox).MaxDropDownItems Then
            maxWidth += 30
        End If

        cmbFormType.DropDownWidth = maxWidth
    End Sub

    Private Sub cmbFormType_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles cmbFormType.KeyPress
        ' Typing closes any open list, so keystrokes go to the edit text that the Leave handler
        ' later matches.
        cmbFormType.DroppedDown = False
    End Sub

    Private Sub cmbFormtype_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFormType.Leave
        AutoCompleteCombo_Leave(cmbFormType)
    End Sub

    ''' <summary>
    ''' Marks the selected page as reviewed or not reviewed. References with uncertain characters
    ''' take the review state and are highlighted. The source document references are redrawn, and
    ''' checking the box also moves on through PageReview.
    ''' </summary>
    Public Sub chkReview_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkReview.CheckStateChanged
        Dim intUserID As Integer
        Dim arrRENVIVANReference() As PVPLibrary.RENVIVANReference
        Dim strReviewed As String
        Try
            strReviewed = ""
            If chkReview.Checked Then
                strReviewed = "Y"
                intUserID = CommonCode.objRENVIVAN.objEngagement.UserID
            Else
                strReviewed = "N"
                intUserID = 0
            End If
            ' In SP verification or service-center mode the reviewer ID goes to ReviewedBySP,
            ' otherwise to ReviewedByCust; 0 means not reviewed.
            If CommonCode.objRENVIVAN.objEngagement.InSPVerification = "Y" Or CommonCode.objRENVIVAN.FromServiceCenter Then
                CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).ReviewedBySP = intUserID
            Else
                CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).ReviewedByCust = intUserID
            End If

            CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).Operation = RENVIVANPage.OperationEnum.Modified
            arrRENVIVANReference = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).arrRENVIVANReference
            ' Slot 0 is skipped. A Verified value of Y is never downgraded: unchecking writes N
            ' only on references not yet verified. Unaffected references become Modified so the
            ' change is saved, and other operations are kept.
            For i As Integer = 1 To UBound(arrRENVIVANReference)
                If arrRENVIVANReference(i).UnCertainChar > 0 Then
                    If arrRENVIVANReference(i).Verified <> "Y" Then arrRENVIVANReference(i).Verified = strReviewed
                    If arrRENVIVANReference(i).Operation = RENVIVANReference.OperationEnum.Unaffected Then
                        arrRENVIVANReference(i).Operation = RENVIVANReference.OperationEnum.Modified
                    End If
                    CommonCode.objRENVIVAN.objIF.HightlightReference(arrRENVIVANReference(i).ID, True)
                End If
            Next
            arrRENVIVANReference = New RENVIVANReference(0) {}
            CommonCode.objRENVIVAN.objSD.RedrawReferences()
            ' After the redraw, the superseded stamp and the message window are added again where
            ' they apply. This step has its own Try, so an error here still lets PageReview run.
            Try
                If CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).PageType = PVPLibrary.RENVIVANPage.RENVIVANPageType.Superseded Then
                    CommonCode.objRENVIVAN.objSD.AddSupercededStamp()
                End If

                ' The message window is added back unless the user closed it.
                If Not CommonCode.objRENVIVAN.objSD.blnIsMessageWindowClosedByUser Then CommonCode.objRENVIVAN.objSD.AddMessageWindowToSourceDoc()
            Catch ex As Exception
            End Try

            ' Only a checked box leads to the review options or the next page.
            If chkReview.Checked Then PageReview()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmbDescription_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDescription.Leave
        ' On leaving, typed text is snapped to an exact list entry by AutoCompleteCombo_Leave.
        AutoCompleteCombo_Leave(cmbDescription)
    End Sub

    ''' <summary>
    ''' Handles a form-type pick. Outside doc type 4, a pick that differs from the accepted
    ''' selection is confirmed when references exist, then stored on the page with its OCR template
    ''' resolved; a declined pick is reverted. Every run that is not declined then reaches the
    ''' Select Case. There, doc type 4 rebinds the proforma forms, and other doc types resolve the
    ''' template and redraw the input form.
    ''' </summary>
    Private Sub cmbFormType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFormType.SelectedIndexChanged
        Dim blnformexists As Boolean
        Dim blnIsChanged As Boolean
        Dim intOldOCRDocumentTypeID As Integer
        Dim intOldFaxFormID As Integer
        Dim intNewFaxFormID As Integer
        Dim objRENVIVANReference As PVPLibrary.RENVIVANReference
        Try
            If cmbFormType.SelectedIndex = -1 Then Exit Sub ' Do nothing if the form type is not selected
            CommonCode.objRENVIVAN.AddTemplateField = Nothing
            CommonCode.objRENVIVAN.objSD.Cursor = Cursors.Default
            CommonCode.StrCurFormName = ""
            blnformexists = False
            blnIsChanged = False
            intOldFaxFormID = 0
            intNewFaxFormID = 0

            intOldOCRDocumentTypeID = 0
            ' The cursor is set back to default after the Try block, which Exit Try also reaches.
            Me.Cursor = Cursors.WaitCursor
            If Not blnFromPopulate Then
                ' Example: the accepted selection is template 12 with variation 0. Picking
                ' template 12 under variation 5 still counts as a change, because TypeVariationID
                ' differs even though SelectedValue is still 12. A page with TemplateID 0 always
                ' counts as changed.
                If (Not IntDocType = 4) And (cmbFormType.SelectedValue <> intOrigFormType Or dvFormType(cmbFormType.SelectedIndex)("TypeVariationID") <> intOrigTypeVariation Or CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).TemplateID = 0) Then
                    ' When organizer data deletion is requested for doc type 3,
                    ' PerformDeleteOrganizerData handles the whole change. Exit Try then jumps to
                    ' the common tail: current form type, multi-instance check and cursor.
                    If CommonCode.objRENVIVAN.objEngagement.DeleteOrganizerData > 0 AndAlso IntDocType = 3 Then
                        PerformDeleteOrganizerData()
                        Exit Try
                    Else
                        ' CheckReferenceExist tells whether the page already holds references.
                        ' Only then is the user asked, with No as the default button.
                        blnformexists = CommonCode.objRENVIVAN.CheckReferenceExist(Nothing)
                        If blnformexists Then
                            If (Not CommonCode.objRENVIVAN.SelectedOCRTemplate Is Nothing) AndAlso (cmbFormType.SelectedValue <> 0) Then
                                intOldFaxFormID = CommonCode.objRENVIVAN.SelectedOCRTemplate.FaxFormID
                                intNewFaxFormID = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(CommonCode.objRENVIVAN.objEngagement.GetSPVOCRTemplateIndex(cmbFormType.SelectedValue)).FaxFormID

                                ' intOldOCRDocumentTypeID is read from the template of the newly
                                ' picked value, found through GetSPVOCRTemplateIndex; it is later
                                ' stored as the page's FaxFormType.
                                intOldOCRDocumentTypeID = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(CommonCode.objRENVIVAN.objEngagement.GetSPVOCRTemplateIndex(cmbFormType.SelectedValue)).DocumentTypeID
                            End If
                            If MessageBox.Show("Do you want to transfer data from this Form to another?" & vbCrLf & "Click Yes to continue,No to cancel", "GalleVik", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                                blnIsChanged = True
                            Else
                                blnIsChanged = False
                            End If
                        Else
                            ' A page without references has nothing to delete, so the change is
                            ' applied without asking.
                            blnIsChanged = True
                            If (Not CommonCode.objRENVIVAN.SelectedOCRTemplate Is Nothing) AndAlso (cmbFormType.SelectedValue <> 0) Then
                                intOldOCRDocumentTypeID = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(CommonCode.objRENVIVAN.objEngagement.GetSPVOCRTemplateIndex(cmbFormType.SelectedValue)).DocumentTypeID
                            End If
                        End If
                        If blnIsChanged Then

                            ' The new selection becomes the accepted one that later declines
                            ' revert to.
                            intOrigDocType = cmbDocType.SelectedValue
                            intOrigFormType = cmbFormType.SelectedValue
                            intOrigTypeVariation = dvFormType(cmbFormType.SelectedIndex)("TypeVariationID")

                            ' FaxFormDwpCode is cleared when no OCR template was selected before
                            ' this change. Otherwise it takes the new template's DocumentTypeID,
                            ' and it is left unchanged when the placeholder (value 0) was picked.
                            If CommonCode.objRENVIVAN.SelectedOCRTemplate Is Nothing Then
                                CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).FaxFormDwpCode = ""
                            Else
                                If cmbFormType.SelectedValue > 0 Then
                                    CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).FaxFormDwpCode = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(CommonCode.objRENVIVAN.objEngagement.GetSPVOCRTemplateIndex(cmbFormType.SelectedValue)).DocumentTypeID
                                End If
                            End If

                            CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).FaxFormType = intOldOCRDocumentTypeID

                            ' TemplateID and the variation come from the dvFormType row at the
                            ' combo's index. The rows line up with the combo because dvFormType is
                            ' the bound view itself.
                            CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).TemplateID = cmbFormType.SelectedValue

                            CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).OCRTemplateVariationID = dvFormType(cmbFormType.SelectedIndex)("TypeVariationID")

                            CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).Operation = RENVIVANPage.OperationEnum.Modified

                            ' A length of 1 means only slot 0, which no loop here uses, so the
                            ' selection is cleared. For TaxPer, a template with TradeOCRTemplateID
                            ' above 0 is replaced by that trade template, found by ID. Example:
                            ' picking template 40 whose TradeOCRTemplateID is 55 makes
                            ' SelectedOCRTemplate the entry with ID 55.
                            If CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate.Length > 1 Then
                                CommonCode.objRENVIVAN.SelectedOCRTemplateIndex = CommonCode.objRENVIVAN.objEngagement.GetSPVOCRTemplateIndex(cmbFormType.SelectedValue)
                                If CommonCode.objRENVIVAN.objEngagement.ServiceTypeID = VelroNex.clsGeneral.enumServiceType.TaxPer Then
                                    If Not CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(CommonCode.objRENVIVAN.SelectedOCRTemplateIndex) Is Nothing AndAlso CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(CommonCode.objRENVIVAN.SelectedOCRTemplateIndex).TradeOCRTemplateID > 0 Then
                                        CommonCode.objRENVIVAN.SelectedOCRTemplateIndex = CommonCode.objRENVIVAN.objEngagement.GetSPVOCRTemplateIndex(CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(CommonCode.objRENVIVAN.SelectedOCRTemplateIndex).TradeOCRTemplateID)
                                        CommonCode.objRENVIVAN.SelectedOCRTemplate = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(CommonCode.objRENVIVAN.SelectedOCRTemplateIndex)
                                    Else
                                        CommonCode.objRENVIVAN.SelectedOCRTemplate = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(CommonCode.objRENVIVAN.SelectedOCRTemplateIndex)
                                    End If
                                Else
                                    CommonCode.objRENVIVAN.SelectedOCRTemplate = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(CommonCode.objRENVIVAN.SelectedOCRTemplateIndex)
                                End If
                                If CommonCode.objRENVIVAN.SelectedOCRTemplateIndex > 0 Then
                                    ' A length of 1 or less means no template data is loaded yet,
                                    ' so it is read now before arrRENVIVANTemplate(1) is taken.
                                    If CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(CommonCode.objRENVIVAN.SelectedOCRTemplateIndex).arrRENVIVANTemplate.Length <= 1 Then
                                        ' For TaxPer the template data is read by the resolved
                                        ' template's ID, which after a trade redirect differs from
                                        ' the picked value; otherwise the picked value is used.
                                        If CommonCode.objRENVIVAN.objEngagement.ServiceTypeID = VelroNex.clsGeneral.enumServiceType.TaxPer AndAlso CommonCode.objRENVIVAN.SelectedOCRTemplate.ID > 0 Then
                                            CommonCode.objRENVIVAN.ReadTemplateDataForSingleTemplate(CommonCode.objRENVIVAN.SelectedOCRTemplate.ID, CommonCode.objRENVIVAN.SelectedOCRTemplateIndex)
                                        Else
                                            CommonCode.objRENVIVAN.ReadTemplateDataForSingleTemplate(cmbFormType.SelectedValue, CommonCode.objRENVIVAN.SelectedOCRTemplateIndex)

                                        End If
                                    End If
                                    If Not CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(CommonCode.objRENVIVAN.SelectedOCRTemplateIndex) Is Nothing Then
                                        CommonCode.objRENVIVAN.SelectedTemplate = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(CommonCode.objRENVIVAN.SelectedOCRTemplateIndex).arrRENVIVANTemplate(1)
                                    Else
                                        ' An empty slot at the resolved index clears all three
                                        ' selections, the same state as having no template.
                                        CommonCode.objRENVIVAN.SelectedOCRTemplateIndex = 0
                                        CommonCode.objRENVIVAN.SelectedOCRTemplate = Nothing
                                        CommonCode.objRENVIVAN.SelectedTemplate = Nothing
                                    End If
                                Else
                                    CommonCode.objRENVIVAN.SelectedOCRTemplateIndex = 0
                                    CommonCode.objRENVIVAN.SelectedOCRTemplate = Nothing
                                    CommonCode.objRENVIVAN.SelectedTemplate = Nothing
                                End If
                            Else
                                CommonCode.objRENVIVAN.SelectedOCRTemplateIndex = 0
                                CommonCode.objRENVIVAN.SelectedOCRTemplate = Nothing
                                CommonCode.objRENVIVAN.SelectedTemplate = Nothing
                            End If
                            If blnformexists Then
                                ' The page's references are deleted only when they existed and the
                                ' user agreed above; the resolved template index is passed along.
                                CommonCode.objRENVIVAN.DeleteRefOnSelectedPage(CommonCode.objRENVIVAN.SelectedOCRTemplateIndex)
                            End If
                        Else
                            ' Declined: the accepted selection is restored with blnFromPopulate
                            ' set, so the handlers fired by these assignments skip their prompts.
                            ' A type variation is restored by row index, because several rows can
                            ' share one template ID.
                            blnFromPopulate = True
                            cmbDocType.SelectedValue = intOrigDocType
                            If intOrigTypeVariation > 0 Then
                                cmbFormType.SelectedIndex = GetFormTypeIndex(intOrigTypeVariation)
                            Else
                                cmbFormType.SelectedValue = intOrigFormType
                            End If

                            blnFromPopulate = False
                            Exit Sub
                        End If
                    End If
                End If
            End If
            ' Reached by applied changes, by picks that need no change, and by populate runs,
            ' which skip the block above.
            Select Case IntDocType
                Case 4
                    FillCmbForms()
                    ' For doc type 4, the page's saved proforma form is selected and accepted when
                    ' there is one. The OCR selection is then cleared and the input form is
                    ' redrawn.
                    If CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).EngagementFormID > 0 Then
                        intOrigForm = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).EngagementFormID
                        cmbDescription.SelectedValue = intOrigForm
                        CommonCode.objRENVIVAN.SelectedOCRTemplateIndex = 0
                        CommonCode.objRENVIVAN.SelectedOCRTemplate = Nothing
                        CommonCode.objRENVIVAN.SelectedTemplate = Nothing
                        CommonCode.objRENVIVAN.objIF.SuspendLayout()
                        CommonCode.objRENVIVAN.objIF.DrawControls()
                        CommonCode.objRENVIVAN.objIF.ResumeLayout()
                    End If
                Case Else
                    ' SelectedIndex is at least 0 here, since -1 returned at the top. The template
                    ' resolution below repeats the one for an applied change, so populate runs end
                    ' with the same selection.
                    If cmbFormType.SelectedIndex >= 0 Then
                        If CommonCode.objRENVIVAN.objEngagement.DeleteOrganizerData > 0 AndAlso IntDocType = 3 Then
                            PerformDeleteOrganizerData()
                            Exit Try
                        Else
                            If CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate.Length > 1 Then
                                CommonCode.objRENVIVAN.SelectedOCRTemplateIndex = CommonCode.objRENVIVAN.objEngagement.GetSPVOCRTemplateIndex(cmbFormType.SelectedValue)
                                If CommonCode.objRENVIVAN.objEngagement.ServiceTypeID = VelroNex.clsGeneral.enumServiceType.TaxPer Then
                                    If Not CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(CommonCode.objRENVIVAN.SelectedOCRTemplateIndex) Is Nothing AndAlso CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(CommonCode.objRENVIVAN.SelectedOCRTemplateIndex).TradeOCRTemplateID > 0 Then
                                        CommonCode.objRENVIVAN.SelectedOCRTemplateIndex = CommonCode.objRENVIVAN.objEngagement.GetSPVOCRTemplateIndex(CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(CommonCode.objRENVIVAN.SelectedOCRTemplateIndex).TradeOCRTemplateID)
                                        CommonCode.objRENVIVAN.SelectedOCRTemplate = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(CommonCode.objRENVIVAN.SelectedOCRTemplateIndex)
                                    Else
                                        CommonCode.objRENVIVAN.SelectedOCRTemplate = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(CommonCode.objRENVIVAN.SelectedOCRTemplateIndex)
                                    End If
                                Else
                                    CommonCode.objRENVIVAN.SelectedOCRTemplate = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(CommonCode.objRENVIVAN.SelectedOCRTemplateIndex)
                                End If
                                If CommonCode.objRENVIVAN.SelectedOCRTemplateIndex > 0 Then
                                    If CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(CommonCode.objRENVIVAN.SelectedOCRTemplateIndex).arrRENVIVANTemplate.Length <= 1 Then
                                        If CommonCode.objRENVIVAN.objEngagement.ServiceTypeID = VelroNex.clsGeneral.enumServiceType.TaxPer AndAlso CommonCode.objRENVIVAN.SelectedOCRTemplate.ID > 0 Then
                                            CommonCode.objRENVIVAN.ReadTemplateDataForSingleTemplate(CommonCode.objRENVIVAN.SelectedOCRTemplate.ID, CommonCode.objRENVIVAN.SelectedOCRTemplateIndex)
                                        Else
                                            CommonCode.objRENVIVAN.ReadTemplateDataForSingleTemplate(cmbFormType.SelectedValue, CommonCode.objRENVIVAN.SelectedOCRTemplateIndex)
                                        End If
                                    End If
                                    If Not CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(CommonCode.objRENVIVAN.SelectedOCRTemplateIndex) Is Nothing Then
                                        CommonCode.objRENVIVAN.SelectedTemplate = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(CommonCode.objRENVIVAN.SelectedOCRTemplateIndex).arrRENVIVANTemplate(1)
                                    Else
                                        CommonCode.objRENVIVAN.SelectedOCRTemplateIndex = 0
                                        CommonCode.objRENVIVAN.SelectedOCRTemplate = Nothing
                                        CommonCode.objRENVIVAN.SelectedTemplate = Nothing
                                    End If
                                Else
                                    CommonCode.objRENVIVAN.SelectedOCRTemplateIndex = 0
                                    CommonCode.objRENVIVAN.SelectedOCRTemplate = Nothing
                                    CommonCode.objRENVIVAN.SelectedTemplate = Nothing
                                End If
                            Else
                                CommonCode.objRENVIVAN.SelectedOCRTemplateIndex = 0
                                CommonCode.objRENVIVAN.SelectedOCRTemplate = Nothing
                                CommonCode.objRENVIVAN.SelectedTemplate = Nothing
                            End If
                        End If

                        'Frozen data should not be made editable if SP/RENVIVAN
                        If CommonCode.objRENVIVAN.IsEngagementInRENVIVAN Then
                            ' Only superseded pages change FreezeData, setting it True on every
                            ' reference from slot 1; on other pages the flag is left as it was.
                            For intc As Integer = 1 To UBound(CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).arrRENVIVANReference)
                                objRENVIVANReference = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).arrRENVIVANReference(intc)
                                If CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).IsSuperseded Then
                                    objRENVIVANReference.FreezeData = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).IsSuperseded
                                End If
                            Next
                        End If

                        ' SuspendLayout and ResumeLayout wrap DrawControls so the input form lays
                        ' out once after all controls are added.
                        CommonCode.objRENVIVAN.objIF.SuspendLayout()
                        CommonCode.objRENVIVAN.objIF.DrawControls()
                        CommonCode.objRENVIVAN.objIF.ResumeLayout()
                    End If

            End Select
        Catch ex As Exception
            ' Errors go to CommonCode.FuncWebServiceErrorCheck, and the tail below still runs.
            CommonCode.FuncWebServiceErrorCheck(ex)
        End Try
        ' The tail records the current form type and updates the description combo and create link
        ' through GetMultiInstance.
        CommonCode.intCurFormTypeID = cmbFormType.SelectedValue
        GetMultiInstance()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Handles a proforma-form pick. It has no Handles clause and is attached only in FillCmbForms,
    ''' after binding. A nonzero pick different from intOrigForm deletes the page's references,
    ''' after confirmation when there are any; declining restores doc type, form type and form.
    ''' </summary>
    Private Sub cmbDescription_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim blnformexists As Boolean
        Dim blnIsChanged As Boolean
        Try
            blnformexists = False
            blnIsChanged = False
            If blnFromPopulate = False Then
                If (cmbDescription.SelectedValue <> 0 And cmbDescription.SelectedValue <> intOrigForm) Then
                    blnformexists = CommonCode.objRENVIVAN.CheckReferenceExist(Nothing)
                    If blnformexists Then
                        If MessageBox.Show("This will delete all the references on this page. Do you want to continue?", "GalleVik", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            blnIsChanged = True
                        Else
                            blnFromPopulate = True
                            cmbDocType.SelectedValue = intOrigDocType
                            If intOrigTypeVariation > 0 Then
                                cmbFormType.SelectedIndex = GetFormTypeIndex(intOrigTypeVariation)
                            Else
                                cmbFormType.SelectedValue = intOrigFormType
                            End If
                            cmbDescription.SelectedValue = intOrigForm
                            blnFromPopulate = False
                            Exit Sub
                        End If
                    Else
                        blnIsChanged = True
                    End If

                    If blnIsChanged Then
                        intOrigDocType = cmbDocType.SelectedValue
                        intOrigFormType = cmbFormType.SelectedValue
                        intOrigForm = cmbDescription.SelectedValue
                        ' Under doc type 4, a form pick clears the page's TemplateID and all three
                        ' OCR selections.
                        intOrigTypeVariation = dvFormType(cmbFormType.SelectedIndex)("TypeVariationID")
                        If IntDocType = 4 Then
                            CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).TemplateID = 0
                            CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).Operation = RENVIVANPage.OperationEnum.Modified
                            CommonCode.objRENVIVAN.SelectedOCRTemplateIndex = 0
                            CommonCode.objRENVIVAN.SelectedOCRTemplate = Nothing
                            CommonCode.objRENVIVAN.SelectedTemplate = Nothing
                        End If
                        ' References are deleted with -1 here, while the form-type handler passes
                        ' the resolved template index.
                        CommonCode.objRENVIVAN.DeleteRefOnSelectedPage(-1)
                    Else
                        blnFromPopulate = True
                        cmbDocType.SelectedValue = intOrigDocType
                        If intOrigTypeVariation > 0 Then
                            cmbFormType.SelectedIndex = GetFormTypeIndex(intOrigTypeVariation)
                        Else
                            cmbFormType.SelectedValue = intOrigFormType
                        End If
                        cmbDescription.SelectedValue = intOrigForm
                        blnFromPopulate = False
                        Exit Sub
                    End If

                End If
            End If

            ' The placeholder (value 0) is never stored, so the page keeps its previous
            ' EngagementFormID.
            If cmbDescription.SelectedValue <> 0 Then
                CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).EngagementFormID = cmbDescription.SelectedValue
                CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).Operation = RENVIVANPage.OperationEnum.Modified
            End If

        Catch ex As Exception
            CommonCode.FuncWebServiceErrorCheck(ex)
        End Try
    End Sub

    Private Sub lblCreateNew_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblCreateNew.LinkClicked
        ' Sets CommonCode.strFormNewEdit to New; any exception is shown as an information message.
        CommonCode.strFormNewEdit = "New"

        Try
            If CommonCode.strUCVerification = "Y" Then
            Else
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the selected page for data entry. Once IsPageValidForDataEntry passes, Status becomes
    ''' 2, the engagement is saved and the page is reloaded through GoToPage.
    ''' blnIsPageSendToDataEntryInProgres is True for the whole operation, and the outer Finally
    ''' clears it even if the inner Catch fails.
    ''' </summary>
    Private Sub lblSendForDataEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSendForDataEntry.Click
        Try
            Dim objPage As RENVIVANPage
            Try
                Me.Focus()
                objPage = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex)
                CommonCode.objRENVIVAN.blnIsPageSendToDataEntryInProgres = True
                If IsPageValidForDataEntry(objPage) Then
                    objPage.Status = 2
                    objPage.Operation = RENVIVANPage.OperationEnum.Modified
                    ' ErrorDescription is cleared before saving, so any text present afterwards
                    ' came from this save; it is shown once and cleared again.
                    CommonCode.objRENVIVAN.objEngagement.ErrorDescription = ""
                    CommonCode.objRENVIVAN.SaveData()
                    If CommonCode.objRENVIVAN.objEngagement.ErrorDescription <> "" Then
                        MessageBox.Show(CommonCode.objRENVIVAN.objEngagement.ErrorDescription, "SPE")
                        CommonCode.objRENVIVAN.objEngagement.ErrorDescription = ""
                    End If
                    CommonCode.objRENVIVAN.GoToPage(CommonCode.objRENVIVAN.SelectedPageIndex, False, False)
                End If
                CommonCode.objRENVIVAN.blnIsPageSendToDataEntryInProgres = False
            Catch ex As Exception
                CommonCode.objRENVIVAN.blnIsPageSendToDataEntryInProgres = False
                ' Errors are written to the error file, not shown as a dialog here.
                CommonCode.WriteErrorInFile(ex, True, 0)
            End Try
        Finally
            CommonCode.objRENVIVAN.blnIsPageSendToDataEntryInProgres = False
        End Try
    End Sub

    Private Sub lblSendForDataEntry_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSendForDataEntry.MouseHover
        Try
            ' A single border is drawn while the mouse is over the label and removed when it
            ' leaves.
            lblSendForDataEntry.BorderStyle = BorderStyle.FixedSingle
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lblSendForDataEntry_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSendForDataEntry.MouseLeave
        Try
            lblSendForDataEntry.BorderStyle = BorderStyle.None
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Applies a form-type change for doc type 3 when the engagement requests organizer data
    ''' deletion. If the page has references and blnFromPopulate is not set, the user is asked; No
    ''' restores the accepted selection and leaves. Otherwise references are deleted with -1, and
    ''' the new type is accepted and stored on the page. No OCR template is selected, so the input
    ''' form is cleared and redrawn.
    ''' </summary>
    Private Sub PerformDeleteOrganizerData()
        Dim blnformexists As Boolean = False

        blnformexists = CommonCode.objRENVIVAN.CheckReferenceExist(Nothing)
        If blnformexists Then
            If Not blnFromPopulate Then
                If MessageBox.Show("This will delete all the references on this page. Do you want to continue?", StrEMsgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    blnFromPopulate = True
                    cmbDocType.SelectedValue = intOrigDocType
                    If intOrigTypeVariation > 0 Then
                        cmbFormType.SelectedIndex = GetFormTypeIndex(intOrigTypeVariation)
                    Else
                        cmbFormType.SelectedValue = intOrigFormType
                    End If
                    blnFromPopulate = False

                    Exit Sub
                End If
            End If
            ' While populating, existing references are deleted without asking.
            CommonCode.objRENVIVAN.DeleteRefOnSelectedPage(-1)
        End If

        intOrigDocType = cmbDocType.SelectedValue
        intOrigFormType = cmbFormType.SelectedValue
        intOrigTypeVariation = dvFormType(cmbFormType.SelectedIndex)("TypeVariationID")
        CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).TemplateID = cmbFormType.SelectedValue
        CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).OCRTemplateVariationID = dvFormType(cmbFormType.SelectedIndex)("TypeVariationID")
        CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).Operation = RENVIVANPage.OperationEnum.Modified
        CommonCode.objRENVIVAN.SelectedOCRTemplateIndex = 0
        CommonCode.objRENVIVAN.SelectedOCRTemplate = Nothing
        CommonCode.objRENVIVAN.SelectedTemplate = Nothing
        ' The input form's existing controls are disposed before DrawControls, so none from the
        ' previous template remain.
        DeleteControlsFromInputForm()
        CommonCode.objRENVIVAN.objIF.SuspendLayout()
        CommonCode.objRENVIVAN.objIF.DrawControls()
        CommonCode.objRENVIVAN.objIF.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Disposes every control on the input form's picture box and freeze panel. The index i -
    ''' intControlCounter is always 0: each disposed control leaves its parent's Controls
    ''' collection, so each pass takes the new first item. The loop bound, read once at the start,
    ''' equals the original count.
    ''' </summary>
    Private Sub DeleteControlsFromInputForm()
        Dim intControlCounter As Integer = 0
        For i As Integer = 0 To CommonCode.objRENVIVAN.objIF.ObjPicBx.Controls.Count - 1
            CommonCode.objRENVIVAN.objIF.ObjPicBx.Controls(i - intControlCounter).Dispose()
            intControlCounter += 1
        Next
        intControlCounter = 0
        For i As Integer = 0 To CommonCode.objRENVIVAN.objIF.FreezePanel.Controls.Count - 1
            CommonCode.objRENVIVAN.objIF.FreezePanel.Controls(i - intControlCounter).Dispose()
            intControlCounter += 1
        Next

    End Sub
    ''' <summary>
    ''' Snaps a combo to the item whose text matches exactly, ignoring case as FindStringExact does.
    ''' Unmatched text falls back to index 0, which is the placeholder in the form-type and form
    ''' lists. An empty list gets -1, which clears the selection.
    ''' </summary>
    Public Sub AutoCompleteCombo_Leave(ByVal cbo As ComboBox)
        Dim i As Integer = cbo.FindStringExact(cbo.Text)

        If i < 0 And cbo.Items.Count > 0 Then
            i = 0
        End If

        cbo.SelectedIndex = i

    End Sub

    ''' <summary>
    ''' Loads the strip for the selected page. With an OCR template on the page, the doc type and
    ''' form-type list are set through Documenttype, and the form type or type variation is selected
    ''' and recorded as accepted. Without one, the lists are filled with nothing preselected.
    ''' blnFromPopulate stays True until both branches finish, and exceptions are dropped.
    ''' </summary>
    Public Sub DocumentList()
        Dim intTempid As Integer
        Dim intSelTemplateId As Integer

        Try
            IntDocType = 0
            IntTemplateId = 0
            StrTemplatetype = ""

            If Not CommonCode.objRENVIVAN.SelectedOCRTemplate Is Nothing Then
                IntDocType = CommonCode.objRENVIVAN.SelectedOCRTemplate.DocumentTypeID
                blnFromPopulate = True
                ' Documenttype sets IntDocType to 1, so intOrigDocType below records 1, not the
                ' DocumentTypeID read just above.
                Documenttype()
                If CommonCode.objRENVIVAN.objEngagement.ServiceTypeID = VelroNex.clsGeneral.enumServiceType.TaxPer Then
                    ' For TaxPer the form type is picked by the template ID stored on the page,
                    ' not by SelectedOCRTemplate, which can be a trade template after a redirect.
                    intTempid = CommonCode.objRENVIVAN.objEngagement.GetSPVOCRTemplateIndex(CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).TemplateID)
                    StrTemplatetype = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(intTempid).DisplayName
                    intSelTemplateId = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(intTempid).ID
                Else
                    StrTemplatetype = CommonCode.objRENVIVAN.SelectedOCRTemplate.DisplayName
                End If

                intOrigDocType = IntDocType
                ' Clearing first makes the next assignment raise a change even when the same item
                ' was shown before, so the form-type handler resolves the template for this page.
                cmbFormType.SelectedIndex = -1
                If CommonCode.objRENVIVAN.objEngagement.ServiceTypeID = VelroNex.clsGeneral.enumServiceType.TaxPer Then
                    cmbFormType.SelectedValue = intSelTemplateId
                Else
                    If Not CommonCode.objRENVIVAN.SelectedOCRTypeVariation Is Nothing Then
                        ' A type variation is selected by row index through GetFormTypeIndex,
                        ' because its template ID is shared with other rows.
                        cmbFormType.SelectedIndex = GetFormTypeIndex(CommonCode.objRENVIVAN.SelectedOCRTypeVariation.ID)
                        intOrigTypeVariation = CommonCode.objRENVIVAN.SelectedOCRTypeVariation.ID
                    Else
                        cmbFormType.SelectedValue = CommonCode.objRENVIVAN.SelectedOCRTemplate.ID
                        intOrigTypeVariation = 0
                    End If
                End If
                intOrigFormType = cmbFormType.SelectedValue
            Else
                ' Not <= 0 means the page has a proforma form, so 4 is recorded as the accepted
                ' doc type; Documenttype below still resets IntDocType to 1.
                If Not CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).EngagementFormID <= 0 Then
                    IntDocType = 4
                    intOrigDocType = IntDocType
                    blnFromPopulate = True
                End If
                Documenttype()
                blnFromPopulate = True
                FillCmbFormType()
            End If
            blnFromPopulate = False

            If CommonCode.objRENVIVAN.objEngagement.ServiceTypeID = VelroNex.clsGeneral.enumServiceType.TaxPer Then
                ' TaxPer engagements fix the doc-type combo on value 2 and lock it.
                cmbDocType.SelectedValue = 2
                cmbDocType.Enabled = False
            End If

            If CommonCode.objRENVIVAN.IsEngagementInRENVIVAN Then
                ' Only engagements in RENVIVAN get the page-type combo, placed at the doc-type
                ' combo's Top.
                LoadSupersededCombo()
                cmbSuperSeded.Top = cmbDocType.Top
                cmbSuperSeded.Visible = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Always sets IntDocType to 1 and shows the name of arrRENVIVANDocumentType(1), whatever the caller
    ''' put in IntDocType. The loop body runs at most once, and not at all when the array has one
    ''' slot or fewer. The form-type list is rebuilt either way.
    ''' </summary>
    Public Sub Documenttype()
        Dim intCounter As Integer

        Try
            cmbDocType.Refresh()
            IntDocType = 1
            For intCounter = 1 To CommonCode.objRENVIVAN.objEngagement.arrRENVIVANDocumentType.Length - 1
                StrDocType = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANDocumentType(1).Name
                cmbDocType.Text = StrDocType
                Exit For
            Next
            FillCmbFormType()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The list holds a single entry, arrRENVIVANDocumentType(1). Value is Int32, as the callers set it
    ''' (Mono matches no Int16 value to an Int32).
    ''' </summary>
    Private Sub FillCmbDocType()
        dtDocType = New DataTable("Data")
        Dim dcDocType1 As New DataColumn("Value")
        dcDocType1.DataType = System.Type.GetType("System.Int32")
        dtDocType.Columns.Add(dcDocType1)
        Dim dcDocType2 As New DataColumn("Display")
        dcDocType2.DataType = System.Type.GetType("System.String")
        dtDocType.Columns.Add(dcDocType2)
        drDocType = dtDocType.NewRow
        drDocType("Value") = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANDocumentType(1).ID
        drDocType("Display") = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANDocumentType(1).Name
        dtDocType.Rows.Add(drDocType)
        dvDocType = dtDocType.DefaultView
        ' The handler is detached while binding, because setting DataSource selects the first row
        ' and would otherwise run cmbDocType_SelectedIndexChanged.
        RemoveHandler cmbDocType.SelectedIndexChanged, AddressOf cmbDocType_SelectedIndexChanged
        cmbDocType.DataSource = dvDocType
        cmbDocType.DisplayMember = dvDocType.Table.Columns("Display").ToString()
        cmbDocType.ValueMember = dvDocType.Table.Columns("Value").ToString()
        AddHandler cmbDocType.SelectedIndexChanged, AddressOf cmbDocType_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Rebuilds the form-type list for IntDocType, with columns Value (template or form-type ID),
    ''' Display and TypeVariationID. Doc type 4 lists the engagement form types, and other nonzero
    ''' doc types list their OCR templates. Doc type 0 lists nothing and clears the OCR selection.
    ''' The bound list always starts with a placeholder of value 0, followed by the rows sorted by
    ''' Display.
    ''' </summary>
    Private Sub FillCmbFormType()
        Dim intCounter2 As Integer
        drFormType = Nothing
        dtFormType = Nothing
        ' The combo is unbound before the new table is built, so it no longer points at the old
        ' view.
        cmbFormType.DataSource = Nothing
        dtFormType = New DataTable("Data")
        Dim dcFormType1 As New DataColumn("Value")
        Dim blnWFCreated As Boolean
        dcFormType1.DataType = System.Type.GetType("System.Int32")
        dtFormType.Columns.Add(dcFormType1)
        Dim dcFormType2 As New DataColumn("Display")
        dcFormType2.DataType = System.Type.GetType("System.String")
        dtFormType.Columns.Add(dcFormType2)
        Dim dcFormType3 As New DataColumn("TypeVariationID")
        dcFormType3.DataType = System.Type.GetType("System.Int32")
        dtFormType.Columns.Add(dcFormType3)
        Select Case IntDocType
            Case 4
                For intCounter2 = 1 To CommonCode.objRENVIVAN.objEngagement.arrRENVIVANFormType.Length - 1
                    drFormType = dtFormType.NewRow()
                    drFormType("Value") = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANFormType(intCounter2).ID
                    drFormType("Display") = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANFormType(intCounter2).Name
                    drFormType("TypeVariationID") = 0

                    dtFormType.Rows.Add(drFormType)
                Next intCounter2
            Case Else
                If IntDocType > 0 Then 'Prevents map of every OCR Template to the selected docType if no DocType is selected.
                    Dim intc As Integer
                    For intCounter2 = 1 To CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate.Length - 1
                        If IntDocType = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(intCounter2).DocumentTypeID Then
                            Select Case IntDocType
                                ' Doc type 2 expands a type-variation template into one row per
                                ' variation whose OCRTemplateID matches. Each row shows the
                                ' BrokerName, carries the variation ID and has the same Value; a
                                ' template with no match falls back to one plain row. Example:
                                ' template 30 with variations 7 and 9 gives two rows of Value 30.
                                ' The TaxPer name filter applies only to plain rows.
                                Case 2

                                    blnWFCreated = False
                                    If CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(intCounter2).IsTypeVariation Then
                                        For intc = 1 To CommonCode.objRENVIVAN.objEngagement.arrRENVIVANTypeVariation.Length - 1
                                            If Not CommonCode.objRENVIVAN.objEngagement.arrRENVIVANTypeVariation(intc).OCRTemplateID = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(intCounter2).ID Then Continue For
                                            drFormType = dtFormType.NewRow()
                                            drFormType("Value") = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(intCounter2).ID
                                            drFormType("Display") = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANTypeVariation(intc).BrokerName
                                            drFormType("TypeVariationID") = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANTypeVariation(intc).ID
                                            dtFormType.Rows.Add(drFormType)
                                            blnWFCreated = True
                                        Next
                                        If Not blnWFCreated Then
                                            If Not DoNotIncludeTheseForms(CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(intCounter2).DisplayName) Then Continue For
                                            drFormType = dtFormType.NewRow()
                                            drFormType("Value") = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(intCounter2).ID
                                            drFormType("Display") = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(intCounter2).DisplayName
                                            drFormType("TypeVariationID") = 0
                                            dtFormType.Rows.Add(drFormType)
                                        End If
                                    Else
                                        If Not DoNotIncludeTheseForms(CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(intCounter2).DisplayName) Then Continue For
                                        drFormType = dtFormType.NewRow()
                                        drFormType("Value") = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(intCounter2).ID
                                        drFormType("Display") = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(intCounter2).DisplayName
                                        drFormType("TypeVariationID") = 0
                                        dtFormType.Rows.Add(drFormType)
                                    End If
                                Case Else
                                    If Not DoNotIncludeTheseForms(CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(intCounter2).DisplayName) Then Continue For
                                    drFormType = dtFormType.NewRow()
                                    drFormType("Value") = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(intCounter2).ID
                                    drFormType("Display") = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(intCounter2).DisplayName
                                    drFormType("TypeVariationID") = 0
                                    dtFormType.Rows.Add(drFormType)
                            End Select
                        End If
                    Next
                Else
                    'Reset CommonCode.objRENVIVAN.selectedOCRTemplate
                    CommonCode.objRENVIVAN.SelectedOCRTemplateIndex = 0
                    CommonCode.objRENVIVAN.SelectedOCRTemplate = Nothing
                    CommonCode.objRENVIVAN.SelectedTemplate = Nothing
                    CommonCode.objRENVIVAN.objIF.SuspendLayout()
                    CommonCode.objRENVIVAN.objIF.DrawControls()
                    CommonCode.objRENVIVAN.objIF.ResumeLayout()
                End If
        End Select

        ' Clone copies columns only, so newDataTable starts empty and the placeholder becomes row
        ' 0.
        Dim newDataTable As New DataTable()
        newDataTable = dtFormType.Clone()


        Dim newRow As DataRow = newDataTable.NewRow()
        newRow("Value") = 0
        newRow("Display") = "--Select Form Type--"
        newRow("TypeVariationID") = 0
        newDataTable.Rows.Add(newRow)


        ' The sorted view is copied row by row into newDataTable, and that table's unsorted
        ' default view is bound. Combo indexes therefore equal dvFormType indexes. Example: W-2
        ' and 1099-INT become placeholder, 1099-INT, W-2.
        dvFormType = dtFormType.DefaultView
        dvFormType.Sort = "display asc"

        For i As Integer = 0 To dvFormType.Count - 1
            newRow = newDataTable.NewRow()
            newRow("Value") = dvFormType(i)("Value")
            newRow("Display") = dvFormType(i)("Display")
            newRow("TypeVariationID") = dvFormType(i)("TypeVariationID")

            newDataTable.Rows.Add(newRow)
        Next

        dvFormType = newDataTable.DefaultView

        ' The handler is detached during binding, so the selection made by binding does not run
        ' the form-type handler.
        RemoveHandler cmbFormType.SelectedIndexChanged, AddressOf cmbFormType_SelectedIndexChanged
        cmbFormType.DataSource = dvFormType
        cmbFormType.DisplayMember = dvFormType.Table.Columns("Display").ToString()
        cmbFormType.ValueMember = dvFormType.Table.Columns("Value").ToString()
        AddHandler cmbFormType.SelectedIndexChanged, AddressOf cmbFormType_SelectedIndexChanged
        ' For doc type 4, the form type that owns the page's proforma form is selected and
        ' accepted; this assignment runs with the handler attached.
        If IntDocType = 4 Then
            If CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).EngagementFormID > 0 Then
                intFormTypeID = GetFormType(CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).EngagementFormID)
                intOrigFormType = intFormTypeID
                If intFormTypeID > 0 Then
                    cmbFormType.SelectedValue = intFormTypeID
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True to keep a form, and callers skip the template on False. Both names are lowered
    ''' before comparing, so case does not matter.
    ''' </summary>
    Private Function DoNotIncludeTheseForms(ByVal strFormName As String) As Boolean
        'Do not include interest Dividend entry for Taxper generated organizer.
        Dim blnIncludeForm As Boolean = True
        If CommonCode.objRENVIVAN.objEngagement.ServiceTypeID = VelroNex.clsGeneral.enumServiceType.TaxPer Then
            If strFormName.ToLower = ("Interest, Dividend and 1099B").ToLower Then
                blnIncludeForm = False
            End If
        End If
        Return blnIncludeForm
    End Function

    ''' <summary>
    ''' Sets strUCVerification to the MultiInstance flag of the form type whose ID equals
    ''' intCurFormTypeID. The last match wins, and the flag stays empty when none match. When the
    ''' form-type array is Nothing, the method leaves before touching the controls.
    ''' </summary>
    Private Sub GetMultiInstance()
        strUCVerification = ""
        Dim i As Integer
        If IsNothing(CommonCode.objRENVIVAN.objEngagement.arrRENVIVANFormType) Then
            Exit Sub
        End If
        For i = 1 To CommonCode.objRENVIVAN.objEngagement.arrRENVIVANFormType.Length - 1
            If intCurFormTypeID = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANFormType(i).ID Then
                strUCVerification = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANFormType(i).MultiInstance
            End If
        Next
        ' ItemArray(0) is the Value column of the selected doc-type row. The description combo and
        ' create link are usable only for doc type 4 with flag Y; otherwise the description text
        ' is cleared.
        If (cmbDocType.SelectedItem.row.ItemArray(0) = 4) And strUCVerification = "Y" Then
            cmbDescription.Enabled = True
            lblCreateNew.Enabled = True
        Else
            lblCreateNew.Enabled = False
            cmbDescription.Enabled = False
            cmbDescription.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Binds the proforma forms of the form type now selected, after a --Select Form-- row of value
    ''' 0. For any doc type other than 4, only that row is bound.
    ''' </summary>
    Private Sub FillCmbForms()
        Dim intFormTypeID As Integer = CType(cmbFormType.SelectedValue, Int32)
        dtForms = New DataTable("Data")
        Dim dcForm1 As New DataColumn("Value")
        dcForm1.DataType = System.Type.GetType("System.Int32")
        dtForms.Columns.Add(dcForm1)
        Dim dcForm2 As New DataColumn("Display")
        dcForm2.DataType = System.Type.GetType("System.String")
        dtForms.Columns.Add(dcForm2)
        drForms = dtForms.NewRow
        drForms("Value") = 0
        drForms("Display") = "--Select Form--"
        dtForms.Rows.Add(drForms)
        Dim intCounter3, intCounter4 As Integer
        Select Case IntDocType
            Case 4
                For intCounter3 = 1 To CommonCode.objRENVIVAN.objEngagement.arrRENVIVANFormType.Length - 1
                    If intFormTypeID = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANFormType(intCounter3).ID Then
                        For intCounter4 = 1 To CommonCode.objRENVIVAN.objEngagement.arrRENVIVANFormType(intCounter3).arrRENVIVANProformaForms.Length - 1
                            drForms = dtForms.NewRow
                            drForms("Value") = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANFormType(intCounter3).arrRENVIVANProformaForms(intCounter4).ID
                            drForms("Display") = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANFormType(intCounter3).arrRENVIVANProformaForms(intCounter4).Name
                            dtForms.Rows.Add(drForms)
                        Next intCounter4
                    End If
                Next intCounter3
            Case Else

        End Select

        dvForms = dtForms.DefaultView
        ' This is the only place cmbDescription_SelectedIndexChanged is attached, so binding never
        ' runs it.
        RemoveHandler cmbDescription.SelectedIndexChanged, AddressOf cmbDescription_SelectedIndexChanged
        cmbDescription.DataSource = dvForms
        cmbDescription.DisplayMember = dvForms.Table.Columns("Display").ToString()
        cmbDescription.ValueMember = dvForms.Table.Columns("Value").ToString()
        AddHandler cmbDescription.SelectedIndexChanged, AddressOf cmbDescription_SelectedIndexChanged
        ' CommonCode.intCurEngFormID preselects a form once and is then reset to 0 whatever its
        ' value. This assignment runs with the handler attached.
        If CommonCode.intCurEngFormID > 0 Then
            cmbDescription.SelectedValue = CommonCode.intCurEngFormID
        End If
        CommonCode.intCurEngFormID = 0
    End Sub

    ''' <summary>
    ''' Finds the form type that owns a proforma form ID. Exit For leaves only the inner loop, so
    ''' the outer scan continues and the last matching form type wins. With no match the function
    ''' returns 0, its default.
    ''' </summary>
    Private Function GetFormType(ByVal intEngFormID As Integer) As Integer
        Dim intCounter2, intCounter3 As Integer
        For intCounter2 = 1 To UBound(CommonCode.objRENVIVAN.objEngagement.arrRENVIVANFormType, 1)
            For intCounter3 = 1 To UBound(CommonCode.objRENVIVAN.objEngagement.arrRENVIVANFormType(intCounter2).arrRENVIVANProformaForms, 1)
                If CommonCode.objRENVIVAN.objEngagement.arrRENVIVANFormType(intCounter2).arrRENVIVANProformaForms(intCounter3).ID = intEngFormID Then
                    GetFormType = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANFormType(intCounter2).ID
                    Exit For
                End If
            Next
        Next
    End Function

    ''' <summary>
    ''' Puts CommonCode.StrCurFormName into the combo's edit text through SelectedText, which
    ''' replaces whatever text is highlighted.
    ''' </summary>
    Private Sub FillCmbDescription()
        cmbDescription.Refresh()
        cmbDescription.SelectedText = CommonCode.StrCurFormName
    End Sub

    ''' <summary>
    ''' A page qualifies only with Status 0 and a reference that CheckForEmptyReference accepts; the
    ''' first check that fails shows its message.
    ''' </summary>
    Private Function IsPageValidForDataEntry(ByVal CurrPage As PVPLibrary.RENVIVANPage) As Boolean
        Dim blnPageIsValid As Boolean = True
        If CurrPage.Status <> 0 Then
            MessageBox.Show("This page has already been sent for Data entry.", "GalleVik")
            blnPageIsValid = False
        ElseIf Not CheckForEmptyReference(CurrPage) Then
            MessageBox.Show("Please add at least one reference in the selected form to capture data.", "GalleVik")
            blnPageIsValid = False
        Else
        End If
        Return blnPageIsValid
    End Function

    ''' <summary>
    ''' Returns True at the first reference that is not deleted, is not an OCR constant, sits at a
    ''' positive Left and Top, has a blank VerifiedValue and is not a drop-down; otherwise it
    ''' returns False. DoSortNew runs on the page's own array object before the scan. Members are
    ''' reached late-bound through the Array type.
    ''' </summary>
    Private Function CheckForEmptyReference(ByVal CurrPage As PVPLibrary.RENVIVANPage) As Boolean
        Dim blnRefIsValid As Boolean
        Dim intC As Integer
        Dim objRef As Array = CurrPage.arrRENVIVANReference
        CommonCode.DoSortNew(objRef)
        blnRefIsValid = False
        For intC = 1 To UBound(objRef)
            If objRef(intC).Operation <> RENVIVANReference.OperationEnum.Deleted And objRef(intC).RefType <> RENVIVANReference.ReferenceTypeEnum.OCRConstant Then
                If objRef(intC).Left > 0 And objRef(intC).Top > 0 And Trim(objRef(intC).VerifiedValue) = "" Then
                    If Not IsThisDropDown(objRef(intC)) Then
                        Return True
                    End If
                End If
            End If
        Next
        Return blnRefIsValid
    End Function

    ''' <summary>
    ''' Detects a drop-down by reflection: any property whose name contains ruletype in any case and
    ''' whose value prints as 2 counts. A property holding Nothing makes ToString throw, and the
    ''' Catch turns that into False.
    ''' </summary>
    Private Function IsThisDropDown(ByVal objTmpRef As RENVIVANReference) As Boolean
        Try
            Dim RefProperty() As System.Reflection.PropertyInfo = objTmpRef.GetType().GetProperties()
            For Each prp As System.Reflection.PropertyInfo In RefProperty
                If InStr(LCase(prp.Name), "ruletype", CompareMethod.Text) > 0 Then
                    If prp.GetValue(objTmpRef, Nothing).ToString = "2" Then 'ComboBox = 2
                        Return True
                    End If
                End If
            Next
            Return False
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' The list is bound once per control; later calls only select the current page's type. The IDs
    ''' must equal the RENVIVANPageType values, because the change handler compares against that enum and
    ''' stores the value as PageType.
    ''' </summary>
    Private Sub LoadSupersededCombo()
        If cmbSuperSeded.DataSource Is Nothing Then
            ' Setting DataSource, DisplayMember and ValueMember can each raise
            ' SelectedValueChanged; this flag makes the handler ignore them.
            blnIsSupersededComboLoading = True
            Dim objTypeDt As DataTable = New DataTable
            objTypeDt.Columns.Add("PageTypeID", System.Type.GetType("System.Int32"))
            objTypeDt.Columns.Add("PageTypeName", System.Type.GetType("System.String"))
            objTypeDt.Rows.Add(0, "None")
            objTypeDt.Rows.Add(1, "Superseded")
            objTypeDt.Rows.Add(2, "Prior Year Document")
            objTypeDt.Rows.Add(3, "Doc Not In Proper Order")
            objTypeDt.Rows.Add(4, "Illegible")

            cmbSuperSeded.DataSource = objTypeDt
            cmbSuperSeded.DisplayMember = objTypeDt.Columns("PageTypeName").ToString()
            cmbSuperSeded.ValueMember = objTypeDt.Columns("PageTypeID").ToString()
            objTypeDt = Nothing
            blnIsSupersededComboLoading = False
        End If
        ' The loading flag is already False here. If the page's type differs from the one shown,
        ' the change handler runs, applies it and marks the page Modify. The type goes in as the list's Int32 (Mono
        ' matches no enum value to it and would clear the page's type).
        Try
            cmbSuperSeded.SelectedValue = CInt(CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).PageType)
        Catch ex As Exception
            blnIsSupersededComboLoading = False
        End Try
    End Sub

    ''' <summary>
    ''' Returns the index of the first row with the given TypeVariationID, starting at 1 to skip the
    ''' placeholder. With no match it returns 0, its default, which selects the placeholder.
    ''' </summary>
    Private Function GetFormTypeIndex(ByVal intID As Integer) As Integer
        Dim intC As Integer
        For intC = 1 To dvFormType.Count - 1

            If dvFormType(intC)("TypeVariationID") = intID Then
                Return intC
            End If
        Next
    End Function
    ''' <summary>
    ''' While CommonCode.blnFirstclickP is False, the review options are loaded. Once it is True,
    ''' the next page opens only if CommonCode.blnMoveNextPageP is set. Errors go to the error file.
    ''' </summary>
    Private Sub PageReview()
        Try
            If Not CommonCode.blnFirstclickP Then
                CommonCode.objRENVIVAN.LoadReviewOptions()
            Else
                If CommonCode.blnMoveNextPageP Then
                    CommonCode.objRENVIVAN.NextPage()
                End If
            End If
        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex, True, 0)

        End Try

    End Sub

    ''' <summary>
    ''' After confirmation, the stamp is removed with RemoveSuperseded(False, False), the same call
    ''' used for page type None. The page type is set to 0, the page is marked Modified and the link
    ''' is hidden.
    ''' </summary>
    Private Sub llblRemoveSP_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llblRemoveSP.LinkClicked
        Try
            If MessageBox.Show("Are you sure you want to remove Superseded stamp?", "GalleVik", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                CommonCode.objRENVIVAN.RemoveSuperseded(False, False)
                CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).PageType = 0
                CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).Operation = RENVIVANPage.OperationEnum.Modified
                llblRemoveSP.Visible = False
            Else
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the review options dialog modally, owned by this control, and disposes it after it
    ''' closes.
    ''' </summary>
    Private Sub lblReviewed_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblReviewed.LinkClicked
        Try
            Dim objfrmReviewOptions As New frmReviewOptions
            objfrmReviewOptions.ShowDialog(Me)
            objfrmReviewOptions.Dispose()
            objfrmReviewOptions = Nothing
        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex, True, 0)
        End Try

    End Sub

    ''' <summary>
    ''' Applies a page-type pick to the page by mapping it to RemoveSuperseded arguments. None gives
    ''' (False, False), Superseded gives (True, True), and the other three types give (False, True);
    ''' any other value makes no call. The value is then stored as PageType and the page is marked
    ''' Modified.
    ''' </summary>
    Private Sub cmbSuperSeded_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSuperSeded.SelectedValueChanged
        Try


            ' The guard stops re-entry while the calls below run, and it is cleared on both the
            ' normal path and in the Catch.
            If blnIsInProcess = False Then
                blnIsInProcess = True
                If blnIsSupersededComboLoading = False AndAlso cmbSuperSeded.ValueMember <> "" Then
                    Dim objSelectedValue As Object = cmbSuperSeded.SelectedValue
                    ' SelectedValue is an Object holding the row's Int32, so these comparisons
                    ' with the enum are late-bound numeric comparisons.
                    If objSelectedValue = PVPLibrary.RENVIVANPage.RENVIVANPageType.None Then
                        CommonCode.objRENVIVAN.RemoveSuperseded(False, False)

                        llblRemoveSP.Visible = False

                    ElseIf objSelectedValue = PVPLibrary.RENVIVANPage.RENVIVANPageType.Superseded Then
                        CommonCode.objRENVIVAN.RemoveSuperseded(True, True)
                        llblRemoveSP.Visible = False

                    ElseIf objSelectedValue = PVPLibrary.RENVIVANPage.RENVIVANPageType.PriorYearDocument OrElse _
                    objSelectedValue = PVPLibrary.RENVIVANPage.RENVIVANPageType.DocNotInProperOrder OrElse _
                    objSelectedValue = PVPLibrary.RENVIVANPage.RENVIVANPageType.Illegible Then
                        CommonCode.objRENVIVAN.RemoveSuperseded(False, True)
                        llblRemoveSP.Visible = False
                    Else
                    End If
                    CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).PageType = CType(cmbSuperSeded.SelectedValue, Int32)
                    CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).Operation = PVPLibrary.RENVIVANPage.OperationEnum.Modified

                End If
                blnIsInProcess = False
            End If
        Catch ex As Exception
            blnIsInProcess = False
        End Try
    End Sub

End Class
