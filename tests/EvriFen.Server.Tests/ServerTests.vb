Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Web.Services.Protocols
Imports PVPLibrary
Imports StandInServer
Imports Xunit

''' <summary>
''' The jobs of the verification program against the SOAP stand-in server, through 004's wrappers as 003 calls
''' them (SetUrl pointed at the server). Each test starts its own server, seeded from seed.xml, on a free port.
''' </summary>
Public Class ServerTests
    Implements IDisposable

    ''' <summary>
    ''' The SPVerification and wizard calls in this class succeed with this fixed session string,
    ''' with no GUID read from the server.
    ''' </summary>
    Private Const Guid As String = "test-session"
    Private ReadOnly server As SoapServer
    Private ReadOnly url As String

    Public Sub New()
        ' Binding a listener to port 0 lets the operating system pick a free port, which the
        ' server then takes, as in LibraryCallsTests.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = DirectCast(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "standin-" & port)
        Dim seed As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "seed.xml")
        server = New SoapServer(New ServiceHandlers(seed, folder))
        server.Start(port)
        url = "http://localhost:" & port & "/"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Stop()
    End Sub

    Private Function Verification() As EvriFen.SPVerification
        Return New EvriFen.SPVerification With {.SetUrl = url}
    End Function

    <Fact>
    Public Sub PopulateEngagementReturnsTheSeededEngagementWithPagesAndReferences()
        ' The engagement comes back as typed objects whose pages, references and templates are
        ' arrays indexed from 0.
        Dim eng As Engagement = Verification().PopulateEngagement(Guid, 7, 1001)

        Assert.Equal(1001, eng.ID)
        Assert.Equal(7, eng.UserID)
        Assert.Equal(4, eng.arrRENVIVANPage.Length)
        Assert.Equal("1099-INT First Bank", eng.arrRENVIVANPage(1).PageName)
        Assert.Equal(4, eng.arrRENVIVANPage(1).arrRENVIVANReference.Length)
        Assert.Equal("1,250.75", eng.arrRENVIVANPage(1).arrRENVIVANReference(3).Value)
        Assert.Equal("2", eng.arrRENVIVANPage(1).arrRENVIVANReference(2).UnCertainChar)
        Assert.Equal(4, eng.arrSPVOCRTemplate.Length)
    End Sub

    <Fact>
    Public Sub SavedChangesComeBackFromTheNextPopulate()
        Dim ws As EvriFen.SPVerification = Verification()
        Dim eng As Engagement = ws.PopulateEngagement(Guid, 7, 1001)
        ' changed is the same object that is sent in eng, so its Operation after the save shows
        ' that the wrapper updated the sent references from the reply.
        Dim changed As RENVIVANReference = eng.arrRENVIVANPage(1).arrRENVIVANReference(3)
        changed.VerifiedValue = "1,205.75"
        changed.Operation = RENVIVANReference.OperationEnum.Modified
        ' After the reload, page 2 has two references and ID 9005 sits at index 1, which shows
        ' that the deleted reference was removed on the server.
        eng.arrRENVIVANPage(2).arrRENVIVANReference(1).Operation = RENVIVANReference.OperationEnum.Deleted
        ' Sent and answered though deleted, so the references after it still pair with their replies.
        eng.arrRENVIVANPage(1).arrRENVIVANReference(1).Operation = RENVIVANReference.OperationEnum.Deleted
        eng.arrRENVIVANPage(1).arrRENVIVANReference(1).DupOperation = RENVIVANReference.OperationEnum.eKeepOriginal
        ' A page without a reference array is sent, and synced, as one with none.
        eng.arrRENVIVANPage(3).arrRENVIVANReference = Nothing

        ' The save goes to the same wrapper instance, which later repopulates the engagement to
        ' read the changes back.
        Dim saved As Engagement = ws.SaveEngagement(Guid, eng, 7)

        ' The error description doubles as the assertion message, so a failed save shows the
        ' server's reason.
        Assert.True(String.IsNullOrEmpty(saved.ErrorDescription), saved.ErrorDescription)
        Assert.Equal(RENVIVANReference.OperationEnum.Unaffected, changed.Operation)
        ' The save reply carries all four templates, just as a populate does.
        Assert.Equal(4, saved.arrSPVOCRTemplate.Length)
        Dim again As Engagement = ws.PopulateEngagement(Guid, 7, 1001)
        Assert.Equal("1,205.75", again.arrRENVIVANPage(1).arrRENVIVANReference(3).VerifiedValue)
        Assert.Equal(2, again.arrRENVIVANPage(2).arrRENVIVANReference.Length)
        Assert.Equal(9005, again.arrRENVIVANPage(2).arrRENVIVANReference(1).ID)
    End Sub

    <Fact>
    Public Sub PopulateTemplateReturnsAllTemplatesOrTheOneAskedFor()
        ' Asking for template 0 returns all four templates, while a specific template ID returns
        ' only that template's entries, two here.
        Dim all() As SPVOCRTemplate = Verification().PopulateTemplate(Guid, 0)
        Dim one() As SPVOCRTemplate = Verification().PopulateTemplate(Guid, 13)

        Assert.Equal(4, all.Length)
        Assert.Equal(2, one.Length)
        Dim fields() As RENVIVANTemplateField = one(1).arrRENVIVANTemplate(1).arrRENVIVANTemplateField
        ' Skip(1).Take(3) picks fields 1 to 3 of template entry 1, which must arrive typed Amount,
        ' DateType and SSN in that order.
        Assert.Equal({RENVIVANTemplateField.DataTypeEnum.Amount, RENVIVANTemplateField.DataTypeEnum.DateType, RENVIVANTemplateField.DataTypeEnum.SSN},
                     fields.Skip(1).Take(3).Select(Function(f) f.DataType).ToArray())
    End Sub

    <Fact>
    Public Sub ProformaAndForeignTaxDataSetsArrive()
        Dim proforma As DataSet = Verification().GetProformaData(Guid, 1001)
        Dim foreignTax As DataSet = Verification().GetForeignTaxData(Guid)

        Assert.Equal(3, proforma.Tables.Count)
        ' The proforma DataSet has three tables, and the second one links rows to engagement pages
        ' by ID.
        Assert.Equal(501, proforma.Tables(1).Rows(0)("EngagementPageID"))
        Assert.Equal("DIV_FTP", foreignTax.Tables(0).Rows(0)(0))
        Assert.Equal(0, foreignTax.Tables(0).Rows(0)(1))
    End Sub

    <Fact>
    Public Sub GetImageReturnsThePageOrItsThumbnail()
        Dim page As Image = Verification().GetImage(Guid, 1001, 502, False)
        Dim thumb As Image = Verification().GetImage(Guid, 1001, 502, True)

        ' The thumbnail is one fifth of the page in each dimension: 850 × 1100 becomes 170 × 220.
        Assert.Equal(New Size(850, 1100), page.Size)
        Assert.Equal(New Size(170, 220), thumb.Size)
    End Sub

    <Fact>
    Public Sub AnUnknownEngagementIsAFaultTheWrapperRethrows()
        ' SPVerification passes server faults on as SoapException, unlike DORLEVIKMainSupport,
        ' which shows a dialog and returns Nothing. The fault message names the unknown ID.
        Dim ex = Assert.Throws(Of SoapException)(Sub() Verification().PopulateEngagement(Guid, 7, 999))
        Assert.Contains("999", ex.Message)
        ' An unknown page ID in a known engagement faults in the same way.
        Assert.Throws(Of SoapException)(Sub() Verification().GetImage(Guid, 1001, 999, False))
    End Sub

    <Fact>
    Public Sub WizardGetsMuniBondDataTaxExemptCodesAndImages()
        Dim wizard As New EvriFen.SPVerificationWizard With {.SetUrl = url}

        Dim master As DataSet = wizard.GetMuniBondMasterData(Guid, 1001)
        Dim codes As DataSet = wizard.GetTaxExemptMuniCodes(Guid, 1001)
        Dim page As Image = wizard.GetImage(Guid, 1001, 503, False)

        ' The table is looked up by name, so a renamed table would make this lookup return
        ' Nothing.
        Assert.Equal(2, master.Tables("MuniBondState").Rows.Count)
        Assert.Equal(4, codes.Tables(1).Rows(0)("TaxexemptOption"))
        Assert.Equal("DIV_EXEMPT", codes.Tables(0).Rows(0)("FaxDWPcodeAmt"))
        Assert.Equal(850, page.Width)
    End Sub

    <Fact>
    Public Sub GetFaxFormFieldNameListsTheFieldsOfTheFaxForm()
        Dim main As New EvriFen.DORLEVIKMainSupport With {.SetUrl = url, .Guid = Guid}

        ' Tables(name) returns Nothing when no table has that name, so a missing table fails at
        ' the row access.
        Dim names As DataTable = main.GetFaxFormFieldName(1001, 101, 2011).Tables("FaxFormFieldName")

        ' The field codes arrive in seeded order, and the third code carries the display name
        ' checked next.
        Assert.Equal({"INT_PAYER", "INT_EIN", "INT_AMT", "INT_ACCT"}, names.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("FaxDWPCode"))).ToArray())
        Assert.Equal("Interest income", names.Rows(2)("FaxFieldName"))
    End Sub

    <Fact>
    Public Sub AnUnknownSoapActionIsAnsweredWithAFault()
        ' A raw HTTP request bypasses the wrappers, so the server receives an action that no
        ' handler knows.
        Dim request As HttpWebRequest = DirectCast(WebRequest.Create(url & "RENVIVANService.asmx"), HttpWebRequest)
        request.Method = "POST"
        request.ContentType = "text/xml; charset=utf-8"
        ' SOAP 1.1 sends the SOAPAction header as a quoted string, hence the doubled quotes.
        request.Headers("SOAPAction") = """http://tempuri.org/NoSuchMethod"""
        Dim body() As Byte = System.Text.Encoding.UTF8.GetBytes("<soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body><NoSuchMethod xmlns=""http://tempuri.org/"" /></soap:Body></soap:Envelope>")
        Using stream As Stream = request.GetRequestStream()
            stream.Write(body, 0, body.Length)
        End Using

        ' HttpWebRequest throws WebException for a 500 response, but the response can still be
        ' read through ex.Response.
        Dim ex = Assert.Throws(Of WebException)(Function() request.GetResponse())
        Dim response As HttpWebResponse = DirectCast(ex.Response, HttpWebResponse)
        Assert.Equal(HttpStatusCode.InternalServerError, response.StatusCode)
        Using reader As New StreamReader(response.GetResponseStream())
            Dim text As String = reader.ReadToEnd()
            ' The soap:Client faultcode places the error on the request, and the fault text names
            ' the unknown method.
            Assert.Contains("<faultcode>soap:Client</faultcode>", text)
            Assert.Contains("NoSuchMethod", text)
        End Using
    End Sub
End Class
