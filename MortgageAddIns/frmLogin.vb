Imports System.Windows.Forms
Imports AlriDorNew
Imports JaldaTro
Imports Add_Ins_Helper
Imports System.Net
Imports System.Text

''' <summary>
''' Signs a user in through a login form and then sets which ribbon commands the active workbook
''' allows. The login click checks the credentials with the authentication service and stores the
''' session in the shared ApplicationSettings instance. That session includes a token that packs the
''' machine name, the first host address, the user and account IDs and the email domain into one
''' pipe-separated string. Load, IsUserAuthenticated and IsStandardUser later reload that state,
''' decode the token with Decrypt and check its machine name through CompareMachineInfo. The role
''' from that check, together with custom document properties such as SPLBFileID or
''' SampleGeneration, decides which ribbon buttons and task panes are enabled.
''' </summary>
Public Class frmLogin
    ''' <summary>
    ''' Performs the credential check used by the login click.
    ''' </summary>
    Dim objAuthentication As New Add_Ins_Helper.Userhelper()
    ''' <summary>
    ''' Writes the error log used by every catch block that logs.
    ''' </summary>
    Private CommonFnct As New CommonFunction
    Private Sub frmLogin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Makes Enter in either text box trigger the login click.
        Me.AcceptButton = btnLogin
    End Sub
    Private Sub btnLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogin.Click
        ' Both fields are required, so no service call is made until the user name and password
        ' text are non-empty.
        If txtUserName.Text = "" OrElse TextBox2.Text = "" Then
            MsgBox("Please enter proper inputs")
        Else
            ' Points TemplateDesignerData at the configured service URL before authenticating.
            TemplateDesignerData.setUrl(ApplicationSettings.LoadWSUrl())
            Dim objAuth As AlriDorNew.Authentication = objAuthentication.LoginAuthentication(txtUserName.Text, TextBox2.Text)
            Dim obj As New Add_Ins_Helper.Marshalling()
            Dim enc1 As String
            ' The password is encrypted with the two-argument Encrypt overload and stored as EP.
            ' The session token uses the one-argument overload instead.
            enc1 = obj.Encrypt(TextBox2.Text, 0)
            objAuth.EncryptedPassword = enc1
            Dim oSettings = JaldaTro.ApplicationSettings.GetInstance()
            If objAuth.IsAuthenticatedUser Then
                With objAuth
                    ' All four conditions must hold. A LoginAttemptCount of 4 passes, and 5 or
                    ' more is refused.
                    If Not .IsUserLocked AndAlso .LoginAttemptCount < 5 AndAlso Not .ForcePasswordReset AndAlso .IsAuthenticatedUser Then
                        With oSettings
                            .UserName = txtUserName.Text
                            .UserID = objAuth.UserID
                            .AccountID = objAuth.AccountID
                            ' Only UserType 1 counts as admin. Every other value makes a standard
                            ' user, which IsStandardUser later accepts.
                            .IsAdminUser = objAuth.UserType = 1

                            .LoggedInTime = DateTime.Now
                            .EP = objAuth.EncryptedPassword
                            .RememberMe = chkRemember.Checked
                            .Authentication = GenerateAuthenticationString(.UserID, .AccountID, objAuth.EmailDomain)
                            ' The state is saved before Load runs, because Load's role checks call
                            ' LoadState and then read these same properties back.
                            oSettings.SaveState()
                            Globals.Ribbons.TDS.btnEnable.Image = My.Resources.newdisable
                            Globals.Ribbons.TDS.btnEnable.Label = "Logout"
                        End With
                        ' Applies the ribbon rules for the current workbook now that a session
                        ' exists, then closes the form.
                        Load()
                        Me.Close()
                    Else
                        MsgBox("Login failed. The account is locked, has exceeded the login attempt limit, or requires a password reset.")
                    End If
                End With
            Else
                MsgBox(objAuth.ErrorMessege)

            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds the token that the role checks decode later. For user 42, account 7 and host HOST,
    ''' the plain text is "HOST|&lt;first address&gt;|42|7|&lt;domain&gt;", which is then encrypted.
    ''' If the host has no addresses, the second field is empty but the string still has five
    ''' fields, so the fixed indexes 0, 1, 3 and 4 used by the readers stay valid. A pipe inside the
    ''' email domain would add a field.
    ''' </summary>
    Private Function GenerateAuthenticationString(userID As Integer, accountID As Integer, emailDomain As String) As String
        Dim strMachine As String = My.Computer.Name
        Dim strIPAddress As String

        Dim Addresses() As IPAddress
        Dim entry As IPHostEntry = Dns.GetHostEntry(strMachine)
        Addresses = entry.AddressList
        strIPAddress = ""
        If Addresses.Count > 0 Then
            strIPAddress = Addresses.First().ToString()
        End If

        Dim builder As New StringBuilder()
        builder.AppendFormat("{0}|{1}|{2}|{3}|{4}", strMachine, strIPAddress, userID, accountID, emailDomain)

        Dim objMarsh1 As New Add_Ins_Helper.Marshalling()
        Dim strEncryptedPwd1 As String = objMarsh1.Encrypt(builder.ToString)

        Return strEncryptedPwd1
    End Function

    ''' <summary>
    ''' Sets the refresh pane first, then applies one ribbon rule chosen by the workbook's custom
    ''' properties. SPLBFileID takes precedence over SampleGeneration, which takes precedence over
    ''' SubmissionQueueID alone. Any exception is only logged.
    ''' </summary>
    Private Sub Load()
        Try
            ' For a submission workbook, the refresh pane is shown only when dctFileRefreshStatus
            ' has a non-zero entry for the workbook's SPLBFileID value. A missing entry hides it.
            If CheckProperty("SubmissionQueueID") Then
                If Globals.ThisAddIn.dctFileRefreshStatus.ContainsKey(CustomLBProperty("SPLBFileID")) Then
                    If Not (Globals.Ribbons.TDS.RefreshTaskPane Is Nothing) Then
                        Globals.Ribbons.TDS.RefreshTaskPane.Visible = If(Globals.ThisAddIn.dctFileRefreshStatus(CustomLBProperty("SPLBFileID")) <> 0, True, False)
                    End If

                Else
                    If Not (Globals.Ribbons.TDS.RefreshTaskPane Is Nothing) Then
                        Globals.Ribbons.TDS.RefreshTaskPane.Visible = False
                    End If

                End If
            End If
            ' On an SPLBFileID workbook, admins and standard users both get Add Document and View
            ' Forms while the design tools stay off. Anyone else gets nothing. The repeatable
            ' group pane is hidden in every case.
            If CheckProperty("SPLBFileID") Then
                If IsUserAuthenticated() Then
                    Globals.Ribbons.TDS.tbDesignTemplate.Enabled = False
                    Globals.Ribbons.TDS.tbValidatetemplate.Enabled = False
                    Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = False
                    Globals.Ribbons.TDS.tbAddDocument.Enabled = True
                    Globals.Ribbons.TDS.tbViewForms.Enabled = True
                    Try
                        If Not Globals.Ribbons.TDS.RepetableGroupTaskPane Is Nothing Then
                            If Globals.Ribbons.TDS.RepetableGroupTaskPane.Visible Then
                                Globals.Ribbons.TDS.RepetableGroupTaskPane.Visible = False
                            End If
                        End If

                    Catch ex As Exception
                    End Try

                ElseIf IsStandardUser() Then
                    Globals.Ribbons.TDS.tbDesignTemplate.Enabled = False
                    Globals.Ribbons.TDS.tbValidatetemplate.Enabled = False
                    Globals.Ribbons.TDS.tbAddDocument.Enabled = True
                    Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = False
                    Globals.Ribbons.TDS.tbViewForms.Enabled = True
                    Try
                        If Not Globals.Ribbons.TDS.RepetableGroupTaskPane Is Nothing Then
                            If Globals.Ribbons.TDS.RepetableGroupTaskPane.Visible Then
                                Globals.Ribbons.TDS.RepetableGroupTaskPane.Visible = False
                            End If
                        End If

                    Catch ex As Exception
                    End Try

                Else
                    Globals.Ribbons.TDS.tbDesignTemplate.Enabled = False
                    Globals.Ribbons.TDS.tbValidatetemplate.Enabled = False
                    Globals.Ribbons.TDS.tbAddDocument.Enabled = False
                    Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = False
                    Globals.Ribbons.TDS.tbViewForms.Enabled = False
                    Try
                        If Not Globals.Ribbons.TDS.RepetableGroupTaskPane Is Nothing Then
                            If Globals.Ribbons.TDS.RepetableGroupTaskPane.Visible Then
                                Globals.Ribbons.TDS.RepetableGroupTaskPane.Visible = False
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                End If
            ElseIf CheckProperty("SampleGeneration") Then
                Globals.Ribbons.TDS.tbDesignTemplate.Enabled = False
                Globals.Ribbons.TDS.tbValidatetemplate.Enabled = True
                Globals.Ribbons.TDS.tbAddDocument.Enabled = False
                Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = False
                Globals.Ribbons.TDS.tbViewForms.Enabled = False
            ElseIf CheckProperty("SubmissionQueueID") Then

            Else
                ' A workbook with none of these markers is a design workbook. Only admins get the
                ' design, validate and manage buttons, and the form field data is loaded for them.
                If IsUserAuthenticated() Then
                    Globals.Ribbons.TDS.tbDesignTemplate.Enabled = True
                    Globals.Ribbons.TDS.tbValidatetemplate.Enabled = True
                    Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = True
                    If Not Globals.Ribbons.TDS.RepetableGroupTaskPane Is Nothing Then
                        Globals.Ribbons.TDS.RepetableGroupTaskPane.Visible = False
                    End If
                    If Not Globals.Ribbons.TDS.RefreshTaskPane Is Nothing Then
                        Globals.Ribbons.TDS.RefreshTaskPane.Visible = False
                    End If
                    Globals.Ribbons.TDS.objFormFieldData.LoadFormFieldData()
                    Globals.Ribbons.TDS.tbAddDocument.Enabled = False
                    Globals.Ribbons.TDS.tbViewForms.Enabled = False
                Else
                    Globals.Ribbons.TDS.tbDesignTemplate.Enabled = False
                    Globals.Ribbons.TDS.tbValidatetemplate.Enabled = False
                    Globals.Ribbons.TDS.tbAddDocument.Enabled = False
                    Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = False
                    Globals.Ribbons.TDS.tbViewForms.Enabled = False
                    If Not Globals.Ribbons.TDS.RepetableGroupTaskPane Is Nothing Then
                        Globals.Ribbons.TDS.RepetableGroupTaskPane.Visible = False
                    End If
                    If Not Globals.Ribbons.TDS.RefreshTaskPane Is Nothing Then
                        Globals.Ribbons.TDS.RefreshTaskPane.Visible = False
                    End If
                End If
            End If

        Catch ex As Exception
            Call CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
        End Try
    End Sub


    ''' <summary>
    ''' Returns True only when the named custom property lookup succeeds and is not Nothing. Any
    ''' exception, such as from a missing property or no active workbook, is treated as absent.
    ''' </summary>
    Public Function CheckProperty(ByVal prop As String) As Boolean
        Try
            If Globals.ThisAddIn.Application.ActiveWorkbook.CustomDocumentProperties(prop) Is Nothing Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns the property's Value late-bound as Object. On failure it logs the error and returns
    ''' Nothing, so callers such as the dictionary lookup in Load receive Nothing as the key.
    ''' </summary>
    Public Function CustomLBProperty(ByVal prop As String)
        Dim val
        Try
            Dim itm As Object

            itm = Globals.ThisAddIn.Application.ActiveWorkbook.CustomDocumentProperties(prop)
            val = itm.value

        Catch ex As Exception
            Call CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
        End Try

        Return (val)

    End Function

    ''' <summary>
    ''' Returns True only for an admin whose stored token decodes to this machine's name. The result
    ''' is set by assigning to the function name. Any exception in the inner block is discarded, and
    ''' the function then returns False, its default.
    ''' </summary>
    Public Function IsUserAuthenticated() As Boolean
        Try


            Dim oSettings = ApplicationSettings.GetInstance
            ' Reloads the saved session so the values read below reflect the last SaveState.
            oSettings.LoadState()

            '--Check whether the user is Admin User or not
            Dim blnAdmin As Boolean

            Dim strAuthentication As String = ""

            Try
                blnAdmin = oSettings.IsAdminUser
                strAuthentication = oSettings.Authentication
                ' Copies the session into TemplateDesignerData before the token is checked, so
                ' these values are set even when the function returns False.
                TemplateDesignerData.intUserID = oSettings.UserID
                TemplateDesignerData.UserName = oSettings.UserName
                TemplateDesignerData.Password = oSettings.EP
                TemplateDesignerData.setUrl(oSettings.WSType)
                If Not strAuthentication Is Nothing Then

                    Dim strDecrypted As String = Decrypt(strAuthentication)

                    Dim arrMachineInfo As String() = strDecrypted.Split(New Char() {"|"c})
                    ' Field 1, the address, is passed along, but only field 0 decides the match in
                    ' CompareMachineInfo. A token with fewer than five fields makes this indexing
                    ' throw into the silent inner catch.
                    If CompareMachineInfo(arrMachineInfo(0), arrMachineInfo(1)) AndAlso blnAdmin Then
                        IsUserAuthenticated = True
                        ' Account ID and email domain come from the token's fields 3 and 4, not
                        ' from the separate settings properties.
                        Add_Ins_Helper.TemplateDesignerData.intAccountid = arrMachineInfo(3)
                        Add_Ins_Helper.TemplateDesignerData.strEmailDomain = arrMachineInfo(4)

                    Else
                        Return False
                    End If
                Else
                    Return False
                End If


            Catch ex1 As Exception

            End Try

        Catch ex As Exception
            Call CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox("IsUserAuthenticated:- " + ex.Message.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Mirrors IsUserAuthenticated but accepts only non-admins. It does not copy the user name,
    ''' password, account ID or email domain into TemplateDesignerData. An exception in the inner
    ''' block also yields False.
    ''' </summary>
    Public Function IsStandardUser() As Boolean
        Try


            Dim oSettings = ApplicationSettings.GetInstance
            oSettings.LoadState()

            '--Check whether the user is Admin User or not
            Dim blnAdmin As Boolean

            Dim strAuthentication As String = ""

            Try
                blnAdmin = oSettings.IsAdminUser
                strAuthentication = oSettings.Authentication
                TemplateDesignerData.intUserID = oSettings.UserID
                TemplateDesignerData.setUrl(oSettings.WSType)
                If Not strAuthentication Is Nothing Then

                    Dim strDecrypted As String = Decrypt(strAuthentication)

                    Dim arrMachineInfo As String() = strDecrypted.Split(New Char() {"|"c})
                    If CompareMachineInfo(arrMachineInfo(0), arrMachineInfo(1)) Then
                        If Not blnAdmin Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If


            Catch ex1 As Exception

            End Try

        Catch ex As Exception
            Call CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox("IsStandardUser:- " + ex.Message.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Drops the 10 characters starting at index 3, then shifts each remaining character by its
    ''' range. For example, 'K' (75) goes down 10 to 'A', and 'A' (65) goes up 16 to 'Q'. The pipe
    ''' (124) and any character outside the listed ranges pass through unchanged, so the field
    ''' separators survive. Input shorter than 13 characters makes Remove throw, which logs the
    ''' error, shows a message box and returns Nothing.
    ''' </summary>
    Public Function Decrypt(ByVal icText As String) As String
        Try
            Dim strEncode As String
            strEncode = ""
            Dim strConvrt1 As String = ""
            icText = icText.Remove(3, 10)
            Dim strConvrtNum1 As Integer = Len(icText)
            Dim intconvrt1 As Integer
            For intconvrt1 = 1 To strConvrtNum1
                strConvrt1 = Mid(icText, intconvrt1, 1)
                ' Upper-case letters: 75–90 shift down 10 and 65–74 shift up 16. The lower-case
                ' block below uses the same offsets.
                If (Asc(strConvrt1) >= 75) And (Asc(strConvrt1) <= 90) Then
                    strConvrt1 = Chr(Asc(strConvrt1) - 10)
                ElseIf (Asc(strConvrt1) >= 65) And (Asc(strConvrt1) < 75) Then
                    strConvrt1 = Chr(Asc(strConvrt1) + 16)
                ElseIf (Asc(strConvrt1) >= 107) And (Asc(strConvrt1) <= 122) Then
                    strConvrt1 = Chr(Asc(strConvrt1) - 10)
                ElseIf (Asc(strConvrt1) >= 97) And (Asc(strConvrt1) < 107) Then
                    strConvrt1 = Chr(Asc(strConvrt1) + 16)
                ElseIf (Asc(strConvrt1) >= 51) And (Asc(strConvrt1) <= 57) Then
                    strConvrt1 = Chr(Asc(strConvrt1) - 3)
                ElseIf (Asc(strConvrt1) >= 48) And (Asc(strConvrt1) <= 50) Then
                    strConvrt1 = Chr(Asc(strConvrt1) + 7)
                ElseIf (Asc(strConvrt1) >= 41) And (Asc(strConvrt1) < 47) Then
                    strConvrt1 = Chr(Asc(strConvrt1) - 8)
                ElseIf (Asc(strConvrt1) >= 33) And (Asc(strConvrt1) < 40) Then
                    strConvrt1 = Chr(Asc(strConvrt1) + 7)
                End If
                strEncode = strEncode & strConvrt1
            Next
            Return strEncode
        Catch ex As Exception
            Call CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Function
    ''' <summary>
    ''' The result depends only on whether Environment.MachineName equals the stored name exactly.
    ''' The host lookup above it has to succeed, because any exception there or in the comparison
    ''' logs the error, shows a message box and returns False.
    ''' </summary>
    Public Function CompareMachineInfo(ByVal strMachineName As String, ByVal strIpaddress As String) As Boolean
        Try
            Dim strHostName As String
            Dim entry As IPHostEntry
            Dim strHostIP As String
            Dim strHostList As IPAddress()

            strHostName = Dns.GetHostName()
            entry = Dns.GetHostByName(strHostName)
            strHostList = entry.AddressList
            strHostIP = strHostList.First().AddressFamily.ToString
            If (System.Environment.MachineName.ToString = strMachineName.ToString) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Call CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Function


    ''' <summary>
    ''' Closes the form without touching the saved settings or the ribbon.
    ''' </summary>
    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Me.Close()
    End Sub
End Class
