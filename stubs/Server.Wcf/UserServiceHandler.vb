' Stand-in for UserService.svc (IUserService of AddInsHelper): the operation the add-in calls, LoginAuthentication.

Public Class UserServiceHandler
    ''' <summary>
    ''' frmLogin refuses a login once LoginAttemptCount reaches 5, so the fifth failure locks the user.
    ''' </summary>
    Public Const MaxLoginAttempts As Integer = 5

    Private objStore As Store

    Public Sub New(ByVal objStore As Store)
        Me.objStore = objStore
    End Sub

    ''' <summary>
    ''' Checks the e-mail and the encrypted password; answers an Authentication as BinaryFormatter bytes.
    ''' </summary>
    Public Function LoginAuthentication(ByVal EmailID As String, ByVal Password As String) As Byte()
        Dim objAuth As New Authentication()
        Dim drUser As DataRow = objStore.FindUser(EmailID)
        If drUser Is Nothing Then
            objAuth.ErrorMessege = "UserName does not exist,please create and activate user to login"
        ElseIf drUser("IsLocked") Then
            objAuth.IsUserLocked = True
            objAuth.LoginAttemptCount = drUser("LoginAttemptCount")
            objAuth.ErrorMessege = "Your account is locked after " & MaxLoginAttempts & " failed logins. Please contact your administrator."
        ElseIf objStore.EncryptedPassword(drUser) <> Password Then
            drUser("LoginAttemptCount") += 1
            drUser("IsLocked") = drUser("LoginAttemptCount") >= MaxLoginAttempts
            objAuth.IsUserLocked = drUser("IsLocked")
            objAuth.LoginAttemptCount = drUser("LoginAttemptCount")
            objAuth.ErrorMessege = If(objAuth.IsUserLocked, "Your account is locked after " & MaxLoginAttempts & " failed logins. Please contact your administrator.", _
                                      "Invalid password. " & (MaxLoginAttempts - objAuth.LoginAttemptCount) & " attempt(s) left before the account is locked.")
        Else
            drUser("LoginAttemptCount") = 0
            objAuth.IsAuthenticatedUser = True
            objAuth.UserID = drUser("UserID")
            objAuth.AccountID = drUser("AccountID")
            objAuth.UserType = CType(drUser("UserType"), UserType)
            objAuth.EmailDomain = drUser("EmailDomain").ToString()
            objAuth.ForcePasswordReset = drUser("ForcePasswordReset")
        End If
        Return New Add_Ins_Helper.Marshalling().PackAuthentication_ByteArray(objAuth)
    End Function
End Class
