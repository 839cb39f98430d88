Imports Xunit

''' <summary>
''' Job 1, Login: the ribbon's Login button, the Login form and UserService.svc's LoginAuthentication; what the user
''' may do follows the user's type; a remembered login holds at the next start for 14 days; Logout clears it.
''' </summary>
<Collection("Jobs")>
Public Class LoginTests

    ''' <summary>
    ''' The fixture is shared across the "Jobs" collection, so the login, the saved settings and the
    ''' server's state carry from one test to the next. This is why each test begins with Logout.
    ''' </summary>
    Private ReadOnly f As JobsFixture

    Public Sub New(fixture As JobsFixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub AnAdminDesignsTemplatesIsRememberedAtTheNextStartAndLogsOut()
        f.Run(
            Sub()
                f.Logout()
                f.OpenBook()
                ' Login returns the message boxes that were shown, and an empty list means the
                ' login was accepted silently. EnabledButtons joins the enabled labels in ribbon
                ' order, so the check covers both which buttons are enabled and their order.
                Assert.Empty(f.Login("admin@demo.example", "Admin#2015", remember:=True))
                Assert.Equal("Logout,Design Template,Validate,Upload", f.EnabledButtons())

                ' After the restart no login is played. The same four buttons must come back from
                ' the remembered login alone.
                f.Restart()
                f.OpenBook()
                Assert.Equal("Logout,Design Template,Validate,Upload", f.EnabledButtons())

                f.Logout()
                Assert.Equal("Login", f.EnabledButtons())
                ' Logout must also clear the shared settings, leaving UserID at 0, so the next
                ' restart offers only Login.
                Assert.Equal(0, JaldaTro.ApplicationSettings.GetInstance().UserID)
                f.Restart()
                f.OpenBook()
                Assert.Equal("Login", f.EnabledButtons())
            End Sub)
    End Sub

    <Fact>
    Public Sub AStandardUserAddsDocumentsAndViewsFormsOfALoanWorkbook()
        f.Run(
            Sub()
                f.Logout()
                ' Only this workbook carries the SPLBFileID custom property. The standard user
                ' then gets Add Document and View Forms.
                f.OpenBook("SPLBFileID=LBF-2015-0501")
                Assert.Empty(f.Login("user@demo.example", "User#2015"))
                Assert.Equal("Logout,Add Document,View Forms", f.EnabledButtons())
                f.Logout()
            End Sub)
    End Sub

    <Fact>
    Public Sub AWrongPasswordIsRefusedWithTheServersMessageAndTheFifthLocksTheUser()
        f.Run(
            Sub()
                f.Logout()
                f.OpenBook()
                Dim shown As New List(Of String)
                ' Each wrong password must show exactly one message, which gives five in all. The
                ' first carries "Invalid password" and the fifth "locked". After that even the
                ' right password gets a single "locked" message. No other test shown here logs in
                ' as this clerk.
                For attempt = 1 To 5
                    shown.AddRange(f.Login("clerk@demo.example", "wrong" & attempt))
                Next
                Assert.Equal(5, shown.Count)
                Assert.Contains("Invalid password", shown(0))
                Assert.Contains("locked", shown(4))
                Dim locked = f.Login("clerk@demo.example", "Clerk#2015")
                Assert.Contains("locked", Assert.Single(locked))
                Assert.Equal("Login", f.EnabledButtons())
            End Sub)
    End Sub

    <Fact>
    Public Sub ARememberedLoginEndsAfterFourteenDays()
        f.Run(
            Sub()
                f.Logout()
                f.OpenBook()
                Assert.Empty(f.Login("admin@demo.example", "Admin#2015", remember:=True))
                With JaldaTro.ApplicationSettings.GetInstance()
                    ' A login time of 15 days ago is past the 14 days a remembered login holds. It
                    ' is saved so that the restart reads it and falls back to Login only.
                    .LoggedInTime = DateTime.Now.AddDays(-15)
                    .SaveState()
                End With
                f.Restart()
                f.OpenBook()
                Assert.Equal("Login", f.EnabledButtons())
            End Sub)
    End Sub

End Class
