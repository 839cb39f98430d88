Imports Add_Ins_Helper
Imports Xunit

''' <summary>
''' The add-in's calls through AddInsSupport.GetInstance, logged in as frmLogin leaves it: the user name and the
''' encrypted password it saved (TemplateDesignerData.UserName/Password) travel as HTTP Basic.
''' </summary>
<Collection("StandIn")>
Public Class AddInsTests
    Private objSupport As AddInsSupport

    Public Sub New(ByVal objFixture As StandInFixture)
        ' The login's account, user and domain are copied into the shared TemplateDesignerData
        ' fields that the calls below read, and the password is stored as Marshalling.Encrypt(…,
        ' 0) produces it.
        Dim objAuth As Authentication = New Userhelper().LoginAuthentication("admin@demo.example", "Admin#2015")
        TemplateDesignerData.UserName = "admin@demo.example"
        TemplateDesignerData.Password = New Marshalling().Encrypt("Admin#2015", 0)
        TemplateDesignerData.intAccountid = objAuth.AccountID
        TemplateDesignerData.strEmailDomain = objAuth.EmailDomain
        TemplateDesignerData.intUserID = objAuth.UserID
        ' This runs for every fact; GetInstance keeps its proxy in a static field, the one reset
        ' by reflection further down.
        objSupport = AddInsSupport.GetInstance(JaldaTro.ApplicationSettings.LoadWSUrl())
    End Sub

    <Fact>
    Public Sub TaxYearsAndFormsComeFromTheServer()
        Dim dtYears As DataTable = objSupport.GetTaxYear(TemplateDesignerData.intAccountid).Tables(0)
        Assert.Equal(2, dtYears.Rows.Count)
        ' Rows(1) is the second of the two tax years returned.
        Dim dsForms As DataSet = objSupport.PopulateForms(dtYears.Rows(1)("TaxYear"), TemplateDesignerData.intAccountid)
        Assert.Equal(4, dsForms.Tables.Count)
        ' ToTable(True, …) keeps distinct FaxFormID and FAXFORMNAME pairs, so the forms are
        ' counted once each however many rows each has.
        Assert.Equal(2, dsForms.Tables(0).DefaultView.ToTable(True, "FaxFormID", "FAXFORMNAME").Rows.Count)
        ' Current-year codes (.CY) come in table 0 and prior-year codes (.PY) in table 1.
        Assert.Single(dsForms.Tables(0).Select("faxdwpcodeyear='W2.001.CY'"))
        Assert.Single(dsForms.Tables(1).Select("faxdwpcodeyear='W2.001.PY'"))
        Assert.Single(dsForms.Tables(2).Rows)
    End Sub

    ''' <summary>
    ''' Upload as the ribbon does it (UploadBytes, then the groups, then the design), read back as Refresh reads it.
    ''' </summary>
    <Fact>
    Public Sub UploadedTemplateDesignIsReadBack()
        Dim arrWorkbook() As Byte = Text.Encoding.UTF8.GetBytes("workbook bytes")
        ' A new GUID each run keeps this name apart from earlier uploads, so finding it in the
        ' template list proves this upload.
        Dim strName As String = "Upload " & Guid.NewGuid().ToString("N") & ".xlsx"
        ' The returned value is the new template's ID, and every later save and read is keyed on
        ' it.
        Dim intTemplateID As Integer = objSupport.UploadBytes(TemplateDesignerData.intAccountid, arrWorkbook, strName, 1, 2, "S"c, "Y"c, "Y"c, "jdoe", TemplateDesignerData.intUserID)
        Assert.True(intTemplateID > 0)
        Assert.Contains(strName, objSupport.PopulateTemplateData().Tables(0).Rows.Cast(Of DataRow)().Select(Function(r) r("TemplateName").ToString()))

        Dim objGroup As New RepeatableGroup()
        objGroup.RepeatableName = "Wages"
        objGroup.SheetName = "Sheet1"
        objGroup.Range = "B10:C12"
        objGroup.Orientation = "VA"
        objGroup.FaxFormID = "10"
        Dim objDesign As New TemplateDesignerData()
        ' The server saves the groups for the template and returns them with their IDs.
        ' ReturnRepeatableGroupid then finds the ID by the cell B11 lying in B10:C12 on Sheet1.
        Dim dsGroups As DataSet = objSupport.SaveGetRepatableGroupData(objDesign.GetDataSetNative(New List(Of RepeatableGroup) From {objGroup}), intTemplateID)
        Dim intGroupID As Integer = New ValidateReptableGroup().ReturnRepeatableGroupid("B11", dsGroups, "Sheet1")
        Assert.True(intGroupID > 0)

        objDesign.AddTemplateDesignerData("B11", 11, 2, "LB(""W2.001.CY"")", "LB(""W2.001.CY"")", intGroupID, "Sheet1", "", "16777215")
        ' The formula sits in D11 (row 11, column 4) and is tied to the field cell B11 (row 11,
        ' column 2) and to the same group.
        objDesign.AddFormulaData("=B11*2", "D11", 11, 4, "Sheet1", 1, "B11", 11, 2, "LB(""W2.001.CY"")", intGroupID, "Sheet1", intGroupID, "", "", "", "")
        objDesign.AddCommentData("B11", 11, 2, "Sheet1", "wages", intGroupID)
        ' The cell, formula and comment entries collected above go in one dataset.
        objSupport.SaveTemplateDesign(intTemplateID, objDesign.GetTemplateDesignerDataset())

        ' The read-back tables come in this order: cells, groups, formulas, formula cells and
        ' comments.
        Dim dsSaved As DataSet = objSupport.GetTemplateDesignData(intTemplateID, 1)
        Dim drCell As DataRow = dsSaved.Tables(0).Rows.Cast(Of DataRow).Single()
        Assert.Equal("LB(""W2.001.CY"")", drCell("CellData"))
        ' The cell was given no form ID, so 10 can only match its group's FaxFormID "10".
        Assert.Equal(10, drCell("FaxFormSetID"))
        Assert.Equal(intGroupID, drCell("RepeatableGroupid"))
        Assert.Equal("B10:C12", dsSaved.Tables(1).Rows(0)("Range"))
        Assert.Equal("=B11*2", dsSaved.Tables(2).Rows(0)("Formula"))
        ' FormulaID is assigned by the server, so the cell row and the formula-cell row for B11
        ' must carry the same one.
        Assert.Equal(drCell("FormulaID"), dsSaved.Tables(3).Select("CellAddress='B11'")(0)("FormulaID"))
        Assert.Equal("wages", dsSaved.Tables(4).Rows(0)("Comment"))
    End Sub

    ''' <summary>
    ''' Add Document as frmAddNewDocs sends it: each file in chunks one byte longer than their data, its details,
    ''' the file count and the submission; a second submission while the first is in process is refused.
    ''' </summary>
    <Fact>
    Public Sub AddedDocumentsReachTheServerInFull()
        Dim dsApplication As DataSet = objSupport.GetLoanApplicationInfo("LBF-2015-0501")
        Dim intApplicationID As Integer = dsApplication.Tables(0).Rows(0)("ApplicationID")
        Dim intFilesBefore As Integer = dsApplication.Tables(1).Rows.Count
        ' The bound of 1500000 gives 1,500,001 bytes, and seed 7 makes the content the same on
        ' every run.
        Dim arrData(1500000) As Byte
        Call New Random(7).NextBytes(arrData)
        Dim objFile As New FileDetails(intApplicationID, "Paystub.pdf", "pdf", arrData.Length, "C:\Scans\Paystub.pdf", Now, True)
        ' Offsets 0 and 1,048,576 give two chunks: 1,048,576 bytes, then 1,500,001 − 1,048,576 =
        ' 451,425.
        For intOffset As Integer = 0 To arrData.Length - 1 Step 1048576
            Dim intLength As Integer = Math.Min(1048576, arrData.Length - intOffset)
            ' The bound intLength makes the chunk one byte longer than its data.
            Dim arrChunk(intLength) As Byte
            Array.Copy(arrData, intOffset, arrChunk, 0, intLength)
            ' intOffset = 0 is True only for the first chunk, which starts the file.
            objSupport.UploadFilesOnServer(intApplicationID, objFile, arrChunk, intOffset = 0)
        Next
        objFile.NoOfPages = 3
        ' The returned file ID is what finds the file's row after the re-read.
        Dim intFileID As Integer = objSupport.UpdateFilesDetails(intApplicationID, objFile)
        ' The caller supplies the new count itself: the count before, plus one.
        objSupport.UpdateApplicationFileCount(intApplicationID, intFilesBefore + 1)
        Assert.True(objSupport.SubmissionProcess(intApplicationID, 5, 0, False, TemplateDesignerData.intUserID, New SubmissionProcessParams With {.IsEditOperation = True, .FilesAddedCount = 1}))
        ' The first submission is still in process, so this second one is refused.
        Assert.False(objSupport.SubmissionProcess(intApplicationID, 5, 0, False, TemplateDesignerData.intUserID, New SubmissionProcessParams With {.IsEditOperation = True, .FilesAddedCount = 1}))

        dsApplication = objSupport.GetLoanApplicationInfo("LBF-2015-0501")
        Assert.Equal(intFilesBefore + 1, dsApplication.Tables(0).Rows(0)("FileCount"))
        Assert.Equal(1, dsApplication.Tables(0).Rows(0)("statusid"))
        Dim drFile As DataRow = dsApplication.Tables(1).Select("ApplicationFileID=" & intFileID)(0)
        Assert.Equal(3, drFile("NoOfPages"))
        ' The stored file holds exactly the original bytes, with none of the chunks' spare bytes.
        Assert.Equal(arrData, IO.File.ReadAllBytes(drFile("StoredPath")))
        ' Table 2 records the folder of the file's local path.
        Assert.Single(dsApplication.Tables(2).Select("FilePath='C:\Scans'"))
    End Sub

    ''' <summary>
    ''' The refresh pane's check and data: the workbook's submission 1 is older than the server's output (2).
    ''' </summary>
    <Fact>
    Public Sub NewerOutputDataIsOfferedForRefresh()
        ' When the workbook holds submission 1, the newer one (2) is returned; when it already
        ' holds 2, the result is 0.
        Assert.Equal(2, objSupport.IsOutputFaxFormDataUpdated(501, 1))
        Assert.Equal(0, objSupport.IsOutputFaxFormDataUpdated(501, 2))
        Dim dsFaxData As DataSet = objSupport.GetUpdatedOutputFaxFormData(501, 1)
        Assert.Equal("2.51", dsFaxData.Tables(0).Rows.Cast(Of DataRow)().Single()("FFValue"))
        Assert.Equal(7, dsFaxData.Tables(1).Rows.Count)
        Assert.Equal(2, dsFaxData.Tables(2).Rows.Count)
        ' With no back-dated data, the DataSet comes back with no tables at all.
        Assert.Equal(0, objSupport.GetBackDatedOutputFaxFormData(501, 1).Tables.Count)
    End Sub

    ''' <summary>
    ''' The interval worker's first call may come while no one is logged in (no user name): that proxy is not kept, so
    ''' the calls after the login carry the user.
    ''' </summary>
    <Fact>
    Public Sub ProxyMadeWithoutAUserIsNotKept()
        ' Clearing the private static proxy forces the next GetInstance to build a new one.
        GetType(AddInsSupport).GetField("proxyAddIns", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).SetValue(Nothing, Nothing)
        Dim strUserName As String = TemplateDesignerData.UserName
        TemplateDesignerData.UserName = Nothing
        ' A call made with no user name fails with NullReferenceException.
        Assert.Throws(Of NullReferenceException)(Sub() AddInsSupport.GetInstance(JaldaTro.ApplicationSettings.LoadWSUrl()).GetTaxYear(TemplateDesignerData.intAccountid))
        TemplateDesignerData.UserName = strUserName
        ' Once the name is restored, a fresh proxy carries the user and the two tax years come
        ' back.
        Assert.Equal(2, AddInsSupport.GetInstance(JaldaTro.ApplicationSettings.LoadWSUrl()).GetTaxYear(TemplateDesignerData.intAccountid).Tables(0).Rows.Count)
    End Sub
End Class
