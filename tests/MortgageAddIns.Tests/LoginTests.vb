Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The Login button opens the add-in's Login form; a sign-in without a password is refused with
''' the form's own message and nobody is signed in.
''' </summary>
<Collection("AddIn")>
Public Class LoginTests

    Private ReadOnly f As AddInFixture

    Public Sub New(fixture As AddInFixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub ASignInWithoutAPasswordIsRefused()
        f.Run(
            Sub()
                f.SignOut()
                Dim book = f.OpenBook()
                Dim loginShown As Boolean
                Dim message As String = Nothing
                ' MsgBox shows Mono's message box form, which keeps its text in msgbox_text.
        Dim messageBoxType = GetType(Form).Assembly.GetType("System.Windows.Forms.MessageBox+MessageBoxForm")
                Dim timer As New Timer With {.Interval = 200}
                ' Plays the user: on the Login form types an e-mail only and presses Login, reads the
                ' message that comes up, closes it and then the form.
                AddHandler timer.Tick,
                    Sub()
                        For Each open As Form In Application.OpenForms.Cast(Of Form)().ToList()
                            If open.GetType() Is messageBoxType Then
                                message = CStr(messageBoxType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(open))
                                open.Close()
                            ElseIf open.Name = "frmLogin" AndAlso Not loginShown Then
                                loginShown = True
                                open.Controls.Find("txtUserName", True)(0).Text = "jdoe@example.test"
                                ' Pressed from the message loop, not inside this tick, so the tick can
                                ' come again while the message is up.
                                Dim login = DirectCast(open.Controls.Find("btnLogin", True)(0), Button)
                                open.BeginInvoke(New Action(AddressOf login.PerformClick))
                            ElseIf open.Name = "frmLogin" AndAlso message IsNot Nothing Then
                                timer.Stop()
                                open.Close()
                            End If
                        Next
                    End Sub
                timer.Start()
                Try
                    f.Host.Click(f.Host.RibbonControl("Login"))
                    Assert.True(loginShown)
                    Assert.Equal("Please enter proper inputs", message)
                    Assert.Equal("Login", f.Host.RibbonControls()(0).Label)
                    Assert.Equal(0, JaldaTro.ApplicationSettings.GetInstance().UserID)
                Finally
                    timer.Dispose()
                    book.Close(False)
                End Try
            End Sub)
    End Sub

End Class
