' Handles keyboard and focus behaviour for a text-box user control whose Tag holds a
' RENVIVANReference, which is read late-bound because Option Strict is Off. On KeyDown, Enter
' picks a validator by the tag's data type, then calls PopulateValue and starts the container's
' field timer when neither container flag was raised. Any other key can arm blnCreateReference,
' which the KeyPress handler uses up by calling CreateReference. Focus on the inner text box is
' passed on to the control's own GotFocus, which updates the status bar and selects the reference
' in the container. Other members place a muni-bond icon, clone a panel's last row of fields, and
' change reference-button borders.
Option Strict Off
Option Explicit On
Imports PVPLibrary
Imports System.ComponentModel

Partial Public Class UCSPVTextBox
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Does nothing when MuniBondApplied is zero or less. Value 1 uses the M icon and any other
    ''' positive value uses the S icon. Only values 1 to 3 get a tooltip, so a value such as 4 shows
    ''' the S icon with no tooltip.
    ''' </summary>
    Private Sub AddMuniBondImage(ByVal renvivanRef As RENVIVANReference)
        If renvivanRef.MuniBondApplied <= 0 Then Exit Sub
        ' Removes and disposes any earlier icon and its bitmap first, so repeated calls don't
        ' stack labels or keep old bitmaps alive.
        If Not objMuniBondInfo Is Nothing Then
            Me.Controls.Remove(objMuniBondInfo)
            If Not objMuniBondInfo.Image Is Nothing Then objMuniBondInfo.Image.Dispose()
            objMuniBondInfo.Dispose()
            objMuniBondInfo = Nothing
        End If
        objMuniBondInfo = New Label
        Select Case renvivanRef.MuniBondApplied
            Case 1
                objMuniBondInfo.Image = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("WELLETIX.M_Munibond.gif"))
            Case Else
                objMuniBondInfo.Image = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("WELLETIX.S_Munibond.gif"))
        End Select
        objMuniBondInfo.Width = objMuniBondInfo.Image.Width
        Dim intTop As Integer = ObjTextBox.Top - 1
        ' The icon goes right of the farthest sibling. For example, text box Right 100, date
        ' button Right 110 and reference button Right 120 give candidates 103, 113 and 125, so
        ' Left is 125.
        Dim inLeft As Integer = ObjTextBox.Right + 3
        If Not objDateButton Is Nothing Then
            If inLeft < objDateButton.Right + 3 Then inLeft = objDateButton.Right + 3
        End If
        If Not objRefButton Is Nothing Then
            If inLeft < objRefButton.Right + 5 Then inLeft = objRefButton.Right + 5
        End If
        If Not objInfLabel Is Nothing Then
            If inLeft < objInfLabel.Right + 3 Then inLeft = objInfLabel.Right + 3
        End If
        objMuniBondInfo.Top = intTop
        objMuniBondInfo.Left = inLeft
        Select Case renvivanRef.MuniBondApplied
            Case 1
                ToolTip1.SetToolTip(objMuniBondInfo, "Exempt % determined based on Description")
            Case 2
                ToolTip1.SetToolTip(objMuniBondInfo, "Deemed Non-Taxable as Resident State is found in Description")
            Case 3
                ToolTip1.SetToolTip(objMuniBondInfo, "Deemed Taxable as Non-Resident State is found in Description")
        End Select
        Me.Controls.Add(objMuniBondInfo)
        ' Widens the control to 10 pixels past the icon so that the added label is not clipped.
        Me.Width = objMuniBondInfo.Right + 10
    End Sub
    ''' <summary>
    ''' Despite its name, this handles KeyDown, the same event as DetectKeyPress, and both write
    ''' BoolShiftKeyPressed.
    ''' </summary>
    Private Sub ObjTextBox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.Shift Then BoolShiftKeyPressed = True Else BoolShiftKeyPressed = False
    End Sub
    ''' <summary>
    ''' Drops the references to child controls when the control is disposed. Any failure goes to
    ''' FuncWebServiceErrorCheck.
    ''' </summary>
    Private Sub UCSPVTextBox_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        Try
            ObjTextBox = Nothing
            objRefButton = Nothing
            objTemplateField = Nothing
            objDropButton = Nothing
            objDateButton = Nothing
        Catch ex As Exception
            FuncWebServiceErrorCheck(ex)
        End Try
    End Sub
    ''' <summary>
    ''' For data type 4 the verified value is shown left-aligned in the container's status label.
    ''' The reference is then selected in the container only if it is not deleted and both Left and
    ''' Top exceed 1. All exceptions, including late-bound member errors, are swallowed.
    ''' </summary>
    Private Sub UCSPVTextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        Dim tagRef As RENVIVANReference
        Try
            ' An implicit cast: a Tag that is not a RENVIVANReference throws here and the empty
            ' Catch skips everything below.
            tagRef = Tag
            If Not tagRef Is Nothing Then
                If tagRef.DataType = 4 Then
                    objRENVIVAN.ToolStripStatusLabel1.Text = tagRef.VerifiedValue
                    objRENVIVAN.ToolStripStatusLabel1.TextAlign = ContentAlignment.MiddleLeft
                End If
            End If
            If Not Tag Is Nothing Then
                If Tag.Operation <> RENVIVANReference.OperationEnum.Deleted _
            And Tag.Left > 1 And Tag.Top > 1 Then
                    objRENVIVAN.SelectReferenceFromOutside(Tag)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Has no Handles clause, so it runs only when attached with AddHandler. It stays silent during
    ''' the container's page-change mode and when ObjRef is Nothing or deleted; otherwise it
    ''' forwards the same sender and args.
    ''' </summary>
    Private Sub ObjTextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            If objRENVIVAN.blnPageChangeMode Then Exit Sub
            If Not ObjRef Is Nothing Then
                If ObjRef.Operation <> RENVIVANReference.OperationEnum.Deleted Then
                    UCSPVTextBox_GotFocus(sender, e)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Appends row FaxRowNumber+1 to the collapse panel reached through Parent.Tag (a Panel) and
    ''' that panel's Tag. It does so only when this row is the highest recorded for ParentName, or
    ''' when the panel's second child holds exactly one control. Every text box, date, drop-down or
    ''' checkbox sibling is copied as an empty field that shares the template field.
    ''' </summary>
    Public Sub AddNewLastRow()
        If IntCOuntAdded = 0 Then
            If Not IsNothing(ParentName) Then
                Dim ParentPanel As Panel = Parent.Tag
                Dim MainPanel As UCSPVCollapsePanel = ParentPanel.Tag
                ' Example: FaxRowNumber 3 with HtMaxRowNumber(ParentName) 3 adds row 4. The check
                ' reads the entry keyed by ParentName, while the loop writes it under
                ' MainPanel.Name.
                If HtMaxRowNumber(ParentName) = FaxRowNumber Or MainPanel.Controls.Item(1).Controls.Count = 1 Then
                    If Not IsNothing(MainPanel) Then

                        Dim cntPanel As Panel = MainPanel.AddPanelRow(FaxRowNumber + 1)
                        Dim Inti As Integer
                        For Inti = 0 To Parent.Controls.Count - 1

                            ' Siblings are matched by full type name, with both sides lowercased
                            ' so that case differences don't matter.
                            If LCase(Parent.Controls.Item(Inti).GetType.ToString) = LCase("WELLETIX.UCSPVTextBox") Or LCase(Parent.Controls.Item(Inti).GetType.ToString) = LCase("WELLETIX.UCDTP") Then
                                Dim objTextCntrl As UCSPVTextBox = Parent.Controls.Item(Inti)
                                ' The copy gets Nothing as its reference, so it starts blank. It
                                ' takes its width from the original's first child and keeps the
                                ' original's height, multiline flag and data type.
                                Dim objNewTextBox As UCSPVTextBox = New UCSPVTextBox(Nothing, objTextCntrl.Controls.Item(0).Width, objTextCntrl.Height, objTextCntrl.BlnMulti, objTextCntrl.DataType, Nothing)
                                ' Left comes from the template's PositionX, so the new field lines
                                ' up with its column in the row above.
                                objNewTextBox.Left = objTextCntrl.objTemplateField.PositionX
                                objNewTextBox.objTemplateField = objTextCntrl.objTemplateField
                                objNewTextBox.FaxRowNumber = FaxRowNumber + 1
                                objNewTextBox.ParentName = ParentName
                                ' Records the new row as the panel's highest, so that a later call
                                ' from the old row fails the row check.
                                HtMaxRowNumber(MainPanel.Name) = FaxRowNumber + 1
                                MainPanel.AddPanelRowRecord(objNewTextBox, objNewTextBox.Left, cntPanel)
                            End If
                            If LCase(Parent.Controls.Item(Inti).GetType.ToString) = LCase("WELLETIX.UCSPVDropDown") Then
                                Dim objDropDown As UCSPVDropDown = Parent.Controls.Item(Inti)
                                Dim objNewDrpDown As UCSPVDropDown = New UCSPVDropDown(Nothing, objDropDown.Controls.Item(0).Width, objDropDown.Height, False, CType(objDropDown.objTemplateField.DataType, RENVIVANReference.DataTypeEnum), objDropDown.objTemplateField)
                                objNewDrpDown.Left = objDropDown.objTemplateField.PositionX
                                objNewDrpDown.objTemplateField = objDropDown.objTemplateField
                                objNewDrpDown.FaxRowNumber = FaxRowNumber + 1
                                objNewDrpDown.ParentName = ParentName
                                HtMaxRowNumber(MainPanel.Name) = FaxRowNumber + 1
                                MainPanel.AddPanelRowRecord(objNewDrpDown, objNewDrpDown.Left, cntPanel)

                            End If
                            If LCase(Parent.Controls.Item(Inti).GetType.ToString) = LCase("WELLETIX.UCSPVCheckbox") Then
                                Dim objCheckBox As UCSPVCheckBox = CType(Parent.Controls.Item(Inti), UCSPVCheckBox)
                                Dim objNewCheckbox As UCSPVCheckBox = New UCSPVCheckBox(Nothing, objCheckBox.Controls.Item(0).Width, objCheckBox.objTemplateField.DataType, objCheckBox.objTemplateField)
                                objNewCheckbox.Left = objCheckBox.objTemplateField.PositionX
                                objNewCheckbox.objTemplateField = objCheckBox.objTemplateField
                                objNewCheckbox.FaxRowNumber = FaxRowNumber + 1
                                objNewCheckbox.ParentName = ParentName
                                HtMaxRowNumber(MainPanel.Name) = FaxRowNumber + 1
                                MainPanel.AddPanelRowRecord(objNewCheckbox, objNewCheckbox.Left, cntPanel)

                            End If
                        Next
                        IntCOuntAdded = IntCOuntAdded + 1
                    End If
                End If
            End If
        End If

        IntCOuntAdded = 0
    End Sub
    ''' <summary>
    ''' Clears both container flags at the start of each key, so the timer check after PopulateValue
    ''' only sees what this keystroke's validation set.
    ''' </summary>
    Private Sub DetectKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            objRENVIVAN.blnPopulatevalue = False
            objRENVIVAN.blnIsAnyValidationFailed = False
            BoolShiftKeyPressed = False
            If e.KeyCode = System.Windows.Forms.Keys.Enter Then
                ' In SP verification, when the engagement reports "Y" or the call comes from the
                ' service center, Enter only moves focus forward like Tab and nothing is validated
                ' here.
                If objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.SPVerification AndAlso _
                (objRENVIVAN.objEngagement.InSPVerification = "Y" Or objRENVIVAN.FromServiceCenter) Then
                    SendKeys.Send("{TAB}")
                Else
                    e.Handled = True
                    If Not Tag Is Nothing Then
                        objRENVIVAN.ObjSelRef = Tag
                        Dim cancelled As New System.ComponentModel.CancelEventArgs
                        ' The tag's data type code picks the validator: for example "6" calls
                        ' MyDoDateValidation and "15" calls IsValidTEL. Code "4" has no validator
                        ' in this chain.
                        If Tag.datatype = "1" Then
                            DoAmountValidation(sender, cancelled)
                        ElseIf Tag.datatype = "2" Then
                            DoPercentValidation(sender, cancelled)

                        ElseIf Tag.datatype = "3" Then
                            DoAmtPrcntValidation(sender, cancelled)
                        ElseIf Tag.datatype = "5" Then
                            MyDoDropDownValidation(sender, cancelled)
                        ElseIf Tag.datatype = "6" Then
                            MyDoDateValidation(sender, cancelled)

                        ElseIf Tag.datatype = "7" Then
                            DoSSNValidation(sender, cancelled)

                        ElseIf Tag.datatype = "8" Then

                            DoEINValidation(sender, cancelled)
                        ElseIf Tag.datatype = "9" Then
                            MyDoDateMMYYYYValidation(sender, cancelled)
                        ElseIf Tag.datatype = "10" Then

                            DoIntegerValidation(sender, cancelled)

                        ElseIf Tag.datatype = "11" Then
                            MyDoDateMMYYValidation(sender, cancelled)
                        ElseIf Tag.datatype = "12" Then
                            MyDoDateMMDDValidation(sender, cancelled)
                        ElseIf Tag.datatype = "13" Then
                            DoQuantityValidation(sender, cancelled)
                        ElseIf Tag.datatype = "14" Then
                            DoSSNEINValidation(sender, cancelled)
                        ElseIf Tag.datatype = "15" Then
                            IsValidTEL(sender, cancelled)
                        End If
                        ' CntValue is 1 while PopulateValue runs and 2 afterwards.
                        CntValue = 1
                        PopulateValue(sender, cancelled)
                        CntValue += 1
                        ' The flags were cleared at the top, so a True here was raised during this
                        ' Enter's validation or PopulateValue, and the timer then stays stopped.
                        If Not objRENVIVAN.blnPopulatevalue And Not objRENVIVAN.blnIsAnyValidationFailed Then objRENVIVAN.Timer_Field.Start()
                    End If
                End If
            ElseIf e.KeyCode = Keys.F11 Then
                If Not Tag Is Nothing Then
                    ' Uses the control's own DataType rather than the tag's, and shows a total
                    ' only for data types 1, 2 and 3.
                    If (DataType = 1 Or DataType = 2 Or DataType = 3) Then

                        objRENVIVAN.DisplayTotal(Tag.FaxFormFieldID)
                    End If
                End If
            ElseIf e.KeyCode = Keys.ShiftKey Then
                BoolShiftKeyPressed = True
            Else
                BoolShiftKeyPressed = e.Shift
                If Not Tag Is Nothing Then
                    If (Tag.DatatYpe = 2 Or Tag.DatatYpe = 3) Then
                        Dim Str As String = sender.text
                        ' Key codes 96 to 105 are NumPad0 to NumPad9, so only number-pad digits
                        ' and the decimal key are limited. The whole text is checked, not the
                        ' caret position.
                        If (e.KeyCode >= 96 And e.KeyCode <= 105) Or e.KeyCode = Keys.Decimal Then
                            ' Example: "12.3456" leaves "3456" after the point, which is 4
                            ' characters, so the key is dropped; "12.345" leaves 3 and the key
                            ' passes.
                            If Str.Length > 1 AndAlso Str.IndexOf(".") > -1 Then
                                Str = Strings.Right(Str, Str.Length - (Str.IndexOf(".") + 1))
                                If Str.Length >= 4 Then
                                    e.SuppressKeyPress = True
                                    e.Handled = True
                                End If
                            End If

                        End If
                    End If
                End If
                ' Under AmountFields, an untagged field that is not an amount arms reference
                ' creation; under NoFields, any untagged field does. The next KeyPress uses the
                ' flag.
                If objRENVIVAN.objEngagement.NeedsReference = Engagement.ReferenceSetting.AmountFields Then
                    If Not DataType = 1 Then
                        If Tag Is Nothing Then
                            blnCreateReference = True
                        End If
                    End If
                ElseIf objRENVIVAN.objEngagement.NeedsReference = Engagement.ReferenceSetting.NoFields Then
                    If Tag Is Nothing Then
                        blnCreateReference = True
                    End If
                End If
            End If


        Catch ex As Exception
            ' Errors from late-bound Tag access and validation go to FuncWebServiceErrorCheck.
            FuncWebServiceErrorCheck(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Also has no Handles clause. It runs after KeyDown, which may have set blnCreateReference;
    ''' the flag is cleared before CreateReference so that it fires once per key.
    ''' </summary>
    Private Sub ObjTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If blnCreateReference Then
            blnCreateReference = False
            CreateReference()
            ' A key in a panel's blank row opens a row, drawn anew: its character goes on in the new row's field.
            If IsDisposed Then
                ' Finds the replacement field by the reference ID still held in this disposed
                ' control's Tag.
                Dim txtNew As TextBox = CType(PanelRow.ParentPanel.GetControl(Tag.ID), UCSPVTextBox).ObjTextBox
                txtNew.Focus()
                ' Control characters such as Backspace are not inserted. Marking the key handled
                ' keeps it out of the disposed box.
                If Not Char.IsControl(e.KeyChar) Then txtNew.SelectedText = e.KeyChar
                e.Handled = True
            End If
        End If
        ' Return is marked handled so the text box doesn't act on the character itself. The
        ' validator runs again unless blnPopulatevalue became True during KeyDown's Enter
        ' handling.
        If e.KeyChar = ChrW(Keys.Return) Then

            e.Handled = True
            If Not Tag Is Nothing And Not objRENVIVAN.blnPopulatevalue Then

                Dim cancelled As New System.ComponentModel.CancelEventArgs
                If Tag.datatype = "1" Then
                    DoAmountValidation(sender, cancelled)
                ElseIf Tag.datatype = "2" Then
                    DoPercentValidation(sender, cancelled)

                ElseIf Tag.datatype = "3" Then
                    DoAmtPrcntValidation(sender, cancelled)
                ElseIf Tag.datatype = "5" Then
                    MyDoDropDownValidation(sender, cancelled)
                ElseIf Tag.datatype = "6" Then
                    MyDoDateValidation(sender, cancelled)
                ElseIf Tag.datatype = "7" Then
                    DoSSNValidation(sender, cancelled)
                ElseIf Tag.datatype = "8" Then
                    DoEINValidation(sender, cancelled)
                ElseIf Tag.datatype = "9" Then
                    MyDoDateMMYYYYValidation(sender, cancelled)
                ElseIf Tag.datatype = "10" Then
                    DoIntegerValidation(sender, cancelled)

                ElseIf Tag.datatype = "11" Then
                    MyDoDateMMYYValidation(sender, cancelled)

                ElseIf Tag.datatype = "12" Then
                    MyDoDateMMDDValidation(sender, cancelled)

                ElseIf Tag.datatype = "13" Then
                    DoQuantityValidation(sender, cancelled)
                ElseIf Tag.datatype = "14" Then
                    DoSSNEINValidation(sender, cancelled)
                ElseIf Tag.datatype = "15" Then
                    IsValidTEL(sender, cancelled)
                End If

            Else
                ' With no tag, or once a value has been populated, the failed flag is cleared so
                ' that later checks don't treat this field as invalid.
                objRENVIVAN.blnIsAnyValidationFailed = False

            End If
        End If

    End Sub


    ''' <summary>
    ''' sender is read late-bound: a sender without a BorderStyle member throws, and the error goes
    ''' to FuncWebServiceErrorCheck.
    ''' </summary>
    Private Sub RefButton_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            sender.BorderStyle = BorderStyle.None
        Catch ex As Exception
            FuncWebServiceErrorCheck(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Hover draws a single-line border as a highlight; MouseLeave and LostFocus remove it again.
    ''' </summary>
    Private Sub RefButton_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            sender.borderstyle = BorderStyle.FixedSingle
        Catch ex As Exception
            FuncWebServiceErrorCheck(ex)
        End Try
    End Sub

    Private Sub RefButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            sender.BorderStyle = BorderStyle.None
        Catch ex As Exception
            FuncWebServiceErrorCheck(ex)
        End Try
    End Sub
End Class
