Imports Add_Ins_Helper
Imports Xunit

''' <summary>
''' frmLogin's job: Userhelper.LoginAuthentication against UserService.svc, then the checks frmLogin makes.
''' </summary>
<Collection("StandIn")>
Public Class LoginTests
    ''' <summary>
    ''' Taking the collection fixture makes xUnit start the server and set the service URL before
    ''' any test in this class runs; the constructor itself needs nothing from it.
    ''' </summary>
    Public Sub New(ByVal objFixture As StandInFixture)
    End Sub

    <Fact>
    Public Sub AdminLoginIsAuthenticatedAsAdmin()
        Dim objAuth As Authentication = New Userhelper().LoginAuthentication("admin@demo.example", "Admin#2015")
        ' The server's error message is passed as the assertion message, so a refused admin login
        ' reports the server's reason.
        Assert.True(objAuth.IsAuthenticatedUser, objAuth.ErrorMessege)
        Assert.False(objAuth.IsUserLocked)
        Assert.Equal(UserType.Admin, objAuth.UserType)
        Assert.Equal(100, objAuth.AccountID)
        Assert.Equal("demo.example", objAuth.EmailDomain)
    End Sub

    <Fact>
    Public Sub WrongPasswordIsRefusedWithTheServersMessage()
        Dim objAuth As Authentication = New Userhelper().LoginAuthentication("user@demo.example", "not-the-password")
        Assert.False(objAuth.IsAuthenticatedUser)
        Assert.Contains("Invalid password", objAuth.ErrorMessege)
        ' The right password, given straight after one wrong attempt, still authenticates, so a
        ' single failure neither locks the account nor blocks a later login.
        Assert.True(New Userhelper().LoginAuthentication("user@demo.example", "User#2015").IsAuthenticatedUser)
    End Sub

    <Fact>
    Public Sub FiveFailuresLockTheUser()
        ' The same helper makes every attempt. Attempts 1 to 4 report not locked and attempt 5
        ' reports locked, so the fifth consecutive failure sets the lock.
        Dim objHelper As New Userhelper()
        For intTry As Integer = 1 To 4
            Assert.False(objHelper.LoginAuthentication("clerk@demo.example", "wrong" & intTry).IsUserLocked)
        Next
        Assert.True(objHelper.LoginAuthentication("clerk@demo.example", "wrong5").IsUserLocked)
        ' Once the account is locked, even the correct password is refused, with IsUserLocked set
        ' and a message that mentions the lock.
        Dim objAuth As Authentication = objHelper.LoginAuthentication("clerk@demo.example", "Clerk#2015")
        Assert.False(objAuth.IsAuthenticatedUser)
        Assert.True(objAuth.IsUserLocked)
        Assert.Contains("locked", objAuth.ErrorMessege)
    End Sub
End Class
