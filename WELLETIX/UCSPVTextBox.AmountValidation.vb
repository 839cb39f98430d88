' Checks amount and quantity entries, opens a pick list for the field, and, on validation, writes
' the edited text back into the field record held in Tag. The two validators clear non-numeric
' text and set the failure flag on the shared objRENVIVAN container. DropButton_Click takes the
' first rule of type 2 among ten rule slots, and the rule's delimiters choose where the list comes
' from. PopulateValue compares the box text with strValue, sets colours and status flags, stores
' normalized text in VerifiedValue and passes it on to linked fields through GVSetId. Errors go to
' FuncWebServiceErrorCheck, except errors while loading the pick list, which are ignored.
Imports PVPLibrary.RENVIVANReference
Imports System.ComponentModel

Partial Public Class UCSPVTextBox
    Inherits System.Windows.Forms.UserControl

    Private Sub DoAmountValidation(ByVal sender As Object, ByVal e As CancelEventArgs)
        Try
            ' sender is an Object, so Text is resolved at run time. The trimmed text is written
            ' back to the box, but inner spaces are removed only in the local copy, so "1 000" is
            ' tested as "1000" while the box still shows "1 000".
            sender.Text = Trim(sender.text)
            Dim strFees As String = sender.Text
            strFees = strFees.Replace(" ", "")

            Dim blnFlag As Boolean
            ' Empty input passes with no message.
            If Len(strFees) <> 0 Then
                blnFlag = Not IsANumber(strFees)

                If blnFlag Then
                    ' On failure the text is cleared and the container flag is set only when the
                    ' container exists. Focus then returns to the box before the message appears.
                    sender.Text = ""
                    If Not CommonCode.objRENVIVAN Is Nothing Then CommonCode.objRENVIVAN.blnIsAnyValidationFailed = True
                    sender.Focus()
                    MessageBox.Show("Invalid Amount", StrEMsgTitle)
                End If
            End If
        Catch ex As Exception
            FuncWebServiceErrorCheck(ex)
        End Try
    End Sub

    Private Sub DoQuantityValidation(ByVal sender As Object, ByVal e As CancelEventArgs)
        Try
            sender.Text = Trim(sender.text)
            ' Same check as the amount validator. AndAlso skips IsANumber when the text is empty.
            Dim strQuantity As String = Replace(sender.Text, " ", "")
            If Len(strQuantity) <> 0 AndAlso Not IsANumber(strQuantity) Then
                sender.Text = ""
                If Not CommonCode.objRENVIVAN Is Nothing Then CommonCode.objRENVIVAN.blnIsAnyValidationFailed = True
                sender.Focus()
                MessageBox.Show("Invalid Quantity", StrEMsgTitle)
            End If
        Catch ex As Exception
            FuncWebServiceErrorCheck(ex)
        End Try
    End Sub

    Private Sub DropButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim objPopList As PopListBox
        Dim strRule As String = ""
        Me.Focus()
        Try
            ' Slots are checked from 1 to 10, and only the first with RuleType 2 is used. If none
            ' matches, strRule stays empty and the popup opens with no list loaded.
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
            objPopList = New PopListBox

            If strRule <> "" Then
                Try
                    ' The first and last characters choose the source. "[States]" passes "States"
                    ' to GetDDDataView, while angle-bracketed and quoted rules are passed whole.
                    If Mid(strRule, 1, 1) = "[" And Mid(strRule, strRule.Length, 1) = "]" Then
                        objPopList.ShowDropDown(objRENVIVAN.objDropDownList.GetDDDataView(Mid(strRule, 2, strRule.Length - 2)), False)
                        'display drop down value from proforma
                    ElseIf Mid(strRule, 1, 1) = "<" And Mid(strRule, strRule.Length, 1) = ">" Then
                        objPopList.ShowDropDownFromProforma(strRule)
                    ElseIf Mid(strRule, 1, 1) = """" And Mid(strRule, strRule.Length, 1) = """" Then
                        objPopList.ShowDropDownFromString(strRule)
                    End If
                Catch ex As Exception
                End Try
            End If
            ' The Closing handler is attached before the modal ShowDialog, so SetDropDownValue
            ' receives the choice when the dialog closes. The current text is preselected.
            AddHandler objPopList.Closing, AddressOf SetDropDownValue

            objPopList.SelectedValue = ObjTextBox.Text
            objPopList.ShowDialog()
            objPopList.Dispose()

        Catch ex As Exception
            FuncWebServiceErrorCheck(ex)
            ' objPopList is Nothing if the failure came before it was created.
            If Not objPopList Is Nothing Then
                objPopList.Close()
                objPopList = Nothing
            End If
        End Try
    End Sub

    Private Sub PopulateValue(ByVal sender As Object, ByVal e As CancelEventArgs)
        Try
            Dim FieldStatus As Integer
            Dim verifyoperation As Integer = 0
            Dim strTB As String

            ' Leaves early if blnPopulate is set, if the container's blnPopulatevalue is set, or
            ' if CntValue has reached 2.
            If blnPopulate Then
                Exit Sub
            End If
            If CommonCode.objRENVIVAN.blnPopulatevalue Then
                Exit Sub
            ElseIf CommonCode.objRENVIVAN.blnPopulatevalue = False And CntValue >= 2 Then
                Exit Sub
            End If

            If Not Me.Tag Is Nothing Then
                If Me.Tag.Freezedata Then Exit Sub
            End If

            FieldStatus = 2 'changed
            strTB = sender.Text
            If Len(strTB) = 0 Then
                FieldStatus = 3 'changed from removed to blank
            Else
                If Len(strValue) = 0 Then
                    FieldStatus = 1 'first time addition
                Else
                    FieldStatus = 2 'changed
                End If
            End If

            ' If the text is unchanged on a field that has diagnostics, is marked for correction
            ' and has no override, the user is asked to override. Yes stores VerifiedValue, or
            ' Value when VerifiedValue is empty, as the override, clears the error and marks the
            ' field Modified unless it is Rescan. No sets blnPopulatevalue, refocuses and exits,
            ' so the next PopulateValue call returns at once.
            If strValue = strTB Then
                If Not Me.Tag Is Nothing Then
                    If Me.Tag.Dignostics <> "" And Me.Tag.ForCorrection = "Y" And Me.Tag.OverrideValue = "" Then
                        If Not CommonCode.objRENVIVAN Is Nothing Then
                            If MessageBox.Show("Do you want to override this rule?", StrEMsgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                Me.Tag.ForCorrection = "N"
                                Me.Tag.OverrideValue = IIf(Me.Tag.VerifiedValue = "", Me.Tag.Value, Me.Tag.VerifiedValue)
                                objRENVIVAN.ErrorProvider1.SetError(ObjTextBox, "")
                                If Me.Tag.Operation <> OperationEnum.Rescan Then Me.Tag.Operation = OperationEnum.Modified
                            Else
                                CntValue = 1
                                objRENVIVAN.blnPopulatevalue = True
                                sender.focus()
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            Else
                ' Changed text resets the counter and the flag.
                CntValue = 1
                objRENVIVAN.blnPopulatevalue = False
            End If

            If Not Me.Tag Is Nothing Then
                If Me.Tag.DataType = 1 And Trim(Me.Tag.VerifiedValue).Length > 0 Then
                    verifyoperation = IIf(Me.Tag.VerifiedValue = "", 0, Me.Tag.VerifiedValue)
                End If

                ' Red means data entry is done. An OCR field with no EngFormFieldID loses its OCR
                ' flag and turns black once edited, and stays green until then. A linked field
                ' whose text changes has all three flags cleared.
                If Me.Tag.DataEntryDone = 1 Then
                    sender.ForeColor = Color.Red
                ElseIf Me.Tag.FromOCR = 1 And (strValue <> strTB) And Me.Tag.EngFormFieldID = 0 Then
                    Me.Tag.FromOCR = 0
                    sender.ForeColor = Color.Black
                ElseIf Me.Tag.FromOCR = 1 And Me.Tag.EngFormFieldID = 0 Then
                    sender.ForeColor = Color.Green
                ElseIf Me.Tag.EngFormFieldID = 0 Then
                    sender.ForeColor = Color.Black
                ElseIf strValue <> strTB Then
                    Me.Tag.FromOCR = 0
                    Me.Tag.EngFormFieldID = 0
                    Me.Tag.DataEntryDone = 0
                    sender.ForeColor = Color.Black
                End If

                ' Uncertain characters mark the field verified even when the text is unchanged.
                If strValue <> strTB Or Me.Tag.Uncertainchar > 0 Then
                    Me.Tag.Verified = "Y"
                End If
                ' Types 1 and 13 are reformatted by FormatAmt with different second arguments.
                Select Case Me.Tag.datatype
                    Case 1
                        sender.text = FormatAmt(strTB, True)
                    Case 13
                        sender.text = FormatAmt(strTB, False)
                End Select
                ' strValue takes the formatted text only when the text changed. Otherwise it keeps
                ' the last stored value.
                If strValue <> strTB Then strValue = sender.Text
                Dim tempstr As String
                tempstr = Me.Tag.VerifiedValue

                ' For these types, "$" and "+" are removed from strValue itself, but commas are
                ' removed only in VerifiedValue. For example, "$1,250.00" leaves strValue as
                ' "1,250.00" and VerifiedValue as "1250.00".
                If Me.Tag.DataType = 1 Or Me.Tag.DataType = 2 Or Me.Tag.DataType = 3 Or Me.Tag.DataType = 10 Or Me.Tag.DataType = 13 Then
                    strValue = strValue.Replace("$", "")
                    strValue = strValue.Replace("+", "")
                    Me.Tag.VerifiedValue = IIf(strValue <> "", Replace(strValue, ",", ""), strValue)
                Else
                    Me.Tag.VerifiedValue = strValue
                End If
                If tempstr <> Me.Tag.VerifiedValue And objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.SPVerification Then
                    Me.Tag.DataEntryDone = 0
                    sender.ForeColor = Color.Black
                End If

                ' Rescan and UnVerified keep their operation. Any other state becomes Modified
                ' with the normal background.
                If Me.Tag.Operation <> OperationEnum.Rescan And Me.Tag.Operation <> OperationEnum.UnVerified Then
                    sender.BackColor = SystemColors.Window
                    Me.Tag.Operation = OperationEnum.Modified
                End If

                ' Fields in a group pass the new value to the container so that related fields
                ' update.
                If Me.Tag.GVSetId > 0 Then
                    objRENVIVAN.ModifyRefValue_OnGVSetID(Me.Tag.GVSetId, Me.Tag.FaxFormFieldID, Me.Tag.VerifiedValue)
                End If
            End If

            objRENVIVAN.blnPopulatevalue = False
        Catch ex As Exception
            FuncWebServiceErrorCheck(ex)
        End Try
    End Sub

End Class
