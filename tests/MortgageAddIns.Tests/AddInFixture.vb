Imports System.IO
Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports Microsoft.Office.Core
Imports Xunit
Imports XL = Microsoft.Office.Interop.Excel

''' <summary>
''' One add-in for all tests, started by the host that plays Excel on a thread of its own that
''' runs the window messages, as Excel's main thread does; the tests' steps run there through
''' Run. The user's settings are kept in a folder of the test's own.
''' </summary>
Public Class AddInFixture
    Implements IDisposable

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "MortgageAddInsTests-" & Guid.NewGuid().ToString("N"))
    Public Host As ExcelHost.AddInHost
    Private pump As System.Windows.Forms.Control

    Public Sub New()
        Directory.CreateDirectory(Folder)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Folder)
        Dim ready As New ManualResetEvent(False)
        Dim failure As Exception = Nothing
        Dim ui As New Thread(
            Sub()
                Try
                    pump = New System.Windows.Forms.Control()
                    Dim handle = pump.Handle
                    SignOut()
                    Host = New ExcelHost.AddInHost()
                    Host.LoadAddIn(Path.Combine(Path.GetDirectoryName(New Uri(GetType(AddInFixture).Assembly.CodeBase).LocalPath), "MortgageAddIns.dll"))
                Catch ex As Exception
                    failure = ex
                End Try
                ready.Set()
                If failure Is Nothing Then System.Windows.Forms.Application.Run()
            End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.IsBackground = True
        ui.Start()
        ready.WaitOne()
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>Runs a test's steps on the add-in's thread; a failure there fails the test.</summary>
    Public Sub Run(steps As Action)
        Dim failure As Exception = Nothing
        If Not pump.InvokeRequired Then Throw New InvalidOperationException("The add-in's thread does not take the steps.")
        pump.Invoke(New Action(Sub()
                                   Try
                                       steps()
                                   Catch ex As Exception
                                       failure = ex
                                   End Try
                               End Sub))
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>Saves a signed-in user as the Login form does: the machine, user and account
    ''' packed with the helper's Encrypt.</summary>
    Public Sub SignIn(admin As Boolean)
        Dim auth = New Add_Ins_Helper.Marshalling().Encrypt(String.Format("{0}|{1}|{2}|{3}|{4}", Environment.MachineName, "127.0.0.1", 7, 3, "example.test"))
        With JaldaTro.ApplicationSettings.GetInstance()
            .UserName = "jdoe@example.test"
            .UserID = 7
            .AccountID = 3
            .IsAdminUser = admin
            .LoggedInTime = DateTime.Now
            .RememberMe = True
            .Authentication = auth
            .SaveState()
        End With
    End Sub

    ''' <summary>Clears the user as the Logout button does.</summary>
    Public Sub SignOut()
        With JaldaTro.ApplicationSettings.GetInstance()
            .UserName = Nothing
            .UserID = 0
            .AccountID = 0
            .IsAdminUser = False
            .LoggedInTime = Nothing
            .RememberMe = False
            .EP = Nothing
            .Authentication = Nothing
            .SaveState()
        End With
    End Sub

    ''' <summary>An .xlsx carrying the given custom properties (name=value), made in an Excel of its
    ''' own and opened in the add-in's Excel (WorkbookOpen, WorkbookActivate).</summary>
    Public Function OpenBook(ParamArray properties As String()) As XL.Workbook
        Dim file = Path.Combine(Folder, Guid.NewGuid().ToString("N") & ".xlsx")
        Dim maker As New XL.Application()
        Dim book = maker.Workbooks.Add()
        For Each p In properties
            Dim nv = p.Split("="c)
            book.CustomDocumentProperties.Add(nv(0), False, MsoDocProperties.msoPropertyTypeString, nv(1))
        Next
        book.SaveAs(file)
        book.Close(False)
        Return Host.OpenWorkbook(file)
    End Function

    ''' <summary>The labels of the enabled ribbon buttons, in ribbon order.</summary>
    Public Function EnabledButtons() As String
        Return String.Join(",", Host.RibbonControls().Where(Function(c) c.Enabled).Select(Function(c) c.Label))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Run(Sub() Host.Close())
        pump.Invoke(New Action(AddressOf System.Windows.Forms.Application.ExitThread))
        Try
            Directory.Delete(Folder, True)
        Catch
        End Try
    End Sub

End Class

<CollectionDefinition("AddIn")>
Public Class AddInCollection
    Implements ICollectionFixture(Of AddInFixture)
End Class
