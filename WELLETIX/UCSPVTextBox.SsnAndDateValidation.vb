' Validates and normalizes text typed into text boxes as social security numbers or as dates in
' four shapes: full date, MM/YYYY, MM/YY and MM/DD. Each routine trims the sender's Text and turns
' a bare digit string into its separated form. It then checks the result with a validator, writing
' the formatted value back on success or clearing the box on failure. The date routines branch on
' the shared intTaxsoftwareID field, and with blnAcceptVAR set they accept an all-9 placeholder
' and VAR or VARIOUS text. The My* handlers read AcceptVarious from the control's Tag and hand the
' work to CommonCode.
Imports PVPLibrary.Globals

Partial Public Class UCSPVTextBox
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Sender is typed as Object, so Text, Focus and Parent are late-bound calls and the sender
    ''' must expose them. Only a nine-character numeric entry is reformatted; any other non-empty
    ''' text is checked exactly as typed.
    ''' </summary>
    Public Sub DoSSNValidation(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            Dim mysValue As String
            sender.Text = Trim(sender.text)
            mysValue = sender.text
            '
            If Len(mysValue) Then
                ' The enclosing Len test treats any nonzero length as True, so an empty box skips
                ' validation entirely and stays empty.
                If IsNumeric(mysValue) Then
                    If Len(mysValue) = 9 Then
                        ' Example: "123456789" becomes "123" & "-" & "45" & "-" & "6789", giving
                        ' "123-45-6789", which is the shape IsValidSSN requires.
                        mysValue = mysValue.Substring(0, 3) & "-" & mysValue.Substring(3, 2) & "-" & mysValue.Substring(5, 4)
                    End If
                End If
                '
                If Not IsValidSSN(mysValue) Then
                    ' On failure the box is emptied first so the rejected value is not kept, then
                    ' focus is set on the box and then on its parent before the message is shown.
                    sender.Text = ""
                    sender.Focus()
                    sender.parent.focus()
                    ' objRENVIVAN may be Nothing. The failure flag is only raised when it is set.
                    If objRENVIVAN Is Nothing = False Then
                        objRENVIVAN.blnIsAnyValidationFailed = True
                    End If
                    ' Shown only on failure; a passing value produces no message.
                    MessageBox.Show("Value must be SSN: ###-##-####", StrEMsgTitle)
                Else
                    ' On success the possibly dashed form replaces what the user typed.
                    sender.text = mysValue
                End If
            End If
            '
        Catch ex As Exception
            FuncWebServiceErrorCheck(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The anchors ^ and $ bind only the first alternative, so "123-45-6789" must be the whole
    ''' string, while "On File" or "OnFile" match wherever they appear in it. Matching is
    ''' case-sensitive, and "123456789" without dashes returns False, which is why DoSSNValidation
    ''' inserts the dashes before calling this.
    ''' </summary>
    Public Function IsValidSSN(ByVal argVal As String) As Boolean
        Dim Regex_Date As String = "^\d{3}\-\d{2}\-\d{4}$|On File|OnFile"
        If System.Text.RegularExpressions.Regex.IsMatch(argVal, Regex_Date) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' AccVarious stays False when Tag is Nothing; otherwise Tag is late-bound and must expose
    ''' AcceptVarious. The shared tax software id and tax year are passed through to the common
    ''' MM/YY validator.
    ''' </summary>
    Private Sub MyDoDateMMYYValidation(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            Dim AccVarious As Boolean
            If Not Tag Is Nothing Then
                If Tag.AcceptVarious Then
                    AccVarious = True
                Else
                    AccVarious = False
                End If
            End If
            CommonCode.DoDateMMYYValidation(sender, e, intTaxsoftwareID, intTaxYear, AccVarious)
        Catch ex As Exception
            FuncWebServiceErrorCheck(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Normalizes and checks a full date. Unlike the SSN routine it shows no message; an invalid
    ''' value is simply cleared.
    ''' </summary>
    Public Sub DoDateValidationSelf(ByVal sender As System.Object, ByVal e As System.EventArgs, ByVal blnAcceptVAR As Boolean)
        Try
            Dim str As String
            Dim Temp As String

            sender.Text = Trim(sender.text)

            str = sender.text

            ' validates the date string (for any type of date, with the separator: "-", and with the left padded "-")
            If Len(str) Then
                ' Either spelling of the all-9 placeholder is converted by AutoConVarDate only
                ' when blnAcceptVAR is set, and the converted value still goes through the
                ' formatting and checks below.
                If (((str = "99999999") Or (str = "99/99/9999")) And (blnAcceptVAR)) Then
                    str = AutoConVarDate(str, intTaxsoftwareID, intTaxYear)
                End If

                ' Only tax software id 2 allows a leading "-" before the date.
                If intTaxsoftwareID = 2 Then
                    If IsNumeric(str) = True Then
                        If Len(str) = 9 And str(0) = "-" Then
                            ' Example: "-12312024" is nine characters and numeric, so it becomes
                            ' "-12" & "/" & "31" & "/" & "2024", giving "-12/31/2024". The
                            ' eight-digit branch turns "12312024" into "12/31/2024".
                            str = str.Substring(0, 3) + "/" + str.Substring(3, 2) + "/" + str.Substring(5, 4)
                        ElseIf Len(str) = 8 And str(0) <> "-" Then
                            ' Month, Year
                            str = str.Substring(0, 2) + "/" + str.Substring(2, 2) + "/" + str.Substring(4, 4)
                        End If
                    Else
                        ' Indexing str(0) cannot fail here because the enclosing Len test
                        ' guarantees at least one character. The "-" is removed before padding and
                        ' put back afterwards, so PadDateMonth sees only the date part.
                        If str(0) = "-" Then
                            Temp = str.Substring(1, Len(str) - 1)
                            str = "-" & PadDateMonth(Temp)
                        Else
                            str = PadDateMonth(str)
                        End If
                    End If
                Else
                    ' For any other software id only an eight-digit entry is reformatted, and a
                    ' leading "-" gets no special handling.
                    If IsNumeric(str) = True Then
                        If Len(str) = 8 Then
                            str = str.Substring(0, 2) + "/" + str.Substring(2, 2) + "/" + str.Substring(4, 4)
                        End If
                    Else
                        str = PadDateMonth(str)
                    End If
                End If
                '
                If Not CheckVarDate(str, intTaxsoftwareID, blnAcceptVAR) Then
                    If Not IsValidStringDate(str) Then
                        sender.text = ""
                        sender.Focus()
                    Else
                        sender.text = str
                    End If
                Else
                    ''start Use VAR or Various
                    If (str.ToUpper = "VAR") And (blnAcceptVAR = True) Then str = "VAR"
                    ' Together with the VAR test before it, only VAR and VARIOUS in any letter
                    ' case are rewritten in upper case. Any other value that CheckVarDate accepts
                    ' is written back unchanged.
                    If (str.ToUpper = "VARIOUS") And (blnAcceptVAR = True) Then str = "VARIOUS"
                    sender.text = str
                    ''Use VAR or Various
                End If
            End If
            str = Nothing
        Catch ex As Exception
            FuncWebServiceErrorCheck(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Same Tag handling as the MM/YY handler, delegating to the common MM/YYYY validator.
    ''' </summary>
    Private Sub MyDoDateMMYYYYValidation(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            Dim AccVarious As Boolean
            If Not Tag Is Nothing Then
                If Tag.AcceptVarious Then
                    AccVarious = True
                Else
                    AccVarious = False
                End If
            End If
            CommonCode.DoDateMMYYYYValidation(sender, e, intTaxsoftwareID, intTaxYear, AccVarious)
        Catch ex As Exception
            FuncWebServiceErrorCheck(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Same Tag handling again, delegating to the common MM/DD validator.
    ''' </summary>
    Private Sub MyDoDateMMDDValidation(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            Dim AccVarious As Boolean
            If Not Tag Is Nothing Then
                If Tag.AcceptVarious Then
                    AccVarious = True
                Else
                    AccVarious = False
                End If
            End If
            CommonCode.DoDateMMDDValidation(sender, e, intTaxsoftwareID, intTaxYear, AccVarious)
        Catch ex As Exception
            FuncWebServiceErrorCheck(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same steps as the full-date routine, using six- and seven-character lengths and
    ''' the MM/YYYY helpers.
    ''' </summary>
    Public Sub DoDateMMYYYYValidationSelf(ByVal sender As System.Object, ByVal e As System.EventArgs, ByVal blnAcceptVAR As Boolean)
        Try
            Dim str As String
            Dim Temp As String


            sender.Text = Trim(sender.text)

            str = sender.text

            ' validates the date string (for any type of date, with the separator: "-", and with the left padded "-")
            If Len(str) Then
                ''start Use VAR or Various
                If (((str = "999999") Or (str = "99/9999")) And (blnAcceptVAR)) Then
                    ' Unlike the other date routines, the converted placeholder is written
                    ' straight back and the routine exits, skipping the formatting and both checks
                    ' below.
                    str = AutoConVarDateMMYYYY(str, intTaxsoftwareID, intTaxYear)
                    sender.text = str
                    Exit Sub
                End If
                ''end Use VAR or Various

                If intTaxsoftwareID = 2 Then
                    If IsNumeric(str) = True Then
                        If Len(str) = 7 And str(0) = "-" Then
                            ' Example: "-122024" becomes "-12" & "/" & "2024", giving "-12/2024".
                            ' The six-digit branch turns "122024" into "12/2024".
                            str = str.Substring(0, 3) + "/" + str.Substring(3, 4)
                        ElseIf Len(str) = 6 And str(0) <> "-" Then
                            ' Month, Year
                            str = str.Substring(0, 2) + "/" + str.Substring(2, 4)
                        End If
                    Else
                        ' The leading "-" is kept outside PadMMYYYY in the same way as in the
                        ' full-date routine.
                        If str(0) = "-" Then
                            Temp = str.Substring(1, Len(str) - 1)
                            str = "-" & PadMMYYYY(Temp)
                        Else
                            str = PadMMYYYY(str)
                        End If
                    End If
                Else
                    If IsNumeric(str) = True Then
                        If Len(str) = 6 Then
                            str = str.Substring(0, 2) + "/" + str.Substring(2, 4)
                        End If
                    Else
                        str = PadMMYYYY(str)
                    End If
                End If
                '
                If Not CheckVarDateMMYYYY(str, intTaxsoftwareID, blnAcceptVAR) Then
                    ' A value that is not VAR-type must pass CheckMMYYYYDate or the box is
                    ' cleared.
                    If Not CheckMMYYYYDate(str) Then
                        sender.Text = ""
                        sender.Focus()
                    Else
                        sender.text = str
                    End If
                Else
                    ''start Use VAR or Various
                    If (str.ToUpper = "VAR") And (blnAcceptVAR = True) Then str = "VAR"
                    If (str.ToUpper = "VARIOUS") And (blnAcceptVAR = True) Then str = "VARIOUS"
                    sender.text = str
                    ''end Use VAR or Various
                End If
            End If
            str = Nothing
        Catch ex As Exception
            CommonCode.FuncWebServiceErrorCheck(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the full-date routine with four- and five-character lengths. The converted all-9
    ''' placeholder continues through formatting and checking.
    ''' </summary>
    Public Sub DoDateMMYYValidationSelf(ByVal sender As System.Object, ByVal e As System.EventArgs, ByVal blnAcceptVAR As Boolean)
        Try
            Dim str As String
            Dim Temp As String

            sender.Text = Trim(sender.text)

            str = sender.text

            ' validates the date string (for any type of date, with the separator: "-", and with the left padded "-")
            If Len(str) Then
                ''start Use VAR or Various
                If (((str = "9999") Or (str = "99/99")) And (blnAcceptVAR)) Then
                    str = AutoConVarDateMMYY(str, intTaxsoftwareID, intTaxYear)
                End If
                ''end Use VAR or Various

                If intTaxsoftwareID = 2 Then
                    If IsNumeric(str) = True Then
                        If Len(str) = 5 And str(0) = "-" Then
                            ' Example: "-1224" becomes "-12" & "/" & "24", giving "-12/24". The
                            ' four-digit branch turns "1224" into "12/24".
                            str = str.Substring(0, 3) + "/" + str.Substring(3, 2)
                        ElseIf Len(str) = 4 And str(0) <> "-" Then
                            ' Month, Year
                            str = str.Substring(0, 2) + "/" + str.Substring(2, 2)
                        End If
                    Else
                        If str(0) = "-" Then
                            Temp = str.Substring(1, Len(str) - 1)
                            str = "-" & PadMMYY(Temp)
                        Else
                            str = PadMMYY(str)
                        End If
                    End If
                Else
                    If IsNumeric(str) = True Then
                        If Len(str) = 4 Then
                            str = str.Substring(0, 2) + "/" + str.Substring(2, 2)
                        End If
                    Else
                        str = PadMMYY(str)
                    End If
                End If
                '
                If Not CheckVarDateMMYY(str, intTaxsoftwareID, blnAcceptVAR) Then
                    ' The same checker is used by the MM/DD routine, which passes "DD" instead of
                    ' "YY".
                    If Not CheckMMYYDate(str, "YY") Then
                        sender.Text = ""
                        sender.Focus()
                    Else
                        sender.text = str
                    End If
                Else
                    ''start Use VAR or Various
                    If (str.ToUpper = "VAR") And (blnAcceptVAR = True) Then str = "VAR"
                    If (str.ToUpper = "VARIOUS") And (blnAcceptVAR = True) Then str = "VARIOUS"
                    sender.text = str
                    ''end Use VAR or Various
                End If
            End If
            str = Nothing
        Catch ex As Exception
            CommonCode.FuncWebServiceErrorCheck(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Has no software-id branch and no leading "-" handling. It uses the MM/YY placeholder
    ''' converter and padding helper but its own VAR check and the "DD" mode of CheckMMYYDate.
    ''' </summary>
    Public Sub DoDateMMDDValidationSelf(ByVal sender As System.Object, ByVal e As System.EventArgs, ByVal blnAcceptVAR As Boolean)
        Try
            Dim str As String

            sender.Text = Trim(sender.text)

            str = sender.text

            ' validates the date string (for any type of date, with the separator: "-", and with the left padded "-")
            If Len(str) Then
                ''start Use VAR or Various
                If (((str = "9999") Or (str = "99/99")) And (blnAcceptVAR)) Then
                    str = AutoConVarDateMMYY(str, intTaxsoftwareID, intTaxYear)
                End If
                ''end Use VAR or Various

                If IsNumeric(str) = True Then
                    If Len(str) = 4 Then
                        ' Example: "0315" becomes "03/15"; numeric entries of any other length are
                        ' left as typed for the checks.
                        str = str.Substring(0, 2) + "/" + str.Substring(2, 2)
                    End If
                Else
                    str = PadMMYY(str)
                End If

                '
                If Not CheckVarDateMMDD(str, intTaxsoftwareID, blnAcceptVAR) Then
                    If Not CheckMMYYDate(str, "DD") Then
                        sender.text = ""
                        sender.Focus()
                    Else
                        sender.text = str
                    End If
                Else
                    ''start Use VAR or Various
                    If (str.ToUpper = "VAR") And (blnAcceptVAR = True) Then str = "VAR"
                    If (str.ToUpper = "VARIOUS") And (blnAcceptVAR = True) Then str = "VARIOUS"
                    sender.text = str
                    ''end Use VAR or Various
                End If
            End If
            str = Nothing
        Catch ex As Exception
            CommonCode.FuncWebServiceErrorCheck(ex)
        End Try
    End Sub


End Class
