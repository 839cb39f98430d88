' Checks a field's typed text against a drop-down style rule from its template field, and builds a
' new reference for the field when it has none. DoDropDownValidation picks a rule and, by the
' rule's outer characters, matches the trimmed text against a shared drop-down data view, proforma
' data values or a literal list. A failed match clears the box, sets the shared
' blnIsAnyValidationFailed flag and shows a message. CreateReference builds a PVPLibrary
' reference, adds it to the selected page, keeps it in Tag, turns the button from add to remove,
' then calls AddDefaultRow to refresh the owning collapse panel. ProcessTabKey moves the highlight
' to the next or previous reference depending on the shift state.
Imports System.Windows.Forms
Imports VB = Microsoft.VisualBasic
Imports System.Data
Imports PVPRefList = PVPLibrary.RENVIVANReferenceList


Partial Public Class UCSPVTextBox
    Inherits System.Windows.Forms.UserControl

#Region "Variables"

#End Region

#Region "Methods"
    Private Sub DoDropDownValidation()
        Dim strRule As String
        ' Slots are tried from 1 to 10 and the first whose type is 2 wins; if RuleType3 and
        ' RuleType7 are both 2, only Rule3 is applied.
        If objTemplateField.RuleType1 = 2 Then
            strRule = objTemplateField.Rule1
        ElseIf objTemplateField.RuleType2 = 2 Then
            strRule = objTemplateField.Rule2
        ElseIf objTemplateField.RuleType3 = 2 Then
            strRule = objTemplateField.Rule3
        ElseIf objTemplateField.RuleType4 = 2 Then
            strRule = objTemplateField.Rule4
        ElseIf objTemplateField.RuleType5 = 2 Then
            strRule = objTemplateField.Rule5
        ElseIf objTemplateField.RuleType6 = 2 Then
            strRule = objTemplateField.Rule6
        ElseIf objTemplateField.RuleType7 = 2 Then
            strRule = objTemplateField.Rule7
        ElseIf objTemplateField.RuleType8 = 2 Then
            strRule = objTemplateField.Rule8
        ElseIf objTemplateField.RuleType9 = 2 Then
            strRule = objTemplateField.Rule9
        ElseIf objTemplateField.RuleType10 = 2 Then
            strRule = objTemplateField.Rule10
        End If

        Dim strPopulationvalue As String = ""
        strPopulationvalue = Trim(ObjTextBox.Text)

        ' If no slot has type 2, strRule stays Nothing, which VB string comparison treats as
        ' empty, so nothing is checked; a blank entry is also left alone.
        If strRule <> "" And Len(strPopulationvalue) <> 0 Then
            Try
                ' A rule in square brackets names a parameter list; for [ABC] the view is filtered
                ' on ParameterID ABC (characters 2 to length-1) and on the upper-cased entry, with
                ' single quotes doubled so the filter expression still parses.
                If Mid(strRule, 1, 1) = "[" And Mid(strRule, strRule.Length, 1) = "]" Then
                    Dim objdsdrp As DataView = New DataView
                    ' The view from GetDDDataView replaces the empty one made on the line above.
                    objdsdrp = CommonCode.objRENVIVAN.objDropDownList.GetDDDataView(strRule)
                    objdsdrp.RowFilter = "ParameterID='" & Mid(strRule, 2, strRule.Length - 2) & "' And ParameterDetailValue='" & strPopulationvalue.ToUpper.Replace("'", "''") & "'"
                    ' No matching row means the entry is not in the list; the text is cleared and
                    ' the shared flag is set before the message is shown.
                    If objdsdrp.Count <= 0 Then
                        ObjTextBox.Text = ""
                        ObjTextBox.Focus()
                        ObjTextBox.Parent.Focus()
                        If Not CommonCode.objRENVIVAN Is Nothing Then
                            CommonCode.objRENVIVAN.blnIsAnyValidationFailed = True
                        End If
                        MessageBox.Show("Select the correct value from the list.", CommonCode.StrEMsgTitle)
                    Else
                        ' On a match the text is replaced by the stored value of the first
                        ' matching row, so the box holds the list's own spelling.
                        ObjTextBox.Text = objdsdrp(0)("ParameterDetailvalue").ToString()
                    End If
                    objdsdrp = Nothing
                ElseIf Mid(strRule, 1, 1) = "<" And Mid(strRule, strRule.Length, 1) = ">" Then
                    Dim arrPickList() As String = Split(strRule, ",")
                    Dim PickListFlag As Boolean = False
                    For index As Integer = 0 To arrPickList.Length - 1
                        ' The inner loop starts at 1, so element 0 of arrRENVIVANProformadData is
                        ' never examined; the entry passes if it equals the Value of any item
                        ' whose FieldDWPCode is one of the listed codes.
                        For cnt As Integer = 1 To UBound(CommonCode.objRENVIVAN.objEngagement.arrRENVIVANProformadData)
                            If CommonCode.objRENVIVAN.objEngagement.arrRENVIVANProformadData(cnt).FieldDWPCode = Mid(arrPickList(index), 2, arrPickList(index).Length - 2) Then
                                If strPopulationvalue = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANProformadData(cnt).Value Then
                                    PickListFlag = True
                                End If
                            End If
                        Next
                    Next
                    If Not PickListFlag Then
                        ObjTextBox.Text = ""
                        ObjTextBox.Focus()
                        ObjTextBox.Parent.Focus()
                        If Not CommonCode.objRENVIVAN Is Nothing Then
                            CommonCode.objRENVIVAN.blnIsAnyValidationFailed = True
                        End If
                        MessageBox.Show("Select the correct value from the list.", CommonCode.StrEMsgTitle)
                    Else
                        ObjTextBox.Text = strPopulationvalue
                    End If
                ElseIf Mid(strRule, 1, 1) = Chr(34) And Mid(strRule, strRule.Length, 1) = Chr(34) Then
                    Dim PickListFlag As Boolean = False
                    Dim arrPickList() As String = Split(strRule, ",")
                    For index As Integer = 0 To arrPickList.Length - 1
                        ' Each piece loses its first and last character, so the entry must equal X
                        ' or Y exactly after trimming.
                        If strPopulationvalue = Mid(arrPickList(index), 2, arrPickList(index).Length - 2) Then
                            PickListFlag = True
                        End If
                    Next
                    If Not PickListFlag Then
                        ObjTextBox.Text = ""
                        ObjTextBox.Focus()
                        ObjTextBox.Parent.Focus()
                        If Not CommonCode.objRENVIVAN Is Nothing Then
                            CommonCode.objRENVIVAN.blnIsAnyValidationFailed = True
                        End If
                        MessageBox.Show("Select the correct value from the list.", CommonCode.StrEMsgTitle)
                    Else
                        ObjTextBox.Text = strPopulationvalue
                    End If
                End If
            Catch ex As Exception
                ' Any exception in the checks above is treated as a failed validation and its
                ' message is shown.
                If Not CommonCode.objRENVIVAN Is Nothing Then
                    CommonCode.objRENVIVAN.blnIsAnyValidationFailed = True
                End If
                MessageBox.Show(ex.Message, CommonCode.StrEMsgTitle)
            End Try
        End If
    End Sub
    Private Sub CreateReference()
        ' The reference is created only once per control; afterwards Tag holds it and later calls
        ' do nothing.
        If Tag Is Nothing Then
            Dim intInstance As Integer
            ' Fields marked S use GroupInstance. Otherwise the panel row's FaxRowNumber is used,
            ' or its MaxFaxRowNumber when that is 0. With no panel row, GroupInstance is used.
            If objTemplateField.FaxFieldInstance = "S" Then
                intInstance = objTemplateField.GroupInstance
            Else
                If PanelRow IsNot Nothing Then
                    intInstance = CInt(IIf(PanelRow.FaxRowNumber = 0, PanelRow.MaxFaxRowNumber, PanelRow.FaxRowNumber))
                Else
                    intInstance = CInt(IIf(objTemplateField.FaxFieldInstance = "S", 0, objTemplateField.GroupInstance))
                End If
            End If

            ' The instance is right-aligned in 12 characters between the two sequence parts, so
            ' text order matches number order; instance 3 becomes eleven spaces and 3, which sorts
            ' before 10.
            Dim DisplaySeq As String = New String(objTemplateField.DisplaySequence1 & intInstance.ToString.PadLeft(12, " ") & objTemplateField.DisplaySequence2)
            ' strVer is P for verification, R for referencing, and stays Nothing for any other
            ' operation type.
            Dim strVer As String
            If CommonCode.objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.SPVerification Then
                strVer = "P"
            ElseIf CommonCode.objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.Referencing Then
                strVer = "R"
            End If

            ' The new reference takes its ID from MaxReferenceID and its page from the selected
            ' page, and copies all ten rule type, rule and tip triples from the template field.
            Dim ObjRef As New PVPLibrary.RENVIVANReference(PVPLibrary.RENVIVANReference.MaxReferenceID, CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).ID, 0, 1, 1, 1, 1, "", "", objTemplateField.GroupInstance, objTemplateField.FaxFormID, objTemplateField.FaxFormFieldID, 0, "N", "", "N", objTemplateField.DataType, "N", objTemplateField.GroupVerification, strVer, objTemplateField.FaxDWPCode, 0, DisplaySeq, objTemplateField.RuleType1, objTemplateField.Rule1, objTemplateField.RuleTip1, objTemplateField.RuleType2, objTemplateField.Rule2, objTemplateField.RuleTip2, objTemplateField.RuleType3, objTemplateField.Rule3, objTemplateField.RuleTip3, objTemplateField.RuleType4, objTemplateField.Rule4, objTemplateField.RuleTip4, objTemplateField.RuleType5, objTemplateField.Rule5, objTemplateField.RuleTip5, objTemplateField.RuleType6, objTemplateField.Rule6, objTemplateField.RuleTip6, objTemplateField.RuleType7, objTemplateField.Rule7, objTemplateField.RuleTip7, objTemplateField.RuleType8, objTemplateField.Rule8, objTemplateField.RuleTip8, objTemplateField.RuleType9, objTemplateField.Rule9, objTemplateField.RuleTip9, objTemplateField.RuleType10, objTemplateField.Rule10, objTemplateField.RuleTip10, "", 0, objTemplateField.PSIdentifier, objTemplateField.LengthBeforeDecimal, objTemplateField.LengthAfterDecimal, objTemplateField.MaxLength, objTemplateField.AcceptVarious)
            ObjRef.FaxFieldInstance = objTemplateField.FaxFieldInstance 'For handling 550 Batch
            ObjRef.Verified = "Y"   'For Plugging Partial Save Information Loss
            ObjRef.FaxRowNumber = intInstance.ToString()
            ObjRef.Operation = PVPLibrary.RENVIVANReference.OperationEnum.Inserted
            CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).AddRENVIVANReference(ObjRef)
            ' A positive FaxRowNumber set on this control overrides the instance as the
            ' reference's row number, but only when ParentName is set.
            If FaxRowNumber > 0 And ParentName IsNot Nothing Then
                If FaxRowNumber = 0 Then FaxRowNumber = 1
                ObjRef.FaxRowNumber = (FaxRowNumber.ToString())
            End If
            ' The display sequence is rebuilt from the final row number so it agrees with
            ' ObjRef.FaxRowNumber.
            DisplaySeq = objTemplateField.DisplaySequence1 & ObjRef.FaxRowNumber.ToString().PadLeft(12, " ") & objTemplateField.DisplaySequence2

            ObjRef.DisplaySequence = DisplaySeq
            Tag = ObjRef

            ' The AddReference handler is removed before RemoveReference is attached, so a click
            ' runs only the removal.
            objRefButton.Image = imgMinus
            RemoveHandler objRefButton.Click, AddressOf AddReference
            AddHandler objRefButton.Click, AddressOf RemoveReference

            ' AddDefaultRow gets intInstance, not any FaxRowNumber override applied above.
            AddDefaultRow(intInstance, ObjRef)
        End If
    End Sub

    ''' <summary>
    ''' Does nothing without a PanelRow. A reference on the panel's last row refreshes the whole
    ''' panel; any other row only records the reference on its control properties.
    ''' </summary>
    Private Sub AddDefaultRow(ByVal intFaxRowNumber As Integer, ByVal ObjRef As PVPLibrary.RENVIVANReference)
        If PanelRow Is Nothing = False Then
            If intFaxRowNumber = PanelRow.ParentPanel.MaxFaxRowNumber Then
                ' The control is put in the shared objSelTextBox slot while the panel is rebuilt
                ' and is reset to Nothing at the end.
                CommonCode.objRENVIVAN.objSelTextBox = Me
                CommonCode.objRENVIVAN.objSelTextBox.Tag = ObjRef
                CommonCode.objRENVIVAN.objSelTextBox.ObjRef = ObjRef
                CommonCode.objRENVIVAN.objSelTextBox.FaxDwpCode = ObjRef.FaxDWPCode
                CommonCode.objRENVIVAN.objSelTextBox.PanelRow.ParentPanel.SetRowNumberToAllField(0, ObjRef)

                ' Zero entries are stripped from ObjFaxRowArr so they are not counted as rows.
                While CommonCode.objRENVIVAN.objSelTextBox.PanelRow.ParentPanel.ObjFaxRowArr.Contains(0)
                    CommonCode.objRENVIVAN.objSelTextBox.PanelRow.ParentPanel.ObjFaxRowArr.Remove(0)
                End While
                ' This gives the page of the last row at 10 rows a page. 25 rows gives 24/10+1 =
                ' 3.4, cut to 3; 21 rows gives exactly 3; 20 rows gives 2.9, cut to 2. The
                ' invariant culture keeps the separator a dot.
                Dim MaxPage As String = ((CommonCode.objRENVIVAN.objSelTextBox.PanelRow.ParentPanel.ObjFaxRowArr.Count - 1) / 10 + 1).ToString(System.Globalization.CultureInfo.InvariantCulture)
                If MaxPage.Contains(".") Then
                    CommonCode.objRENVIVAN.objSelTextBox.PanelRow.ParentPanel.IntSelectedPageNo = CType(MaxPage.Remove(MaxPage.IndexOf("."), MaxPage.Length - MaxPage.IndexOf(".")), Integer)
                Else
                    CommonCode.objRENVIVAN.objSelTextBox.PanelRow.ParentPanel.IntSelectedPageNo = CType(MaxPage, Integer)
                End If
                CommonCode.objRENVIVAN.objSelTextBox.PanelRow.ParentPanel.AddRemovePageNoLabel()
                CommonCode.objRENVIVAN.objSelTextBox.PanelRow.ParentPanel.PopulateRowPanel(CommonCode.objRENVIVAN.objSelTextBox.PanelRow.ParentPanel, True)
                CommonCode.objRENVIVAN.objSelTextBox.PanelRow.ParentPanel.CollapseAll(False, False, True)
                ' With more than 3 rows, the control now bound to ObjRef.ID is looked up again and
                ' highlighted.
                If CommonCode.objRENVIVAN.objSelTextBox.PanelRow.ParentPanel.ObjFaxRowArr.Count > 3 Then
                    CommonCode.objRENVIVAN.objSelTextBox = CType(CommonCode.objRENVIVAN.objSelTextBox.PanelRow.ParentPanel.GetControl(ObjRef.ID), UCSPVTextBox)
                    CommonCode.objRENVIVAN.objSelTextBox.HighlightReference(False)
                End If
                CommonCode.objRENVIVAN.objSelTextBox = Nothing
            Else
                If PanelRow Is Nothing = False Then
                    Dim x As UCSPVCollapsePanelNew.ControlProperties = PanelRow.GetRefOfControl(ObjRef.FaxDWPCode)
                    If x Is Nothing = False Then x.ObjCtrlRef = ObjRef
                End If
            End If
            ' The tax-exempt check runs only when the dataset exists and has at least one table.
            If (CommonCode.objRENVIVAN.dsTaxExemptCodes Is Nothing OrElse CommonCode.objRENVIVAN.dsTaxExemptCodes.Tables.Count <= 0) = False Then
                Dim x As Data.DataRow() = CommonCode.objRENVIVAN.dsTaxExemptCodes.Tables(0).Select("FaxDWPcodeAmt='" & ObjRef.FaxDWPCode & "'")
                ' When the field's DWP code is listed in FaxDWPcodeAmt, the row is found by its
                ' FaxRowNumber as a hashtable key. The extra has-reference fields are then added
                ' and the panel is repopulated.
                If x.Length > 0 Then
                    Dim Panel As UCSPVCollapsePanelNew.PanelFaxRow = CType(PanelRow.ParentPanel.ObjHtFaxRow.Item(CInt(ObjRef.FaxRowNumber)), UCSPVCollapsePanelNew.PanelFaxRow)
                    Dim FieldRowRArr As UCSPVCollapsePanelNew.ControlProperties = PanelRow.GetRefOfControl(ObjRef.FaxDWPCode)
                    CommonCode.objRENVIVAN.objSD.AddReferenceForHasReferenceFields(Panel, FieldRowRArr.ObjTemplateField, CInt(ObjRef.FaxRowNumber))
                    PanelRow.ParentPanel.PopulateRowPanel(PanelRow.ParentPanel, False)
                End If
            End If
        End If
    End Sub

