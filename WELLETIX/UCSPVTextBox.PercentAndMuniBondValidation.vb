' Validation and event handling for the custom text box: percentage, amount-or-percent and
' tax-exempt share checks, muni bond state taxability, copying a drop-down value and a pop-up
' calendar for four date formats. A failed check clears the text, raises blnIsAnyValidationFailed
' on the shared objRENVIVAN and shows a message, and runtime errors go to
' FuncWebServiceErrorCheck. Muni bond handling reads objRENVIVAN.dsTaxExemptCodes and works on the
' controls of PanelRow. The first table of that data set lists codes, and the first row of the
' second table holds the option and the home state. Leaving a description field calls
' CalulateMuniBond to fill the row's holdings box and check box, until an edit in a DataType 3 box
' marks the description as set by the user and resets its result.
Imports PVPLibrary
Partial Public Class UCSPVTextBox
    Inherits System.Windows.Forms.UserControl

#Region " Percentage "

    ''' <summary>
    ''' Checks the trimmed entry with PercentageCheck for the current tax software ID, and accepts
    ''' an empty entry. On failure it clears the text, moves focus to the box and then its parent,
    ''' raises the shared failure flag when objRENVIVAN exists, and shows a message. The Cancel flag
    ''' of e is never set. DoAmtPrcntValidation also calls it for fractional values.
    ''' </summary>
    Public Sub DoPercentValidation(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            ' Only outer spaces are removed from the box itself; inner spaces are stripped only in
            ' the local copy that is checked.
            sender.Text = Trim(sender.text)
            Dim strPct As String = sender.Text
            strPct = strPct.Replace(" ", "")
            If Len(strPct) <> 0 Then
                If PercentageCheck(strPct, intTaxsoftwareID) = False Then
                    sender.Text = ""
                    sender.Focus()
                    sender.parent.focus()
                    If Not objRENVIVAN Is Nothing Then
                        objRENVIVAN.blnIsAnyValidationFailed = True
                    End If
                    MessageBox.Show("Invalid Percentage", StrEMsgTitle)

                End If
            End If
        Catch E1 As Exception
            ' Any runtime error, including a late-bound member missing on sender, is handed to
            ' FuncWebServiceErrorCheck instead of propagating.
            FuncWebServiceErrorCheck(E1)
        End Try
    End Sub

#End Region

#Region " Amount/Pct "

    ''' <summary>
    ''' Runs only for a box whose reference has DataType 3, and only when the tax exempt option is 4
    ''' or 5. It finds the row's description control and marks it as set by the user, so
    ''' DoMuniBondCalculation stops overwriting it. It also resets that control's reference to
    ''' MuniBondApplied 0 with a write-append operation and removes its bond image, giving back the
    ''' width the image took.
    ''' </summary>
    Public Sub DoMuniBondAmountValidtionforTextChange(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.Tag Is Nothing Then Exit Sub
        If objRENVIVAN.dsTaxExemptCodes Is Nothing OrElse objRENVIVAN.dsTaxExemptCodes.Tables.Count < 2 Then Exit Sub
        Dim KTEXOption As Object
        ' The option is read from the first row of the second master table; 4 and 5 are the only
        ' values that enable muni bond handling here and in DoMuniBondCalculation.
        KTEXOption = objRENVIVAN.dsTaxExemptCodes.Tables(1).Rows(0).Item("TaxexemptOption")
        If (KTEXOption <> 4 AndAlso KTEXOption <> 5) Then Exit Sub
        If Me.Tag.DataType = 3 And Not PanelRow Is Nothing Then

            Dim DV As DataView
            DV = objRENVIVAN.dsTaxExemptCodes.Tables(0).DefaultView

            Dim objctrl As UCSPVCollapsePanelNew.ControlProperties
            Dim objmuni As UCSPVTextBox
            ' The first control in the row whose template code matches a FaxDWPcodeDesc entry in
            ' the first master table is taken as the description control; with no match the
            ' handler ends.
            For Each objctrlItem As UCSPVCollapsePanelNew.ControlProperties In PanelRow.ObjArrCtrlPrp
                DV.RowFilter = "FaxDWPcodeDesc= '" & objctrlItem.ObjTemplateField.FaxDWPCode & "'"
                If DV.Count > 0 Then
                    objctrl = objctrlItem
                    Exit For
                End If
            Next
            If objctrl Is Nothing Then Exit Sub

            objmuni = objctrl.ObjCtrl
            ' A description control without a reference borrows this box's reference, so the reset
            ' below lands on Me.Tag.
            If objctrl.ObjCtrlRef Is Nothing Then objctrl.ObjCtrlRef = Me.Tag
            objctrl.ObjCtrlRef.MuniBondApplied = 0
            If objctrl.ObjCtrlRef.Operation <> RENVIVANReference.OperationEnum.DoNotUpdate Then objctrl.ObjCtrlRef.Operation = RENVIVANReference.OperationEnum.Write_append

            If Not objmuni.objMuniBondInfo Is Nothing Then
                objmuni.objMuniBondInfo.Visible = False
                objmuni.Width = objmuni.Width - objmuni.objMuniBondInfo.Width
                objmuni.objMuniBondInfo = Nothing
            End If
            ' DoMuniBondCalculation checks this flag on the description control, so later edits of
            ' the description no longer recompute taxability.
            objmuni.StateNonTaxableByUser = True
        End If
    End Sub

    ''' <summary>
    ''' The state-exempt share typed in the muni holdings field: a number from 0 to 100.
    ''' </summary>
    Private Sub DoTaxExemptAmountValidation(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        ' Only a numeric entry outside 0 to 100 is rejected: "150" or "-5" clears the box, while
        ' an empty or non-numeric entry such as "abc" passes without a message. Focus stays on the
        ' box without moving to its parent.
        Try
            Dim strAmount As String = Replace(Trim(sender.Text), " ", "")
            If Len(strAmount) <> 0 AndAlso IsANumber(strAmount) AndAlso (CDbl(strAmount) < 0 Or CDbl(strAmount) > 100) Then
                sender.Text = ""
                If Not objRENVIVAN Is Nothing Then objRENVIVAN.blnIsAnyValidationFailed = True
                sender.Focus()
                MessageBox.Show("Invalid Tax Exempt Amount", StrEMsgTitle)
            End If
        Catch E1 As Exception
            FuncWebServiceErrorCheck(E1)
        End Try
    End Sub

    ''' <summary>
    ''' A changed bond description recalculates its row's state taxability, unless the user has
    ''' set it by hand or it was already applied.
    ''' </summary>
    Private Sub DoMuniBondCalculation(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            ' Each guard ends quietly: no reference or row, a value marked as set by the user,
            ' missing master tables, an option other than 4 or 5, a result already applied
            ' (MuniBondApplied above 0), or a description code not listed in the first master
            ' table.
            If Me.Tag Is Nothing Or PanelRow Is Nothing Or StateNonTaxableByUser Then Exit Sub
            If objRENVIVAN.dsTaxExemptCodes Is Nothing OrElse objRENVIVAN.dsTaxExemptCodes.Tables.Count < 2 Then Exit Sub
            Dim KTEXOption As Object = objRENVIVAN.dsTaxExemptCodes.Tables(1).Rows(0).Item("TaxexemptOption")
            If (KTEXOption <> 4 AndAlso KTEXOption <> 5) Or Me.Tag.MuniBondApplied > 0 Then Exit Sub
            ' Single quotes in the code are doubled so the Select filter stays a valid string
            ' literal.
            If objRENVIVAN.dsTaxExemptCodes.Tables(0).Select("FaxDWPcodeDesc='" & Replace(Me.Tag.FaxDWPCode, "'", "''") & "'").Length = 0 Then Exit Sub
            Dim ObjCtrlTxtMuniHoldings, ObjCtrlChkTaxExempt As UCSPVCollapsePanelNew.ControlProperties
            ' Among the row's controls with HasReference "N", the last text box becomes the
            ' holdings field and the last check box the taxable mark; both must be found before
            ' anything is calculated.
            For Each objCtrlTemp As UCSPVCollapsePanelNew.ControlProperties In PanelRow.ObjArrCtrlPrp
                If objCtrlTemp.ObjTemplateField.HasReference = "N" Then
                    If TypeOf objCtrlTemp.ObjCtrl Is UCSPVTextBox Then ObjCtrlTxtMuniHoldings = objCtrlTemp
                    If TypeOf objCtrlTemp.ObjCtrl Is UCSPVCheckBox Then ObjCtrlChkTaxExempt = objCtrlTemp
                End If
            Next
            If ObjCtrlTxtMuniHoldings IsNot Nothing AndAlso ObjCtrlChkTaxExempt IsNot Nothing Then
                CalulateMuniBond(Me.Tag, ObjCtrlTxtMuniHoldings, ObjCtrlChkTaxExempt)
            End If
        Catch E1 As Exception
            FuncWebServiceErrorCheck(E1)
        End Try
    End Sub

    ''' <summary>
    ''' Decides the row's state taxability from this description field: the home state named in it
    ''' makes the holding non-taxable (MuniBondApplied 2), another state with an exempt share in
    ''' the master tables gives that share (1), any other state makes it taxable (3). The holdings
    ''' field takes the non-taxable share (1 for all, 0 for none) and the check box the taxable mark.
    ''' </summary>
    Public Sub CalulateMuniBond(ByVal renvivanRef As RENVIVANReference, ByVal ObjCtrlTxtMuniHoldings As UCSPVCollapsePanelNew.ControlProperties, ByVal ObjCtrlChkTaxExempt As UCSPVCollapsePanelNew.ControlProperties)
        ' Without the muni bond logic object nothing changes, and the same holds when FindState
        ' finds no state in this box's text.
        If objRENVIVAN.ObjMuniBondLogic Is Nothing Then Exit Sub
        ' Appending "" turns a DBNull HomeState into an empty string, so the case-insensitive
        ' comparison below does not fail.
        Dim strHomeState As String = objRENVIVAN.dsTaxExemptCodes.Tables(1).Rows(0).Item("HomeState") & ""
        Dim drState As DataRow = objRENVIVAN.ObjMuniBondLogic.FindState(ObjTextBox.Text)
        If drState Is Nothing Then Exit Sub
        Dim dblNonTaxable As Double
        If UCase(drState(0) & "") = UCase(strHomeState) Then
            renvivanRef.MuniBondApplied = 2
            dblNonTaxable = 1
        ElseIf objRENVIVAN.ObjMuniBondLogic.ExemptPercent(drState) > 0 Then
            renvivanRef.MuniBondApplied = 1
            dblNonTaxable = objRENVIVAN.ObjMuniBondLogic.ExemptPercent(drState) / 100
        Else
            renvivanRef.MuniBondApplied = 3
            dblNonTaxable = 0
        End If
        If renvivanRef.Operation <> RENVIVANReference.OperationEnum.DoNotUpdate Then renvivanRef.Operation = RENVIVANReference.OperationEnum.Write_append

        Dim objHoldings As UCSPVTextBox = CType(ObjCtrlTxtMuniHoldings.ObjCtrl, UCSPVTextBox)
        objHoldings.ObjTextBox.Text = dblNonTaxable.ToString()
        ' The holdings value is also stored as its verified value. Its reference is marked
        ' Modified unless it is still Inserted, so a new record keeps its insert status.
        If objHoldings.Tag IsNot Nothing Then
            objHoldings.Tag.VerifiedValue = dblNonTaxable.ToString()
            If objHoldings.Tag.Operation <> RENVIVANReference.OperationEnum.Inserted Then objHoldings.Tag.Operation = RENVIVANReference.OperationEnum.Modified
        End If
        CType(ObjCtrlChkTaxExempt.ObjCtrl, UCSPVCheckBox).ObjCheckBox.Checked = (dblNonTaxable = 0)
        ' Adds the bond image for the applied result; DoMuniBondAmountValidtionforTextChange hides
        ' and drops it again.
        AddMuniBondImage(renvivanRef)
    End Sub

    ''' <summary>
    ''' Accepts either an amount or a percentage. Text that fails IsANumber is cleared with the
    ''' failure flag and a message. A non-zero value strictly between -1 and 1 is passed to
    ''' DoPercentValidation. A value of 1 or more is written back with inner spaces removed, so "1
    ''' 500" becomes "1500". Zero and values of -1 or below keep their trimmed text.
    ''' </summary>
    Public Sub DoAmtPrcntValidation(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            sender.Text = Trim(sender.text)
            Dim strAmtPct As String = sender.Text
            strAmtPct = strAmtPct.Replace(" ", "")
            If Len(strAmtPct) <> 0 Then
                If IsANumber(strAmtPct) = False Then
                    sender.Text = ""
                    sender.Focus()
                    sender.parent.focus()
                    If Not objRENVIVAN Is Nothing Then
                        objRENVIVAN.blnIsAnyValidationFailed = True
                    End If
                    MessageBox.Show("Invalid Data.", StrEMsgTitle)
                Else
                    'Sets validation for when amount becomes percent
                    If strAmtPct > 0 And strAmtPct < 1 Or strAmtPct < 0 And strAmtPct > -1 Then
                        ' DoPercentValidation re-reads sender.Text, which still holds any inner
                        ' spaces, and strips them itself.
                        DoPercentValidation(sender, e)

                    ElseIf strAmtPct >= 1 Then
                        'removes any spaces out of the Text value
                        strAmtPct = strAmtPct.Replace(" ", "")
                        'If the string length is not equal to zero the do the checks
                        If Len(strAmtPct) <> 0 Then
                            'check to see if the string is a number
                            'If its not a number clear the text put focus back at the control
                            'and return an error saying invalid amount.
                            If IsANumber(strAmtPct) = False Then
                                sender.Text = ""
                                sender.Focus()
                                sender.parent.focus()
                                If Not objRENVIVAN Is Nothing Then
                                    objRENVIVAN.blnIsAnyValidationFailed = True
                                End If
                                MessageBox.Show("Invalid Amount", StrEMsgTitle)

                            ElseIf strAmtPct = 0 Then
                                sender.Text = 0
                            Else
                                sender.Text = strAmtPct
                            End If

                        End If
                    End If
                End If
            End If
        Catch E1 As Exception
            FuncWebServiceErrorCheck(E1)
        End Try
    End Sub

    ''' <summary>
    ''' Each character must be a digit, minus sign, comma or period, and the whole string must also
    ''' pass IsNumeric. So "1,000.50" and "-3" pass, while "+5", "1e3" and text with spaces fail,
    ''' even where IsNumeric alone would accept them. Empty text returns False.
    ''' </summary>
    Public Function IsANumber(ByVal argAmt As String) As Boolean
        If Len(argAmt) <= 0 Then Return False
        Dim strlen As Integer
        Dim intcnstr As Integer
        Dim strval As Char
        strlen = 1
        intcnstr = Len(argAmt)
        strval = ""
        For strlen = 1 To intcnstr
            strval = Mid(argAmt, strlen, 1)
            If (strval < "0" Or strval > "9") And strval <> "-" And strval <> "," And strval <> "." Then
                Return False
            End If
        Next
        If Not IsNumeric(argAmt) Then Return False
        Return True
    End Function

#End Region

#Region " Dropdown "

    ''' <summary>
    ''' Ignores its arguments and runs DoDropDownValidation, routing any error to
    ''' FuncWebServiceErrorCheck.
    ''' </summary>
    Private Sub MyDoDropDownValidation(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)

        Try
            'Call Sub routine
            DoDropDownValidation()

        Catch ex As Exception

            'Get error code
            FuncWebServiceErrorCheck(ex)

        End Try

    End Sub

    Private Sub SetDropDownValue(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)

        Try
            ' Copies the selected value of the raising list into the text box; sender is late
            ' bound, so a sender without SelectedValue ends in the error handler.
            ObjTextBox.Text = sender.SelectedValue
        Catch ex As Exception
            'Get error code
            FuncWebServiceErrorCheck(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The three drop-button handlers draw a hover outline: a single border while the mouse is over
    ''' the button, and none after it leaves or loses focus.
    ''' </summary>
    Private Sub DropButton_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            sender.BorderStyle = BorderStyle.None
        Catch Excpt As Exception
            'Get error code
            FuncWebServiceErrorCheck(Excpt)
        End Try
    End Sub

    Private Sub DropButton_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            sender.borderstyle = BorderStyle.FixedSingle
        Catch Excpt As Exception
            'Get error code
            FuncWebServiceErrorCheck(Excpt)
        End Try
    End Sub

    Private Sub DropButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            sender.BorderStyle = BorderStyle.None
        Catch Excpt As Exception
            'Get error code
            FuncWebServiceErrorCheck(Excpt)
        End Try
    End Sub

#End Region

#Region " Dates "

    ''' <summary>
    ''' Opens a PopCalendar for DataType 6 (full date), 9 (month and four-digit year), 11 (month and
    ''' two-digit year) or 12 (month and day). The current text is validated first, and the calendar
    ''' opens only when the matching CheckVar function returns False. A parseable current value is
    ''' preselected. Picking a date in the modal dialog reaches SetDateValue through Closing, before
    ''' Finally unhooks and disposes the calendar.
    ''' </summary>
    Private Sub DateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Focus()
        Dim calScr As PopCalendar
        Try


            calScr = New PopCalendar
            AddHandler calScr.Closing, AddressOf SetDateValue
            Dim blnAcceptVarious As Boolean
            If Not Me.Tag Is Nothing Then
                ' AcceptVarious stays False when the box has no reference.
                If Me.Tag.AcceptVarious = True Then
                    blnAcceptVarious = True
                Else
                    blnAcceptVarious = False
                End If
            End If
            'Check the data types
            If DataType = 6 Then
                DoDateValidationSelf(ObjTextBox, e, blnAcceptVarious)
                If Not CheckVarDate(ObjTextBox.Text, intTaxsoftwareID, blnAcceptVarious) Then
                    If IsDate(ObjTextBox.Text) Then
                        calScr.SelectedDate = ObjTextBox.Text
                    End If
                    calScr.ShowDialog()
                End If
            ElseIf DataType = 9 Then
                DoDateMMYYYYValidationSelf(ObjTextBox, e, blnAcceptVarious)
                If Not CheckVarDateMMYYYY(ObjTextBox.Text, intTaxsoftwareID, blnAcceptVarious) Then
                    Dim mmyyyy As Object
                    mmyyyy = ObjTextBox.Text
                    If Len(mmyyyy) <> 0 Then

                        Dim intMonth As String = ""
                        Dim intYear As String = ""
                        Dim intDay As String = ""

                        ' The text is sliced by position into two month characters, one separator
                        ' (held in intYear) and four year characters (held in intDay), so
                        ' "MM/YYYY" becomes "MM/01/YYYY". Text shorter than these slices makes
                        ' Substring throw, which the Catch handles.
                        intMonth = mmyyyy.Substring(0, 2)
                        intYear = mmyyyy.Substring(2, 1)
                        intDay = mmyyyy.Substring(3, 4)
                        If IsValidStringDate(intMonth & intYear & "01" & intYear & intDay) Then
                            calScr.SelectedDate = intMonth & intYear & "01" & intYear & intDay
                        End If
                    End If
                    calScr.ShowDialog()
                End If
            ElseIf DataType = 11 Then
                DoDateMMYYValidationSelf(ObjTextBox, e, blnAcceptVarious)
                If Not CheckVarDateMMYY(ObjTextBox.Text, intTaxsoftwareID, blnAcceptVarious) Then
                    Dim mmyyyy As Object
                    mmyyyy = ObjTextBox.Text
                    If Len(mmyyyy) <> 0 Then

                        Dim intMonth As String = ""
                        Dim intYear As String = ""
                        Dim intDay As String = ""

                        intMonth = mmyyyy.Substring(0, 2)
                        intYear = mmyyyy.Substring(2, 1)
                        ' Same slicing with a two-digit year; the candidate "MM/01/YY" is wrapped
                        ' in # for IsDate.
                        intDay = mmyyyy.Substring(3, 2)
                        If IsDate("#" & intMonth & intYear & "01" & intYear & intDay & "#") Then
                            calScr.SelectedDate = intMonth & intYear & "01" & intYear & intDay
                        End If
                    End If
                    calScr.ShowDialog()
                End If
            ElseIf DataType = 12 Then
                DoDateMMDDValidationSelf(ObjTextBox, e, blnAcceptVarious)
                If Not CheckVarDateMMDD(ObjTextBox.Text, intTaxsoftwareID, blnAcceptVarious) Then
                    Dim mmyyyy As Object
                    mmyyyy = ObjTextBox.Text
                    If Len(mmyyyy) <> 0 Then

                        Dim intMonth As String = ""
                        Dim intYear As String = ""
                        Dim intDay As String = ""

                        intMonth = mmyyyy.Substring(0, 2)
                        intYear = mmyyyy.Substring(2, 1)
                        intDay = mmyyyy.Substring(3, 2)
                        ' For month and day, the separator and the current year are appended, so
                        ' "MM/DD" is checked and preselected as a date in this year.
                        If IsValidStringDate(intMonth & intYear & intDay & intYear & Now.Year.ToString) Then
                            calScr.SelectedDate = intMonth & intYear & intDay & intYear & Now.Year.ToString
                        End If
                    End If
                    calScr.ShowDialog()
                End If
            End If
        Catch Ex As Exception
            'Get error code
            FuncWebServiceErrorCheck(Ex)
            'Close object
            If Not calScr Is Nothing Then
                ' After an error the calendar is closed and released here; because calScr is then
                ' Nothing, Finally skips unhooking and disposing it.
                calScr.Close()
                calScr = Nothing
            End If
            Exit Sub
        Finally
            If Not calScr Is Nothing Then
                RemoveHandler calScr.Closing, AddressOf SetDateValue
                calScr.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Writes the calendar's SelectedDate back in the box's format. It creates a reference when the
    ''' box has none, so the picked value gets a record.
    ''' </summary>
    Private Sub SetDateValue(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)

        Dim strDateCalender As String
        Try
            If DataType = 6 Then
                'Check the data types
                If Len(sender.selectedDate) > 0 Then
                    'Set variables
                    Dim dt As DateTime
                    Dim strDate(4) As String
                    dt = sender.SelectedDate
                    ' Month and day come out unpadded, such as "3/7/" followed by the year, and
                    ' PadDateMonth pads the result.
                    strDate(0) = dt.Month.ToString
                    strDate(1) = "/"
                    strDate(2) = dt.Day.ToString
                    strDate(3) = "/"
                    strDate(4) = dt.Year.ToString
                    strDateCalender = String.Concat(strDate)
                    ObjTextBox.Text = PadDateMonth(strDateCalender)
                Else
                    ObjTextBox.Text = ""
                End If
            ElseIf DataType = 9 Then
                ' ConvDateMMYYYY formats the other three types, taking 4, 2 and 0 for DataType 9,
                ' 11 and 12 respectively.
                ObjTextBox.Text = ConvDateMMYYYY(sender.SelectedDate, 4)
            ElseIf DataType = 11 Then
                ObjTextBox.Text = ConvDateMMYYYY(sender.SelectedDate, 2)
            ElseIf DataType = 12 Then
                ObjTextBox.Text = ConvDateMMYYYY(sender.SelectedDate, 0)
            End If

            If Me.Tag Is Nothing Then
                CreateReference()
            End If

        Catch Excpt As Exception
            'Get error code
            FuncWebServiceErrorCheck(Excpt)
        End Try
        Exit Sub

    End Sub

    ''' <summary>
    ''' Same hover outline as the drop button: a single border on hover, none on leave or lost
    ''' focus.
    ''' </summary>
    Private Sub DateButton_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            sender.BorderStyle = BorderStyle.None
        Catch Excpt As Exception
            'Get error code
            FuncWebServiceErrorCheck(Excpt)
        End Try
    End Sub

    Private Sub DateButton_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            sender.borderstyle = BorderStyle.FixedSingle
        Catch Excpt As Exception
            'Get error code
            FuncWebServiceErrorCheck(Excpt)
        End Try
    End Sub

    Private Sub DateButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            sender.BorderStyle = BorderStyle.None
        Catch Excpt As Exception
            'Get error code
            FuncWebServiceErrorCheck(Excpt)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the reference's AcceptVarious flag (False when there is no reference), the tax
    ''' software ID and the tax year to DoDateValidation.
    ''' </summary>
    Private Sub MyDoDateValidation(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            'Call Date validation
            Dim blnAcceptVarious As Boolean
            If Not Me.Tag Is Nothing Then
                If Me.Tag.AcceptVarious = True Then
                    blnAcceptVarious = True
                Else
                    blnAcceptVarious = False
                End If
            End If

            DoDateValidation(sender, e, intTaxsoftwareID, intTaxYear, blnAcceptVarious)
        Catch ex As Exception

            'Get error code
            FuncWebServiceErrorCheck(ex)

        End Try

    End Sub

#End Region
End Class
