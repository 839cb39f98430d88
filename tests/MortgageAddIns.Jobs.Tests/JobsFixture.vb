Imports System.IO
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports Microsoft.Office.Core
Imports Xunit
Imports XL = Microsoft.Office.Interop.Excel

''' <summary>
''' The add-in as a user meets it: the WCF stand-in started from its seed in a folder of the tests' own (port 443 is
''' shared with the other test assemblies that start it, so the start waits for the port), the user's settings kept
''' there too, and the host that plays Excel on a thread of its own that runs the window messages, as Excel's main
''' thread does; the tests' steps run there through Run. A timer plays the user on the dialogs that open.
''' </summary>
Public Class JobsFixture
    Implements IDisposable

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "MortgageAddInsJobs-" & Guid.NewGuid().ToString("N"))
    Public Host As ExcelHost.AddInHost
    Public Server As WcfStandIn.WcfServer
    Private pump As Control
    Private ReadOnly handled As New HashSet(Of Tuple(Of Form, String))

    Public Sub New()
        Directory.CreateDirectory(Folder)
        ' Mono keeps the certificates it trusts and the listener's certificate in the user's config folder.
        CopyFolder(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), ".mono"), Path.Combine(Folder, ".mono"))
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Folder)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "wcf-seed.xml"), Path.Combine(Folder, "wcf-seed.xml"))
        Dim giveUp = DateTime.Now.AddMinutes(3)
        Do
            Try
                Server = WcfStandIn.WcfServer.Start(Folder)
                Exit Do
            Catch ex As Exception When DateTime.Now < giveUp
                Thread.Sleep(1000)
            End Try
        Loop
        Dim ready As New ManualResetEvent(False)
        Dim failure As Exception = Nothing
        Dim ui As New Thread(
            Sub()
                Try
                    pump = New Control()
                    pump.CreateControl()
                    ' An exception a click leaves unhandled fails the step instead of waiting on Mono's error dialog.
                    AddHandler Application.ThreadException, Sub(sender, e) unhandled = e.Exception
                    Dim timer As New System.Windows.Forms.Timer With {.Interval = 150}
                    AddHandler timer.Tick, Sub() PlayTick()
                    timer.Start()
                    Host = New ExcelHost.AddInHost()
                    Host.LoadAddIn(AddInPath)
                    StopIntervalWorker()
                Catch ex As Exception
                    failure = ex
                End Try
                ready.Set()
                If failure Is Nothing Then Application.Run()
            End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.IsBackground = True
        ui.Start()
        ready.WaitOne()
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private Shared ReadOnly Property AddInPath As String
        Get
            Return Path.Combine(Path.GetDirectoryName(New Uri(GetType(JobsFixture).Assembly.CodeBase).LocalPath), "MortgageAddIns.dll")
        End Get
    End Property

    Private Shared Sub CopyFolder(from As String, [to] As String)
        Directory.CreateDirectory([to])
        For Each f In Directory.GetFiles(from)
            File.Copy(f, Path.Combine([to], Path.GetFileName(f)), True)
        Next
        For Each d In Directory.GetDirectories(from)
            CopyFolder(d, Path.Combine([to], Path.GetFileName(d)))
        Next
    End Sub

    ''' <summary>Runs a test's steps on the add-in's thread; a failure there fails the test.</summary>
    Public Sub Run(steps As Action)
        Dim failure As Exception = Nothing
        pump.Invoke(New Action(Sub()
                                   Try
                                       steps()
                                   Catch ex As Exception
                                       failure = ex
                                   End Try
                                   If failure Is Nothing Then failure = unhandled
                                   unhandled = Nothing
                               End Sub))
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>Excel started again (on the add-in's thread): the add-in shut down, then loaded anew with ribbons
    ''' of its own, as the next start of Excel gives it.</summary>
    Public Sub Restart()
        Close()
        Dim addIn = Assembly.LoadFrom(AddInPath)
        addIn.GetType("MortgageAddIns.Globals").GetField("_ThisRibbonCollection", BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, Nothing)
        Host = New ExcelHost.AddInHost()
        Host.LoadAddIn(AddInPath)
        StopIntervalWorker()
    End Sub

    ''' <summary>The add-in's interval worker checks the login and the server's output data every 10 s from a thread
    ''' of its own and would race the steps; it is told the application closed, so it ends after its first sleep.</summary>
    Private Sub StopIntervalWorker()
        Host.AddIn.GetType().GetField("isApplicationClosed", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Host.AddIn, True)
    End Sub

    ''' <summary>What the add-in's 10-second worker does at each tick (IntervalWorker_ProgressChanged): the refresh
    ''' worker, run to its end while the add-in's thread handles its messages.</summary>
    Public Sub IntervalTick()
        Dim addIn = Host.AddIn
        Dim flags = BindingFlags.Instance Or BindingFlags.NonPublic
        addIn.GetType().GetMethod("RefreshWorkerStart", flags).Invoke(addIn, Nothing)
        Dim worker = DirectCast(addIn.GetType().GetField("RefreshWorker", flags).GetValue(addIn), System.ComponentModel.BackgroundWorker)
        Dim giveUp = DateTime.Now.AddSeconds(30)
        While worker.IsBusy AndAlso DateTime.Now < giveUp
            Application.DoEvents()
            Thread.Sleep(20)
        End While
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs steps while a timer plays the user: each message box is read into the list returned and answered with the
    ''' button answer gives for its text (OK or Yes when answer is Nothing or gives Nothing); every other open form is
    ''' handed to onForm at each tick.
    ''' </summary>
    Public Function PlayUser(steps As Action, Optional onForm As Action(Of Form, List(Of String)) = Nothing, Optional answer As Func(Of String, String) = Nothing) As List(Of String)
        Dim messages As New List(Of String)
        playing = onForm
        answering = answer
        shown = messages
        Try
            steps()
        Finally
            playing = Nothing
            answering = Nothing
            shown = New List(Of String)
        End Try
        Return messages
    End Function

    Private unhandled As Exception
    Private playing As Action(Of Form, List(Of String))
    Private answering As Func(Of String, String)
    Private shown As New List(Of String)

    ''' <summary>The user, every 150 ms on the add-in's thread; a message box that comes up outside PlayUser is read
    ''' and answered too, so that no step waits on it.</summary>
    Private Sub PlayTick()
        Dim messageBoxType = GetType(Form).Assembly.GetType("System.Windows.Forms.MessageBox+MessageBoxForm")
        For Each open As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If open.GetType() Is messageBoxType Then
                If Not Once(open) Then Continue For
                Dim text = CStr(messageBoxType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(open))
                shown.Add(text)
                Dim wanted = If(answering Is Nothing, Nothing, answering(text))
                Dim buttons = open.Controls.OfType(Of Button)().ToList()
                Dim pick = buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = wanted)
                If pick Is Nothing Then pick = buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = "OK" OrElse b.Text.Replace("&", "") = "Yes")
                open.BeginInvoke(New Action(AddressOf pick.PerformClick))
            ElseIf unhandled IsNot Nothing AndAlso open.Modal Then
                open.BeginInvoke(New Action(AddressOf open.Close))
            ElseIf playing IsNot Nothing AndAlso open.Visible AndAlso Not TypeOf open Is ExcelHost.HostWindow Then
                playing(open, shown)
            End If
        Next
    End Sub

    ''' <summary>True the first time it is asked for this form and step.</summary>
    Public Function Once(form As Form, Optional [step] As String = "") As Boolean
        Return handled.Add(Tuple.Create(form, [step]))
    End Function

    ''' <summary>Presses a button of a form as a user does, from the message loop.</summary>
    Public Shared Sub Press(form As Form, buttonName As String)
        Dim button = form.Controls.Find(buttonName, True)(0)
        form.BeginInvoke(New Action(Sub() button.GetType().GetMethod("PerformClick").Invoke(button, Nothing)))
    End Sub

    Public Shared Function Find(Of T As Control)(form As Control, name As String) As T
        Return DirectCast(form.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Logs in through the ribbon's Login button and the Login form; the messages shown are returned (none when
    ''' the login is taken).</summary>
    Public Function Login(email As String, password As String, Optional remember As Boolean = False) As List(Of String)
        Return PlayUser(Sub() Host.Click(Host.RibbonControl("Login")),
                        Sub(form, messages)
                            If form.Name <> "frmLogin" Then Return
                            If Once(form) Then
                                Find(Of TextBox)(form, "txtUserName").Text = email
                                Find(Of TextBox)(form, "TextBox2").Text = password
                                Find(Of CheckBox)(form, "chkRemember").Checked = remember
                                Press(form, "btnLogin")
                            ElseIf messages.Count > 0 AndAlso Once(form, "close") Then
                                form.BeginInvoke(New Action(AddressOf form.Close))
                            End If
                        End Sub)
    End Function

    ''' <summary>Logs out through the ribbon's Logout button, answering Yes.</summary>
    Public Sub Logout()
        If Host.RibbonControl("Logout") IsNot Nothing Then PlayUser(Sub() Host.Click(Host.RibbonControl("Logout")))
    End Sub

    ''' <summary>An .xlsx in the tests' folder carrying the given custom properties (name=value), made in an Excel of
    ''' its own and opened in the add-in's Excel (WorkbookOpen, WorkbookActivate).</summary>
    Public Function OpenBook(ParamArray properties As String()) As XL.Workbook
        Dim file = Path.Combine(Folder, "Book" & Guid.NewGuid().ToString("N").Substring(0, 8) & ".xlsx")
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

    ''' <summary>The add-in's ribbon (Globals.Ribbons.TDS).</summary>
    Public Function Ribbon() As Object
        Dim ribbons = Host.AddIn.GetType().Assembly.GetType("MortgageAddIns.Globals").GetProperty("Ribbons", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        Return ribbons.GetType().GetProperty("TDS", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(ribbons)
    End Function

    ''' <summary>A field of an add-in object, however it is declared (a WithEvents field is a property).</summary>
    Public Shared Function Field(owner As Object, name As String) As Object
        Dim flags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim member = owner.GetType().GetField(name, flags)
        If member Is Nothing Then Return owner.GetType().GetProperty(name, flags).GetValue(owner) ' WithEvents fields are properties
        Return member.GetValue(owner)
    End Function

    Private Sub Close()
        Host.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            Run(Sub() Close())
            pump.Invoke(New Action(AddressOf Application.ExitThread))
        Finally
            WcfStandIn.WcfServer.Stop()
            Try
                Directory.Delete(Folder, True)
            Catch
            End Try
        End Try
    End Sub

End Class

<CollectionDefinition("Jobs")>
Public Class JobsCollection
    Implements ICollectionFixture(Of JobsFixture)
End Class