#End Region

#Region "Properties"
    Public Property FaxDwpCode() As String
        Get
            Return strFaxDwpCode
        End Get
        Set(ByVal Value As String)
            strFaxDwpCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Row number for this control; CreateReference uses it as the reference's row number when it
    ''' is positive and ParentName is set.
    ''' </summary>
    Public Property FaxRowNumber() As Integer
        Get
            Return _FaxRowNumber
        End Get
        Set(ByVal Value As Integer)
            _FaxRowNumber = Value
        End Set
    End Property

#End Region

#Region "Events"

#End Region

    ''' <summary>
    ''' The direction comes from BoolShiftKeyPressed, not from the forward argument. Returning True
    ''' marks the tab key as handled, so normal tab navigation does not run. An exception is
    ''' swallowed and the function returns False.
    ''' </summary>
    Protected Overrides Function ProcessTabKey(ByVal forward As Boolean) As Boolean
        Try
            forward = False
            CommonCode.objRENVIVAN.blnIsAnyValidationFailed = False
            CommonCode.objRENVIVAN.blnPopulatevalue = False
            If BoolShiftKeyPressed = False Then
                If Not Tag Is Nothing Then
                    If CommonCode.objRENVIVAN.blnIsAnyValidationFailed = False And CommonCode.objRENVIVAN.blnPopulatevalue = False Then
                        CommonCode.objRENVIVAN.HighlightNextField(CType(Tag, PVPLibrary.RENVIVANReference))
                    End If
                End If
            Else
                If Tag Is Nothing = False Then CommonCode.objRENVIVAN.HighlightPreviousField(CType(Tag, PVPLibrary.RENVIVANReference))
            End If
            ProcessTabKey = True
        Catch ex As Exception
        End Try
    End Function
End Class
