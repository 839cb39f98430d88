Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Xml.Linq
Imports StandInServer
Imports WELLETIX
Imports Xunit

''' <summary>
''' The verification window's load of an engagement from the SOAP stand-in server, started in this process on a
''' free port.
''' </summary>
<Collection("CommonCode")>
Public Class LoadTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own server and port, and
    ''' Dispose stops the server afterwards.
    ''' </summary>
    Private ReadOnly server As SoapServer
    Private ReadOnly url As String

    Public Sub New()
        ' Port 0 lets the system choose a free loopback port. The probe is stopped at once so the
        ' server can bind that port, and the port also names the temp folder, keeping each run's
        ' files apart.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = DirectCast(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "welletix-standin-" & port)
        Directory.CreateDirectory(folder)
        ' The server is given the seed rewritten by WindowSeed, not the seed.xml from the output
        ' folder.
        server = New SoapServer(New ServiceHandlers(WindowSeed(folder), folder))
        server.Start(port)
        url = "http://localhost:" & port & "/"
    End Sub

    ''' <summary>
    ''' The server's seed with the template fields' rule types, which the drop-downs read as numbers (the seed
    ''' leaves them empty).
    ''' </summary>
    Private Shared Function WindowSeed(ByVal folder As String) As String
        ' Every RENVIVANTemplateField gets strRuleType1 to strRuleType10. "0" is written only
        ' where the attribute is absent, and existing values are kept. The result is saved into
        ' the test folder and its path returned, so the original file is left untouched.
        Dim seed As XDocument = XDocument.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "seed.xml"))
        For Each fld As XElement In seed.Descendants("RENVIVANTemplateField")
            For i As Integer = 1 To 10
                If fld.Attribute("strRuleType" & i) Is Nothing Then fld.SetAttributeValue("strRuleType" & i, "0")
            Next
        Next
        Dim file As String = Path.Combine(folder, "seed.xml")
        seed.Save(file)
        Return file
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Stop()
    End Sub

    ''' <summary>
    ''' UCSPVTextBox and UCSPVDropDown count as one field each and are not searched further. Any
    ''' other control is a container whose children are counted recursively.
    ''' </summary>
    Private Shared Function FieldControls(ByVal ctl As Control) As Integer
        Dim intCount As Integer = 0
        For Each child As Control In ctl.Controls
            If TypeOf child Is UCSPVTextBox OrElse TypeOf child Is UCSPVDropDown Then intCount += 1 Else intCount += FieldControls(child)
        Next
        Return intCount
    End Function

    ''' <summary>
    ''' A depth-first search in control order that returns the first drop-down, or Nothing if there
    ''' is none.
    ''' </summary>
    Private Shared Function FirstDropDown(ByVal ctl As Control) As UCSPVDropDown
        For Each child As Control In ctl.Controls
            If TypeOf child Is UCSPVDropDown Then Return child
            Dim found As UCSPVDropDown = FirstDropDown(child)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub LoadFillsTheEngagementAndBuildsThePagesControls()
        ' The launch string carries the engagement, the user, the server URL (WSP), a GUID and the
        ' operation. After it, the shared fields in CommonCode (objRENVIVAN, intEngagementID,
        ' strClientNumber) are checked.
        Dim frm As RENVIVANContainer = CommonCode.OpenVerification("?EngId=1001&UserId=7&UserName=demo&UserDomain=DEMO&WSP=" & url & "&SPEGUID=t-1&Operation=E")
        Try
            frm.Show()
            Assert.NotNull(CommonCode.objRENVIVAN.objEngagement)
            Assert.Equal(1001, CommonCode.objRENVIVAN.objEngagement.ID)
            Assert.Equal(7, CommonCode.objRENVIVAN.objEngagement.UserID)
            ' Length counts the array's slots; in these tests pages are addressed from index 1, as
            ' SourceDocCurPageIndex shows.
            Assert.Equal(4, CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage.Length)
            Assert.Equal(1001, CommonCode.intEngagementID)
            Assert.Equal("C-1001", CommonCode.strClientNumber)
            ' The first page is on screen with its template's input form.
            Assert.Equal(1, frm.objSD.SourceDocCurPageIndex)
            Assert.Equal(11, frm.SelectedOCRTemplate.ID)
            Assert.Equal(4, FieldControls(frm.objIF))
            ' The payer field shows its reference's verified value.
            Dim payer As UCSPVDropDown = FirstDropDown(frm.objIF)
            ' The drop-down's Tag holds the reference it edits, and its first child shows that
            ' reference's verified value.
            Assert.Equal(9001, CType(payer.Tag, PVPLibrary.RENVIVANReference).ID)
            Assert.Equal("First Bank", payer.Controls(0).Text)
            ' Closing afterwards leaves the loading screen closed.
            Assert.Null(CommonCode.frmGIF)
        Finally
            ' Runs whether or not an assertion failed; the form is flagged as saved before Close.
            frm.blnSaved = True
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ComparisonRulesReadTheFieldsOfTheSamePage()
        ' The container is built directly, not through OpenVerification. It is installed as
        ' CommonCode.objRENVIVAN so EvaluateFormula reads this engagement, which is loaded
        ' straight from the server.
        Dim frm As New RENVIVANContainer
        Try
            CommonCode.objRENVIVAN = frm
            frm.objEngagement = New EvriFen.SPVerification With {.SetUrl = url}.PopulateEngagement("t-2", 7, 1001)
            ' Reference 3 of page 1 is set to a grouped value; the comparisons below still read it
            ' as 1250.75.
            frm.objEngagement.arrRENVIVANPage(1).arrRENVIVANReference(3).VerifiedValue = "1,250.75"
            Dim objFormula As New EvaluateFormula
            ' ParseFormula1 answers as a string. 1250.75 > 1000 gives "1" and 1250.75 > 2000 gives
            ' "0", with page 1 passed as the page whose fields are read.
            Assert.Equal("1", objFormula.ParseFormula1("{INT_AMT} > 1000", 1, 501))
            Assert.Equal("0", objFormula.ParseFormula1("{INT_AMT} > 2000", 1, 501))
            ' A field of another page counts as empty.
            Assert.Equal("0", objFormula.ParseFormula1("{W2_WAGES} > 0", 1, 501))
            ' A comparison with no right-hand side gives "2" rather than "1" or "0".
            Assert.Equal("2", objFormula.ParseFormula1("{INT_AMT} >", 1, 501))
        Finally
            frm.Dispose()
        End Try
    End Sub
End Class
