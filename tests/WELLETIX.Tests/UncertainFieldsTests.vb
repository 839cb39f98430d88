Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Xml.Linq
Imports StandInServer
Imports WELLETIX
Imports Xunit

''' <summary>
''' Walking the uncertain fields, from the program's start (OpenVerification) against the SOAP stand-in server
''' started in this process, with the keys the input fields handle.
''' </summary>
<Collection("CommonCode")>
Public Class UncertainFieldsTests
    Implements IDisposable

    Private ReadOnly server As SoapServer
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "welletix-uncertain-" & Guid.NewGuid().ToString("N"))
    Private frm As RENVIVANContainer
    Private ReadOnly lstMessages As New List(Of String)
    Private WithEvents tmrDialogs As New Timer With {.Interval = 50, .Enabled = True}

    ''' <summary>Answers each message box No (OK where it has no No).</summary>
    Private Sub tmrDialogs_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrDialogs.Tick
        For Each dlg As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If dlg.GetType().Name = "MessageBoxForm" AndAlso dlg.Visible Then
                lstMessages.Add(CStr(dlg.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dlg)))
                Dim buttons = dlg.Controls.OfType(Of Button)()
                Dim btn As Button = If(buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = "No"), buttons.First())
                btn.PerformClick()
            End If
        Next
    End Sub

    Public Sub New()
        ' The engagement is verified outside the service center, and page 1 is back from data entry.
        Directory.CreateDirectory(folder)
        Dim seed As XDocument = XDocument.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "seed.xml"))
        seed.Root.Element("Engagement").@strInSPVerification = "N"
        seed.Root.Descendants("RENVIVANPage").First().@enmStatus = "ModfiedForDataEntry"
        seed.Save(Path.Combine(folder, "seed.xml"))
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = DirectCast(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        server = New SoapServer(New ServiceHandlers(Path.Combine(folder, "seed.xml"), folder))
        server.Start(port)
        Dim url As String = "http://localhost:" & port & "/"
        frm = CommonCode.OpenVerification("?EngId=1001&UserId=7&UserName=demo&UserDomain=DEMO&WSP=" & url & "&SPEGUID=u-1&Operation=E#|" & url & "|" & folder & "|U")
        frm.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        tmrDialogs.Stop()
        frm.blnSaved = True
        frm.Close()
        server.Stop()
        Directory.Delete(folder, True)
    End Sub

    ''' <summary>Lets the window's timers (the field's, the page change's) and the dialogs run.</summary>
    Private Shared Sub Wait()
        For i As Integer = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(30)
        Next
    End Sub

    ''' <summary>The page shown and the reference selected on it, as "page:ID"; the focused field holds the same one.</summary>
    Private Function Selected() As String
        Wait()
        Dim hl As UCSPVHighlight = frm.objSD.Controls.Find("PictureBox1", True)(0).Controls.OfType(Of UCSPVHighlight)().Single(Function(h) h.objHighlightLabel.BorderStyle = BorderStyle.FixedSingle)
        Assert.Same(hl.Tag, Focused().Parent.Tag)
        Return frm.SelectedPageIndex & ":" & CType(hl.Tag, PVPLibrary.RENVIVANReference).ID
    End Function

    ''' <summary>The control that has the focus: the text or list box of an input field.</summary>
    Private Function Focused() As Control
        Dim ctl As Control = frm
        While TypeOf ctl Is ContainerControl AndAlso CType(ctl, ContainerControl).ActiveControl IsNot Nothing
            ctl = CType(ctl, ContainerControl).ActiveControl
        End While
        Return ctl
    End Function

    ''' <summary>A key pressed in the focused field.</summary>
    Private Sub Press(ByVal key As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Focused(), {New KeyEventArgs(key)})
    End Sub

    ''' <summary>Tab, or Shift+Tab, in the focused field.</summary>
    Private Sub Tab(ByVal blnShift As Boolean)
        If blnShift Then Press(Keys.ShiftKey Or Keys.Shift)
        Dim fld As Control = Focused().Parent
        fld.GetType().GetMethod("ProcessTabKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(fld, {Not blnShift})
    End Sub

    <Fact>
    Public Sub FirstNextAndPreviousUncertainFieldsAcrossPages()
        ' At the start: the first uncertain field of page 1 (the payer's EIN; the name before it is certain).
        Assert.Equal("1:9002", Selected())
        ' Enter takes the value and goes to the next uncertain field, then to the next page that holds one.
        Press(Keys.Enter)
        Assert.Equal("1:9003", Selected())
        Press(Keys.Enter)
        Assert.Equal("2:9005", Selected())
        ' Shift+Tab: the previous field; Tab: the next.
        Tab(True)
        Assert.Equal("2:9004", Selected())
        Tab(False)
        Assert.Equal("2:9005", Selected())
        Press(Keys.Enter)
        Assert.Equal("3:9007", Selected())
        ' None left: the engagement is offered for submission.
        Assert.Empty(lstMessages)
        Press(Keys.Enter)
        Wait()
        Assert.Equal({"Are you sure you want to submit the engagement?"}, lstMessages)
    End Sub
End Class
