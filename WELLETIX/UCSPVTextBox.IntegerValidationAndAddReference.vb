' Validates what users type into this control's text box and keeps the shared form object
' objRENVIVAN in step with it. The integer and SSN/EIN validators take CancelEventArgs. On bad
' input they clear the text, set objRENVIVAN's blnIsAnyValidationFailed flag, show a message and
' move focus. DisplayTotalTax and the LostFocus handler write to objRENVIVAN's status label; the
' total comes from reference arrays on the engagement's pages. AddReference passes this control,
' its template field and a row number to objRENVIVAN so the next pick on objSD can attach a
' reference. ChangeAddRefButton turns the same button into a remove button.
Imports System.Text.RegularExpressions
Imports PVPLibrary
Partial Public Class UCSPVTextBox
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Runs only when Tag is set and the box is not empty. Checks run in this order: sign and
    ''' separator characters, then digits only, then the 65535 limit, then Tag.MaxLength, and the
    ''' first failure ends the method. Input made only of spaces trims to "" and passes every check,
    ''' so the box is simply left empty.
    ''' </summary>
    Private Sub DoIntegerValidation(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            If Me.Tag IsNot Nothing And sender.text <> "" Then
                sender.Text = Trim(sender.text)
                Dim strTempNum As String = sender.Text
                ' Inner spaces are removed as well as outer ones, so "1 234" is tested as "1234".
                ' That stripped form is written back only if every check passes.
                strTempNum = strTempNum.Replace(" ", "")
                ' Minus signs, decimal points and commas are rejected before the digit test, so
                ' "-5" or "1,000" cannot pass as whole
                ' numbers.
                If strTempNum.Contains("-") Or strTempNum.Contains(".") Or strTempNum.Contains(",") Then
                    sender.Text = ""
                    If objRENVIVAN IsNot Nothing Then objRENVIVAN.blnIsAnyValidationFailed = True
                    MessageBox.Show("Invalid Integer Field", "GalleVik")
                    sender.Focus()
                    Exit Sub
                End If
                If Len(strTempNum) <> 0 Then
                    ' The anchored pattern accepts only ASCII digits, so "12a" or "1e5" is
                    ' rejected here.
                    If Not Regex.IsMatch(strTempNum, "^[0-9]+$") Then
                        sender.Text = ""
                        If objRENVIVAN IsNot Nothing Then objRENVIVAN.blnIsAnyValidationFailed = True
                        MessageBox.Show("Invalid Integer Field", "GalleVik")
                        sender.Focus()
                        Exit Sub
                    End If
                End If
                Dim strTR As String = "9"
                ' Builds the largest value that fits the field, used only in the length message:
                ' MaxLength 4 pads "9" out to "9999". The padding character is the first character
                ' of strTR.
                Dim strLabel As String = strTR.PadRight(Me.Tag.Maxlength, strTR)

                ' For OntacDWP engagements and the listed field codes, the limit is numeric rather
                ' than by length, so "70000" is cleared. AndAlso keeps CDbl from running on an
                ' empty string, and Double avoids overflow on long digit runs.
                If (objRENVIVAN.objEngagement.TaxSoftware = Engagement.TaxSoftwareEnum.OntacDWP And (Len(strTempNum) <> 0 AndAlso CDbl(strTempNum) > 65535)) And (Me.Tag.FaxDWPCode = "FAX.UCC.005" Or Me.Tag.FaxDWPCode = "FAX.UCC.033" Or Me.Tag.FaxDWPCode = "FAX.UCC.035" Or Me.Tag.FaxDWPCode = "FAX.UMD.014" Or Me.Tag.FaxDWPCode = "FAX.UMD.036" Or Me.Tag.FaxDWPCode = "FAX.UOH.005" Or Me.Tag.FaxDWPCode = "FAX.UOH.006" Or Me.Tag.FaxDWPCode = "FAX.UOH.035" Or Me.Tag.FaxDWPCode = "FAX.UOH.036" Or Me.Tag.FaxDWPCode = "FAX.UO4.010" Or Me.Tag.FaxDWPCode = "FAX.UO4.063") Then
                    sender.text = ""
                    If objRENVIVAN IsNot Nothing Then objRENVIVAN.blnIsAnyValidationFailed = True
                    MessageBox.Show("Value must be between 0 and 65535.", "GalleVik", MessageBoxButtons.OK)
                    sender.focus()
                    Exit Sub
                ElseIf Me.Tag.MaxLength > 0 And Len(strTempNum) > Me.Tag.Maxlength Then
                    sender.text = ""
                    If objRENVIVAN IsNot Nothing Then objRENVIVAN.blnIsAnyValidationFailed = True
                    MessageBox.Show("Value must be between 0 and " & strLabel, "GalleVik", MessageBoxButtons.OK)
                    sender.focus()
                    Exit Sub
                Else
                    sender.text = strTempNum
                End If
                strTempNum = Nothing
            End If
        Catch ex As Exception
            ' Exceptions from the validation go to FuncWebServiceErrorCheck.
            FuncWebServiceErrorCheck(ex)
        End Try
    End Sub
    ''' <summary>
    ''' The patterns are not anchored at the start, but each is paired with an exact length, so the
    ''' match covers the whole string. For example, "123-45-6789" is 11 characters and "12-3456789"
    ''' is 10.
    ''' </summary>
    Private Sub DoSSNEINValidation(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            If sender.text <> "" Then
                sender.Text = Trim(sender.text)
                Dim strNum As String = sender.Text
                If Regex.IsMatch(strNum, "\d{3}\-\d{2}\-\d{4}$") And Len(strNum) = 11 Then
                    sender.text = strNum
                ElseIf Regex.IsMatch(strNum, "\d{2}\-\d{7}$") And Len(strNum) = 10 Then
                    sender.text = strNum
                ElseIf IsNumeric(strNum) And Len(strNum) = 9 Then
                    If objRENVIVAN.objEngagement.TaxSoftware = Engagement.TaxSoftwareEnum.OntacDWP And Me.Tag.FaxDWPCode = "FAX.UPS.006" Then
                        strNum = strNum.Substring(0, 2) & "-" & strNum.Substring(2, 7)
                    Else
                        strNum = strNum.Substring(0, 3) & "-" & strNum.Substring(3, 2) & "-" & strNum.Substring(5, 4)
                    End If
                    sender.text = strNum
                Else
                    ' Focus goes to the box and then to its parent before the message is shown.
                    sender.Text = ""
                    If objRENVIVAN IsNot Nothing Then objRENVIVAN.blnIsAnyValidationFailed = True
                    sender.Focus()
                    sender.parent.focus()
                    If objRENVIVAN IsNot Nothing Then objRENVIVAN.blnIsAnyValidationFailed = True
                    MessageBox.Show("Value must be SSN: ###-##-#### or EIN: ##-#######", "GalleVik")
                End If
            End If
        Catch ex As Exception
            ' Unlike the integer check, failures here are logged through WriteErrorInFile.
            Call WriteErrorInFile(ex, True, 0)
        End Try
    End Sub

    ''' <summary>
    ''' Works in two passes over non-superseded pages that share the selected page's TemplateID. The
    ''' first pass builds a key per page from its non-deleted row-0 references. A "P" reference
    ''' replaces the key with its VerifiedValue, and an "S" reference appends "(value)". So P "A"
    ''' followed by S "B" gives "A(B)", while S "B" followed by P "A" gives "A". The second pass
    ''' adds up the numeric values whose key matches the selected page's key.
    ''' </summary>
    Private Sub DisplayTotalTax(ByVal intFaxFormFieldID As Integer)
        Try
            Dim strIdentifier As String = ""
            Dim strColTotal As String = ""
            ' Despite its name, this holds the selected page's template ID, which is used to group
            ' pages.
            Dim intTempFaxFormFieldID As Integer = objRENVIVAN.objEngagement.arrRENVIVANPage(objRENVIVAN.SelectedPageIndex).TemplateID
            Dim intTempID As Integer = objRENVIVAN.objEngagement.arrRENVIVANPage(objRENVIVAN.SelectedPageIndex).ID
            'to check for changes in total
            For intPgCnt = 1 To UBound(objRENVIVAN.objEngagement.arrRENVIVANPage)
                Dim strPSI As String
                If objRENVIVAN.objEngagement.arrRENVIVANPage(intPgCnt).TemplateID = intTempFaxFormFieldID And Not objRENVIVAN.objEngagement.arrRENVIVANPage(intPgCnt).IsSuperseded Then
                    strColTotal = ""
                    For intRfCnt = 1 To UBound(objRENVIVAN.objEngagement.arrRENVIVANPage(intPgCnt).arrRENVIVANReference)
                        If objRENVIVAN.objEngagement.arrRENVIVANPage(intPgCnt).arrRENVIVANReference(intRfCnt).Operation <> RENVIVANReference.OperationEnum.Deleted Then
                            strPSI = objRENVIVAN.objEngagement.arrRENVIVANPage(intPgCnt).arrRENVIVANReference(intRfCnt).PSIdentifier()
                            Select Case strPSI
                                Case "P"
                                    If objRENVIVAN.objEngagement.arrRENVIVANPage(intPgCnt).arrRENVIVANReference(intRfCnt).FaxRowNumber = 0 Then
                                        strColTotal = objRENVIVAN.objEngagement.arrRENVIVANPage(intPgCnt).arrRENVIVANReference(intRfCnt).VerifiedValue
                                    End If
                                Case "S"
                                    If objRENVIVAN.objEngagement.arrRENVIVANPage(intPgCnt).arrRENVIVANReference(intRfCnt).FaxRowNumber = 0 Then
                                        If strColTotal <> "" Then
                                            strColTotal = strColTotal & "(" & objRENVIVAN.objEngagement.arrRENVIVANPage(intPgCnt).arrRENVIVANReference(intRfCnt).VerifiedValue & ")"
                                        Else
                                            strColTotal = objRENVIVAN.objEngagement.arrRENVIVANPage(intPgCnt).arrRENVIVANReference(intRfCnt).VerifiedValue
                                        End If
                                    End If
                            End Select
                        End If
                    Next


                    If objRENVIVAN.objEngagement.arrRENVIVANPage(intPgCnt).IsSuperseded = False Then
                        ' The key is stamped on every reference of the page, including deleted
                        ' ones, and the second pass matches on it.
                        For i = 1 To UBound(objRENVIVAN.objEngagement.arrRENVIVANPage(intPgCnt).arrRENVIVANReference)
                            objRENVIVAN.objEngagement.arrRENVIVANPage(intPgCnt).arrRENVIVANReference(i).Identifier = strColTotal
                        Next
                        If objRENVIVAN.objEngagement.arrRENVIVANPage(intPgCnt).ID = intTempID Then
                            strIdentifier = strColTotal
                        End If
                    End If

                End If
            Next

            'to get total tax according to strIdentifier fetched 

            Dim decTotalTax As Double = 0
            ' If the selected page yielded no key, the sum stays 0 and the label shows " Total=0".
            If strIdentifier <> "" Then
                For intPgCnt = 1 To UBound(objRENVIVAN.objEngagement.arrRENVIVANPage)
                    If objRENVIVAN.objEngagement.arrRENVIVANPage(intPgCnt).TemplateID = intTempFaxFormFieldID And Not objRENVIVAN.objEngagement.arrRENVIVANPage(intPgCnt).IsSuperseded Then
                        For intRfCnt = 1 To UBound(objRENVIVAN.objEngagement.arrRENVIVANPage(intPgCnt).arrRENVIVANReference)
                            If strIdentifier = objRENVIVAN.objEngagement.arrRENVIVANPage(intPgCnt).arrRENVIVANReference(intRfCnt).Identifier Then
                                If objRENVIVAN.objEngagement.arrRENVIVANPage(intPgCnt).arrRENVIVANReference(intRfCnt).FaxFormFieldID = intFaxFormFieldID And objRENVIVAN.objEngagement.arrRENVIVANPage(intPgCnt).arrRENVIVANReference(intRfCnt).Operation <> RENVIVANReference.OperationEnum.Deleted Then
                                    ' VerifiedValue is converted to Double here. A blank or
                                    ' non-numeric value is skipped and does not add to the
                                    ' total.
                                    If IsNumeric(objRENVIVAN.objEngagement.arrRENVIVANPage(intPgCnt).arrRENVIVANReference(intRfCnt).VerifiedValue) Then
                                        decTotalTax = decTotalTax + CDbl(objRENVIVAN.objEngagement.arrRENVIVANPage(intPgCnt).arrRENVIVANReference(intRfCnt).VerifiedValue)
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            End If
            objRENVIVAN.ToolStripStatusLabel1.Text = " Total=" & decTotalTax
            objRENVIVAN.ToolStripStatusLabel1.TextAlign = ContentAlignment.MiddleLeft
        Catch ex As Exception
            ' On any exception the status label keeps its previous text.
            Exit Sub
        End Try
    End Sub

    Private Sub ObjTextBox_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Me.LostFocus
        Try
            If Me.Tag IsNot Nothing Then
                ' InStr returns a position starting at 1, so a match anywhere in the code counts,
                ' not only at the start.
                If InStr(Me.Tag.FaxDWPCode, "FAX.CON") > 0 Or InStr(Me.Tag.FaxDWPCode, "FAX.RGL") > 0 Or InStr(Me.Tag.FaxDWPCode, "FAX.GRT") > 0 Or InStr(Me.Tag.FaxDWPCode, "FAX.99B") > 0 Then
                    objRENVIVAN.ToolStripStatusLabel1.Text = "Press F11 to view column totals."
                    objRENVIVAN.ToolStripStatusLabel1.TextAlign = ContentAlignment.MiddleLeft
                Else
                    objRENVIVAN.ToolStripStatusLabel1.Text = ""
                    objRENVIVAN.ToolStripStatusLabel1.TextAlign = ContentAlignment.MiddleLeft
                End If
            Else
                objRENVIVAN.ToolStripStatusLabel1.Text = ""
                objRENVIVAN.ToolStripStatusLabel1.TextAlign = ContentAlignment.MiddleLeft
            End If
            ' PopulateValue runs after the status text is set, whichever branch was taken.
            PopulateValue(sender, e)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub ObjTextBox_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        ' For empty text SetToolTip is not called, so any tooltip set earlier stays.
        If ObjTextBox.Text <> "" Then
            ToolTip1.SetToolTip(ObjTextBox, ObjTextBox.Text)
        End If
    End Sub

    ''' <summary>
    ''' Without ControlPrpts, only the template field is handed over, and the row numbers are left
    ''' as they were.
    ''' </summary>
    Private Sub AddReference(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.Focus()
            If ControlPrpts Is Nothing Then
                objRENVIVAN.AddTemplateField = objTemplateField
            Else
                objRENVIVAN.AddTemplateField = ControlPrpts.ObjTemplateField
                If objRENVIVAN.AddTemplateField.FaxFieldInstance = "M" Then
                    ' For multi-instance ("M") fields whose panel still reports one row, the group
                    ' instance count is used as the row count. For example, GroupInstance 3 sets
                    ' MaxFaxRowNumber to 3.
                    If PanelRow.MaxFaxRowNumber = 1 Then
                        If objRENVIVAN.AddTemplateField.GroupInstance > 0 Then
                            PanelRow.MaxFaxRowNumber = objRENVIVAN.AddTemplateField.GroupInstance
                        End If
                    End If
                End If
                ' Row 0 means the panel has no fixed row, so the maximum row is used instead.
                ' FaxRowNumber 0 with a maximum of 3 gives 3.
                objRENVIVAN.FaxRowNumberAdd = IIf(PanelRow.FaxRowNumber = 0, PanelRow.MaxFaxRowNumber, PanelRow.FaxRowNumber)
                ' This stores the panel's raw row number, which may be 0, not the value chosen
                ' above.
                Me.FaxRowNumber = PanelRow.FaxRowNumber
            End If

            ' Setting objSelTextBox to this control and the cross cursor on objSD sets up the next
            ' click on objSD to add the reference for this control.
            objRENVIVAN.objSelTextBox = Me
            objRENVIVAN.objSD.Cursor = Cursors.Cross
        Catch ex As Exception
            FuncWebServiceErrorCheck(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing when there is no reference button. Otherwise it switches the button to remove
    ''' mode and re-enables the text box and its helper buttons.
    ''' </summary>
    Public Sub ChangeAddRefButton()
        If objRefButton Is Nothing Then Exit Sub
        objRefButton.Image = imgMinus
        ' The add handler is detached before the remove handler is attached, so a click no longer
        ' starts another add.
        RemoveHandler objRefButton.Click, AddressOf AddReference
        AddHandler objRefButton.Click, AddressOf RemoveReference
        Me.ObjTextBox.Enabled = True
        Me.ObjTextBox.BackColor = SystemColors.Window
        If Me.Tag IsNot Nothing Then
            Dim DataTypeTemp = Me.Tag.DataType
            ' Data type codes 6, 9, 11 and 12 enable the date button, and 5 enables the drop
            ' button. Any other type leaves both buttons as they were.
            If DataTypeTemp = 6 OrElse DataTypeTemp = 9 OrElse DataTypeTemp = 11 OrElse DataTypeTemp = 12 Then
                Me.objDateButton.Enabled = True
            ElseIf DataTypeTemp = 5 Then
                Me.objDropButton.Enabled = True
            End If
        End If
    End Sub
End Class
