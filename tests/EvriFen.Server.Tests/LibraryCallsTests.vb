Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports PVPLibrary
Imports StandInServer
Imports Xunit

' The wrappers keep their URL, cookie and error flags in shared fields: the test classes take turns.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' 004's library wrappers (DORLEVIKMainSupport, SPVerificationWizard, SPImgMainSupport) called per group as
''' a caller would, against the SOAP stand-in server; each test starts its own server on a free port, and
''' the session GUID sent is the one that server hands out.
''' </summary>
Public Class LibraryCallsTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so every test gets its own server,
    ''' freshly seeded from seed.xml.
    ''' </summary>
    Private ReadOnly server As SoapServer
    Private ReadOnly url As String
    ''' <summary>
    ''' This is the GUID issued by this server's handlers. Tests send it wherever a call takes a
    ''' session, and send a "not-" prefixed copy when they expect a refusal.
    ''' </summary>
    Private ReadOnly session As String

    ''' <summary>
    ''' Stands in for the caller's loading form, which PopulateEngagement hides and shows late-bound.
    ''' </summary>
    Public Class LoadingForm
        ''' <summary>
        ''' The counters let tests check how often the wrapper hid and showed this form. Two error
        ''' dialogs with one retry give Hidden = 2 and Shown = 1.
        ''' </summary>
        Public Hidden, Shown As Integer
        Public Sub hide()
            Hidden += 1
        End Sub
        Public Sub show()
            Shown += 1
        End Sub
    End Class

    Public Sub New()
        ' Binding to port 0 lets the operating system choose a free port. The probe is stopped at
        ' once so that the server can listen on that port.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = DirectCast(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        ' The handlers read seed.xml from the test output folder and keep their working files
        ' under a temp folder named after the port.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "standin-" & port)
        server = New SoapServer(New ServiceHandlers(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "seed.xml"), folder))
        server.Start(port)
        ' The base URL ends in a slash, so tests append service file names such as
        ' spdatabaseservice.asmx directly.
        url = "http://localhost:" & port & "/"
        ' The session is read only after Start, from the handlers the server is running.
        session = server.Services.SessionGuid
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Stop()
    End Sub

    Private Function MainSupport() As EvriFen.DORLEVIKMainSupport
        ' Each call returns a new wrapper that already points at this test's server and carries
        ' the handed-out session.
        Return New EvriFen.DORLEVIKMainSupport With {.SetUrl = url, .Guid = session}
    End Function

    ''' <summary>
    ''' Runs the call while a timer answers each error dialog that opens with the next of the buttons
    ''' given (the last one again once they run out); returns the message each dialog showed.
    ''' </summary>
    Private Function AnswerDialogs(ByVal work As Action, ByVal ParamArray buttons() As String) As List(Of String)
        ' The dialog messages are collected in the order the dialogs appeared, and their count
        ' decides which button answers the next one.
        Dim seen As New List(Of String)
        ' A Windows Forms timer ticks on this thread's message loop, so it runs only while work()
        ' is pumping messages, for example inside a modal dialog.
        Dim tmr As New Timer With {.Interval = 200}
        AddHandler tmr.Tick, Sub()
                                 For Each frm As Form In Application.OpenForms
                                     ' Only a visible ErrorDisplay is answered, so a form that is
                                     ' still listed but hidden is not read or clicked again.
                                     If TypeOf frm Is EvriFen.ErrorDisplay AndAlso frm.Visible Then
                                         seen.Add(frm.Controls.Find("errMsg", True)(0).Text)
                                         ' The button index is Math.Min(count, length) - 1. With
                                         ' {"btnRetry", "BtnCancel"}, dialog 1 gets btnRetry, and
                                         ' dialog 2 and any later dialog get BtnCancel.
                                         CType(frm.Controls.Find(buttons(Math.Min(seen.Count, buttons.Length) - 1), True)(0), Button).PerformClick()
                                         ' One dialog is handled per tick, and the loop stops
                                         ' before a click can change OpenForms under the
                                         ' enumeration.
                                         Exit For
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        Try
            work()
        Finally
            tmr.Dispose()
        End Try
        Return seen
    End Function

    <Fact>
    Public Sub SessionChecksAcceptTheGuidTheServerHandedOut()
        ' The engagement is loaded first so that CheckAuthentication receives one that the server
        ' actually returned.
        Dim eng As Engagement = MainSupport().PopulateEngagement(New LoadingForm(), 1001)
        Dim proxy As New EvriFen.development.SPDatabaseService With {.Url = url & "spdatabaseservice.asmx"}

        ' Three separate paths (wrapper check, database proxy and image manager) must all accept
        ' the same handed-out GUID.
        Assert.True(MainSupport().CheckAuthentication(SPErrorObject.TypeofError.InvalidSession, eng))
        Assert.True(proxy.CompareGUID(session))
        Assert.True(New EvriFen.SPImgMainSupport With {.SetUrl = url}.SetImageManagerSession(session))
    End Sub

    <Fact>
    Public Sub AWrongGuidIsRefused()
        Dim main As New EvriFen.DORLEVIKMainSupport With {.SetUrl = url, .Guid = "not-" & session, .EngagementID = 1001, .DomainID = 1, .UserID = 7}
        Dim proxy As New EvriFen.development.SPDatabaseService With {.Url = url & "spdatabaseservice.asmx"}

        ' Each path refuses a GUID that differs from the handed-out one by returning False rather
        ' than throwing.
        Assert.False(main.CheckAuthentication(SPErrorObject.TypeofError.InvalidSession))
        Assert.False(proxy.CompareGUID("not-" & session))
        Assert.False(New EvriFen.SPImgMainSupport With {.SetUrl = url}.SetImageManagerSession("not-" & session))
    End Sub

    <Fact>
    Public Sub SavedRatingsComeBack()
        Dim main As EvriFen.DORLEVIKMainSupport = MainSupport()

        ' All three saves report True. Only the values from SaveRatingData come back through
        ' GetRatingData.
        Assert.True(main.SaveRatingData(1001, 2, 5, 7))
        Assert.True(main.SaveRating(1001, "Clear scans", 4, False))
        Assert.True(main.SaveItemisedRatingData(session, New ArrayList From {"1|4", "2|3"}))

        ' The saved values 2, 5 and 7 come back joined as "2,5,7". An engagement with no ratings
        ' gives an empty string, not Nothing.
        Assert.Equal("2,5,7", main.GetRatingData(1001))
        Assert.Equal("", main.GetRatingData(1002))
    End Sub

    <Fact>
    Public Sub LeadSheetVariancesAreSavedBatchedDeletedAndRead()
        Dim main As EvriFen.DORLEVIKMainSupport = MainSupport()
        ' Saving the same sheet, row, column and range again returns the first ID, so the second
        ' value is stored under the existing variance rather than as a new one.
        Dim id As Integer = main.SaveVariance2007(1001, "Sheet1", "4", "C", "120.50", 7, "C4")
        Assert.Equal(id, main.SaveVariance2007(1001, "Sheet1", "4", "C", "99.00", 7, "C4"))

        ' Clone copies only the schema, so the batch rows take exactly the columns the server
        ' returned. An ID of 0 marks each row as new.
        Dim batch As DataTable = main.GetVariances2007(1001).Tables(0).Clone()
        batch.Rows.Add(0, "Sheet1", "5", "C", "10.00", 7, "C5")
        batch.Rows.Add(0, "Sheet2", "1", "A", "3.25", 8, "A1")
        Dim saved As WSReturn = main.SaveBatchVariance2007(batch, 1001)
        ' The reply holds three rows: the variance saved earlier plus the two batched ones.
        Assert.Equal(3, saved.DatasetObject.Tables(0).Rows.Count)

        ' The delete reports one row affected. The two batched variances remain, in the order they
        ' were sent.
        Assert.Equal(1, main.DeleteVariance2007(id, 1001, "Sheet1", "4", "C", "C4"))
        Dim left As DataTable = main.GetVariances2007(1001).Tables(0)
        Assert.Equal({"C5", "A1"}, left.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("CurrentRange"))).ToArray())
        Assert.Equal("3.25", left.Rows(1)("Value"))
        ' The result 2 matches the two variances left after the delete.
        Assert.Equal(2, main.UpdateDiffVarianceData(1001, 0))
    End Sub

    <Fact>
    Public Sub AFormAddedAndEditedIsAmongTheTaxSoftwareFormsOfItsType()
        Dim main As EvriFen.DORLEVIKMainSupport = MainSupport()

        ' The new form's EngagementFormID is read from the first row of the returned DataSet. The
        ' edit answers that same ID as a string.
        Dim added As DataSet = main.AddNewFormSave_1(1001, 7, 2, 0, "Payer", "First Bank", "10101", "", "", "", "", "", "", "", "0", 1, 55, 3, 0)
        Dim id As Integer = CInt(added.Tables(0).Rows(0)("EngagementFormID"))
        Assert.Equal(CStr(id), main.EditNewFormSave_1(1001, 7, 2, 4, id, "10101", "", "", "Payer", "First Bank NA", "", "", "", "", "", "", "", 55))

        Dim forms As WSReturn = main.GetTaxSoftwareForms(1001, 1)
        ' Server errors set ErrorOccured and are not thrown, so the flag is checked before the
        ' rows are trusted.
        Assert.False(main.ErrorOccured)
        Assert.Equal("First Bank NA", forms.DatasetObject.Tables(0).Rows(0)("IdentifierValue"))
        Assert.Equal(55, forms.DatasetObject.Tables(0).Rows(0)("TaxFormID"))
        Assert.Equal(0, main.GetTaxSoftwareForms(1001, 2).DatasetObject.Tables(0).Rows.Count)
    End Sub

    <Fact>
    Public Sub AnExportIsWrittenAndReadBackThroughEachExportCall()
        Dim main As EvriFen.DORLEVIKMainSupport = MainSupport()
        ' The two path lookups take their first two arguments in opposite orders (1, 2 and 2, 1),
        ' yet both name the same export path.
        Assert.Equal("exports/gosystem/2011", main.GetPathOfExport(1, 2, 2011).Tables(0).Rows.Cast(Of DataRow).Single()("ExportPath"))
        Assert.Equal("exports/gosystem/2011", main.GetExportPath(2, 1, 2011).Tables(0).Rows(0)("ExportPath"))
        Assert.Equal("exports/gosystem/2011/in", main.GetExportFilePaths(1, 2, 2011, 1).Tables(0).Rows.Cast(Of DataRow).Single()("FilePath"))
        Assert.Equal("GS-2011-000417", main.GetControlNumber(1001).Tables(0).Rows(0)("ControlNumber"))
        ' No export has been written yet, so the validity check fails until startExp runs.
        Assert.False(main.blnCheckValidExport_Pro(1001))

        ' startExp writes SAMPLE2011.xml for the engagement. Every read call that follows depends
        ' on it.
        main.startExp(1001, "SAMPLE2011.xml")

        Assert.True(main.blnCheckValidExport_Pro(1001))
        Assert.Contains("<Field FaxDWPCode=""INT_AMT"" Value=""1,250.75"" />", main.GetFile("SAMPLE2011.xml", 1001))
        ' The export comes back as bytes whose XML root is Export, and GetLacIDFile returns the
        ' identical bytes.
        Dim bytes() As Byte = main.XmlGetExportFile(session, 1001, "SAMPLE2011.xml")
        Assert.Equal("Export", Xml.Linq.XElement.Load(New MemoryStream(bytes)).Name.LocalName)
        Assert.Equal(bytes, main.GetLacIDFile("SAMPLE2011.xml", 1001))
        ' The export is split into 12 rows of code/value pairs, the first being INT_PAYER with its
        ' payer name.
        Dim rows()() As Object = main.GetAllUltraExportFile(session, 1001, "SAMPLE2011.xml")
        Assert.Equal(12, rows.Length)
        Assert.Equal(New Object() {"INT_PAYER", "First Bank"}, rows(0))
        Dim proxy As New EvriFen.development.SPDatabaseService With {.Url = url & "spdatabaseservice.asmx"}
        ' TransferAxFile answers the size of the file, which equals the byte count read above.
        Assert.Equal(bytes.Length, proxy.TransferAxFile(session, "SAMPLE2011.xml", 1001))
        ' Nothing is kept for skip data, so the answer is a DataSet with no tables.
        Assert.Equal(0, main.GetExportSkipData(1001).Tables.Count)
    End Sub

    <Fact>
    Public Sub EngagementPagesAndTheOcrCalculationLoad()
        Dim main As EvriFen.DORLEVIKMainSupport = MainSupport()
        Dim loading As New LoadingForm()

        Dim eng As Engagement = main.PopulateEngagement(loading, 1001)
        Dim pages As Engagement = main.PopulatePages(1001)

        Assert.False(main.ErrorOccured)
        ' A successful load never hides the loading form; the wrapper hides it only around error
        ' dialogs, as the failing-load test counts.
        Assert.Equal(0, loading.Hidden)
        Assert.Equal(4, eng.arrSPVOCRTemplate.Length)
        Assert.Equal("W-2 Employer Inc", eng.arrRENVIVANPage(3).PageName)
        Assert.Equal("12-3456789", pages.arrRENVIVANPage(1).arrRENVIVANReference(2).Value)
        ' CalculateOCR returns an engagement with the same four pages that PopulateEngagement
        ' loaded.
        Assert.Equal(4, main.CalculateOCR(1001).arrRENVIVANPage.Length)
    End Sub

    <Fact>
    Public Sub AFailingEngagementLoadRetriesAndShowsTheErrorUntilCancelled()
        Dim main As EvriFen.DORLEVIKMainSupport = MainSupport()
        Dim loading As New LoadingForm()
        Dim eng As Engagement = Nothing

        ' Engagement 999 is not seeded, so every attempt fails. The trace is: dialog 1 hides the
        ' form, Retry shows it and tries again, and dialog 2 hides it and Cancel stops. The result
        ' is Hidden 2, Shown 1 and the result Nothing.
        Dim seen As List(Of String) = AnswerDialogs(Sub() eng = main.PopulateEngagement(loading, 999), "btnRetry", "BtnCancel")

        Assert.Null(eng)
        Assert.Equal(2, seen.Count)
        Assert.Contains("Engagement 999 does not exist", seen(0))
        Assert.Equal(2, loading.Hidden)
        Assert.Equal(1, loading.Shown)
        Assert.True(main.ErrorOccured)
        Assert.True(main.Cancel)
    End Sub

    <Fact>
    Public Sub AServerFaultShowsTheErrorDialogAndLogsIt()
        Dim main As EvriFen.DORLEVIKMainSupport = MainSupport()
        ' forms starts as a real object, so the Null assertion proves the failing call assigned
        ' Nothing.
        Dim forms As WSReturn = New WSReturn()

        ' A single Cancel answers the one dialog the fault raises.
        Dim seen As List(Of String) = AnswerDialogs(Sub() forms = main.GetTaxSoftwareForms(998, 1), "BtnCancel")

        Assert.Null(forms)
        Assert.True(main.ErrorOccured)
        Assert.Contains("Engagement 998 does not exist", Assert.Single(seen))
        ' The fault message is also appended to ServerError.txt in the test output folder.
        Assert.Contains("Engagement 998 does not exist", File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ServerError.txt")))
    End Sub

    <Fact>
    Public Sub AnUploadedFileGetsPagesAndGoesIntoTheBinder()
        Dim main As EvriFen.DORLEVIKMainSupport = MainSupport()
        main.UploadFile(session, 1001, "scan's.pdf", New Byte() {1, 2, 3}, True)
        main.UploadFile(session, 1001, "scan's.pdf", New Byte() {4, 5}, False)

        ' Pages are created only for a file that was uploaded under that name; other.pdf gives
        ' Nothing.
        Assert.NotNull(main.CreatePagesAndThumbnail(session, New DocumentInfo("scan's.pdf"), "pdf", 1001, "DEMO", 1))
        Assert.Null(main.CreatePagesAndThumbnail(session, New DocumentInfo("other.pdf"), "pdf", 1001, "DEMO", 1))
        ' The binder update records five pages, which GetNoofPages then reports as the binder's
        ' only row.
        Assert.True(main.UpdateBinderfileDetails(session, 1001, "scan's.pdf", 5, 1, 2, 0))
        Dim binder As DataRow = main.GetNoofPages(session, 1001).Tables(0).Rows.Cast(Of DataRow).Single()
        Assert.Equal("scan's.pdf", binder("FileName"))
        Assert.Equal(5, binder("NoOfPages"))

        ' The calls that have nothing kept answer their empty values.
        Assert.Equal("", main.AddImagesValidity(session, 1001, 1))
        Assert.False(main.TotalPagesAddedBinder(session, 1001, 5))
        Assert.Equal(0, main.GetPublicationData(session, 1001).Tables.Count)
        Assert.Equal("", main.UpdateFile(session, 1001, 7, "Y", "scan's.pdf", "Y", "", False, 0))
        ' SubmitEngagement, ResubmitProcess and AddWorksheet return nothing. The test needs only
        ' that they complete without an exception.
        main.SubmitEngagement(session, 1001, "N", "N", "Y", 7, 1, False)
        Assert.Equal("", main.CheckJobsStatus(session, 1001))
        Assert.Equal("", main.CheckResubmitValidity(session, 1001, True))
        Assert.Equal(0, main.GetProcessedby(session, 1001).Tables.Count)
        main.ResubmitProcess(session, "N", 1001, "N", True, "", 7)
        main.AddWorksheet(1001, "book.xlsx", {"Sheet1"})
    End Sub

    <Fact>
    Public Sub TheWizardKeepsItsStepsAndTheFormsItAddsEditsAndDeletes()
        Dim wizard As New EvriFen.SPVerificationWizard With {.SetUrl = url}
        ' The four update calls below take the step count for engagement 1001 from 0 to 4.
        Dim checker As Class1040ScanChecker = wizard.GetData(session, 1001)
        Assert.Equal(0, wizard.CheckSteps(session, 1001))
        checker = wizard.UpdateVerifiedItem(session, checker)
        checker = wizard.UpdateCorrectedItem(session, checker)
        checker = wizard.UpdateParentAssociationItem_2011(session, checker, False)
        checker = wizard.UpdateDuplicateItem(session, wizard.GetDuplicateData(session, 1001))
        Assert.NotNull(checker)
        Assert.Equal(4, wizard.CheckSteps(session, 1001))

        Dim added As DataSet = wizard.UpdateEngFormAdd(session, 1001, 0, 1, 56, 2, 7, 3, 0, "Payer", "Fund Co", "10201", "", "", "", "", "", "", "")
        Dim id As Integer = CInt(added.Tables(0).Rows(0)("EngagementFormID"))
        ' Looking up the form by the same engagement and type keys used to add it finds the new
        ' ID.
        Assert.Equal(id, wizard.GetEngFormAdd(session, 1001, 0, 1, 56).Tables(0).Rows(0)("EngagementFormID"))
        Assert.Equal("", wizard.UpdateEngFormEdit(session, 1001, id, "1099-DIV", "DIV_ORD=830.10", 7))
        Assert.Equal("1099-DIV", wizard.GetEngFormEdit(session, 1001, id).Tables(0).Rows(0)("FormName"))
        Assert.Equal(1, wizard.GetTaxSoftwareForms(session, 1001, 1).Tables(0).Rows.Count)
        ' A successful delete answers an empty string. Deleting the same ID again answers a
        ' message containing "has no form", and the type-1 list is empty again.
        Assert.Equal("", wizard.DeleteEngForm(session, 1001, id))
        Assert.Contains("has no form", wizard.DeleteEngForm(session, 1001, id))
        Assert.Equal(0, wizard.GetTaxSoftwareForms(session, 1001, 1).Tables(0).Rows.Count)
    End Sub

    <Fact>
    Public Sub TheImageManagerGetsItsSessionDomainAndEngagementImages()
        Dim images As New EvriFen.SPImgMainSupport With {.SetUrl = url, .Guid = session}

        Assert.True(images.SetImageManagerSession(session))
        ' Only the result types are checked here; GetEngInfoByte must also return at least one
        ' byte.
        Assert.IsType(Of ImageManagerClass.Domaininfo)(images.GetDomainInfo({"DEMO", "1001"}))
        Assert.IsType(Of ImageManagerClass.EngInfo)(images.GetEngInfo(New ImageManagerClass.EngInfo()))
        Assert.NotEmpty(images.GetEngInfoByte(New ImageManagerClass.EngInfo()))
    End Sub
End Class
