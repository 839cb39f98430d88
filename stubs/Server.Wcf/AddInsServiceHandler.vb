' Stand-in for AddInsService.svc (IAddInsService of AddInsHelper): the operations AddInsSupport calls, working on
' the Store's tables; uploaded templates, files and pages are written under the Store's data folder. Objects come as
' BinaryFormatter bytes (006's LoanApplication, Page, FileDetails, SubmissionProcessParams) and are read with 002's
' Marshalling, which also writes the chunks (each chunk carries one byte more than its data, as the add-in sends it).
Imports System.IO
Imports Add_Ins_Helper

Public Class AddInsServiceHandler
    Private objStore As Store
    Private objMarshalling As New Marshalling()

    Public Sub New(ByVal objStore As Store)
        Me.objStore = objStore
    End Sub

#Region "Forms and template design"

    Public Function GetTaxYear(ByVal AccountID As Integer) As DataSet
        Return NewDataSet(objStore.Query("TaxYears", "AccountID=" & AccountID, "TaxYear", "TaxYear"))
    End Function

    ''' <summary>
    ''' Four tables, as ucFormFieldData reads them: tax forms of the year and of the year before, then transcripts.
    ''' </summary>
    Public Function PopulateForms(ByVal TaxYear As Integer, ByVal intAccountid As Integer) As DataSet
        Return NewDataSet(objStore.Query("FaxFields", "FormType='Tax' AND TaxYear=" & TaxYear, "CurrentYearTax", "FaxFormID, FaxFormFieldID"), _
                          objStore.Query("FaxFields", "FormType='Tax' AND TaxYear=" & TaxYear - 1, "PriorYearTax", "FaxFormID, FaxFormFieldID"), _
                          objStore.Query("FaxFields", "FormType='Transcript' AND TaxYear=" & TaxYear, "CurrentYearTranscript", "FaxFormID, FaxFormFieldID"), _
                          objStore.Query("FaxFields", "FormType='Transcript' AND TaxYear=" & TaxYear - 1, "PriorYearTranscript", "FaxFormID, FaxFormFieldID"))
    End Function

    Public Function GetOrientation() As DataSet
        Return NewDataSet(objStore.Query("Orientation", ""))
    End Function

    Public Function GetTemplateData() As DataSet
        Return NewDataSet(objStore.Query("Templates", "", Nothing, "TemplateID"))
    End Function

    Public Function IsTemplateExist(ByVal strTemplateName As String, ByVal intAccountID As Integer) As Boolean
        Return objStore.Data.Tables("Templates").Select(TemplateFilter(strTemplateName, intAccountID)).Length > 0
    End Function

    ''' <summary>
    ''' A new template gets the next TemplateID; saving one of the same name and account again replaces it with the next
    ''' version. Answers the TemplateID.
    ''' </summary>
    Public Function SaveTemplate(ByVal strTemplateName As String, ByVal intVersion As Integer, ByVal intNoOfSheets As Integer, ByVal strEmailDomain As String, ByVal intAccountID As Integer, _
                                 ByVal cSylanexTemplate As Char, ByVal cAutoselected As Char, ByVal cisactive As Char, ByVal strUserName As String, ByVal UserID As Integer) As Integer
        Dim arrRows() As DataRow = objStore.Data.Tables("Templates").Select(TemplateFilter(strTemplateName, intAccountID))
        Dim drTemplate As DataRow
        If arrRows.Length = 0 Then
            drTemplate = objStore.Data.Tables("Templates").NewRow()
            drTemplate("TemplateID") = objStore.NextID("Templates", "TemplateID")
            drTemplate("Version") = intVersion
            objStore.Data.Tables("Templates").Rows.Add(drTemplate)
        Else
            drTemplate = arrRows(0)
            drTemplate("Version") = Math.Max(intVersion, drTemplate("Version") + 1)
        End If
        drTemplate("TemplateName") = strTemplateName
        drTemplate("NoOfSheets") = intNoOfSheets
        drTemplate("EmailDomain") = strEmailDomain
        drTemplate("AccountID") = intAccountID
        drTemplate("SylanexTemplate") = cSylanexTemplate.ToString()
        drTemplate("AutoSelected") = cAutoselected.ToString()
        drTemplate("IsActive") = cisactive.ToString()
        drTemplate("UserName") = strUserName
        drTemplate("UserID") = UserID
        Return drTemplate("TemplateID")
    End Function

    ''' <summary>
    ''' Keeps the workbook's bytes as templates\EmailDomain\TemplateName; blFileStatus False replaces the file.
    ''' </summary>
    Public Sub UploadTemplate(ByVal byteFileInformation() As Byte, ByVal strEmailDomain As String, ByVal strTemplateName As String, ByVal blFileStatus As Boolean)
        Dim arrRows() As DataRow = objStore.Data.Tables("Templates").Select("TemplateName='" & Quote(strTemplateName) & "' AND EmailDomain='" & Quote(strEmailDomain) & "'")
        If arrRows.Length = 0 Then Throw New ArgumentException("Template " & strTemplateName & " is not saved")
        Dim strPath As String = StoredPath("templates", strEmailDomain, strTemplateName)
        File.WriteAllBytes(strPath, byteFileInformation)
        For Each drTemplate As DataRow In arrRows
            drTemplate("FilePath") = strPath
        Next
    End Sub

    ''' <summary>
    ''' Replaces the template's groups by those of table 0 (RepeatableGroup's properties, as GetDataSetNative gives
    ''' them) and answers them with their new RepeatableGroupIDs.
    ''' </summary>
    Public Function SaveGetRepatableGroupData(ByVal dsRepeatableGroup As DataSet, ByVal intTemplateid As Integer) As DataSet
        Dim dtGroups As DataTable = objStore.Data.Tables("RepeatableGroups")
        DeleteRows("RepeatableGroups", "TemplateID=" & intTemplateid)
        For Each drSource As DataRow In dsRepeatableGroup.Tables(0).Rows
            Dim drGroup As DataRow = dtGroups.NewRow()
            drGroup("RepeatableGroupID") = objStore.NextID("RepeatableGroups", "RepeatableGroupID")
            drGroup("TemplateID") = intTemplateid
            drGroup("RepeatableRangeName") = Value(drSource, "Name", Value(drSource, "RepeatableName", ""))
            For Each strColumn As String In New String() {"Range", "SheetName", "startRow", "StartColumn", "EndRow", "EndColumn", "Offset", "Orientation", "OrientationName", "DataRange", "FaxFormID", "Comments"}
                drGroup(strColumn) = Value(drSource, strColumn, drGroup(strColumn))
            Next
            Dim intFaxForm As Integer
            If Integer.TryParse(drGroup("FaxFormID").ToString(), intFaxForm) Then drGroup("FaxFormSetID") = intFaxForm
            dtGroups.Rows.Add(drGroup)
        Next
        Return NewDataSet(objStore.Query("RepeatableGroups", "TemplateID=" & intTemplateid, Nothing, "RepeatableGroupID"))
    End Function

    ''' <summary>
    ''' Replaces the template's design by the add-in's TemplateDesignerData tables (0 cells, 1 formula cells, 2
    ''' comments): each distinct formula (sheet and address) gets a FormulaID, each cell the FaxFormSetID of its LB code
    ''' and the FormulaID of the first formula that reads it.
    ''' </summary>
    Public Sub SaveTemplateDesign(ByVal intTemplateID As Integer, ByVal dsTemplateDesignerData As DataSet)
        For Each strTable As String In New String() {"TemplateCells", "TemplateFormulas", "TemplateFormulaCells", "TemplateComments"}
            DeleteRows(strTable, "TemplateID=" & intTemplateID)
        Next
        Dim htFormulas As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        For Each drSource As DataRow In dsTemplateDesignerData.Tables(1).Rows
            Dim strKey As String = drSource("FormulaSheetName") & "!" & drSource("FormulaAddress")
            If Not htFormulas.ContainsKey(strKey) Then
                htFormulas(strKey) = objStore.NextID("TemplateFormulas", "FormulaID")
                objStore.Data.Tables("TemplateFormulas").Rows.Add(htFormulas(strKey), intTemplateID, drSource("Formula"), drSource("FormulaAddress"), drSource("FormulaCellRow"), _
                    drSource("FormulaCellColumn"), drSource("FormulaSheetName"), drSource("FormulaType"), drSource("FormulaRepeatableGrid"), drSource("FormulaComments"), drSource("FormulaColor"))
            End If
            objStore.Data.Tables("TemplateFormulaCells").Rows.Add(htFormulas(strKey), intTemplateID, drSource("FormulaAddress"), drSource("FormulaSheetName"), drSource("CellAddress"), _
                drSource("CellRow"), drSource("CellColumn"), drSource("CellData"), drSource("CellSheetName"), drSource("RepeatableGrid"), drSource("CellComments"), drSource("CellColor"))
        Next
        For Each drSource As DataRow In dsTemplateDesignerData.Tables(0).Rows
            Dim strCode As String = drSource("FaxData").ToString().Replace("LB(", "").Replace(")", "").Replace("""", "").Replace("=", "").Trim()
            Dim arrFields() As DataRow = objStore.Data.Tables("FaxFields").Select("faxdwpcodeyear='" & Quote(strCode) & "'")
            Dim arrReaders() As DataRow = objStore.Data.Tables("TemplateFormulaCells").Select("TemplateID=" & intTemplateID & " AND SheetName='" & Quote(drSource("sheetName").ToString()) & _
                                                                                             "' AND CellAddress='" & Quote(drSource("CellAddess").ToString()) & "'", "FormulaID")
            objStore.Data.Tables("TemplateCells").Rows.Add(objStore.NextID("TemplateCells", "TemplateDesignID"), intTemplateID, drSource("CellAddess"), drSource("CellRow"), drSource("CellColumn"), _
                drSource("FaxData"), drSource("FaxCode"), drSource("sheetName"), drSource("RepeatableGrid"), If(arrFields.Length = 0, 0, arrFields(0)("FaxFormSetID")), _
                If(arrReaders.Length = 0, 0, arrReaders(0)("FormulaID")), drSource("Comments"), drSource("CellColor"))
        Next
        For Each drSource As DataRow In dsTemplateDesignerData.Tables(2).Rows
            objStore.Data.Tables("TemplateComments").Rows.Add(intTemplateID, drSource("CellAddress"), drSource("CellRow"), drSource("CellColumn"), drSource("SheetName"), drSource("Comment"), drSource("RepeatableGroupId"))
        Next
    End Sub

    ''' <summary>
    ''' The saved design as ucRefreshToolbar reads it: 0 cells, 1 repeatable groups, 2 formulas (their address, row and
    ''' column named CellAddress, CellRow, CellColumn), 3 formula cells, 4 comments. Only the latest version is kept.
    ''' </summary>
    Public Function GetTemplateDesignData(ByVal intTemplateID As Integer, ByVal intVersionID As Integer) As DataSet
        Dim strFilter As String = "TemplateID=" & intTemplateID
        Dim dtFormulas As DataTable = objStore.Query("TemplateFormulas", strFilter, Nothing, "FormulaID")
        dtFormulas.Columns("FormulaAddress").ColumnName = "CellAddress"
        dtFormulas.Columns("FormulaCellRow").ColumnName = "CellRow"
        dtFormulas.Columns("FormulaCellColumn").ColumnName = "CellColumn"
        Return NewDataSet(objStore.Query("TemplateCells", strFilter, Nothing, "TemplateDesignID"), objStore.Query("RepeatableGroups", strFilter, Nothing, "RepeatableGroupID"), _
                          dtFormulas, objStore.Query("TemplateFormulaCells", strFilter, Nothing, "FormulaID"), objStore.Query("TemplateComments", strFilter))
    End Function

#End Region

#Region "Loan applications, files and pages"

    ''' <summary>
    ''' 0 the application of the workbook's SPLBFileID, 1 its files, 2 the folders its files came from.
    ''' </summary>
    Public Function GetLoanApplicationInfo(ByVal strIdentifier As String) As DataSet
        Dim dtApplication As DataTable = objStore.Query("Applications", "SPLBFileID='" & Quote(strIdentifier) & "'")
        Dim intApplicationID As Integer = If(dtApplication.Rows.Count = 0, 0, dtApplication.Rows(0)("ApplicationID"))
        Dim dtFiles As DataTable = objStore.Query("Files", "ApplicationID=" & intApplicationID, Nothing, "ApplicationFileID")
        Return NewDataSet(dtApplication, dtFiles, dtFiles.DefaultView.ToTable("Folders", True, "FilePath"))
    End Function

    Public Function GetTemplateInformation(ByVal ApplicationID As Integer, ByVal Identifier As String) As DataSet
        Dim drApplication As DataRow = objStore.Row("Applications", "ApplicationID=" & ApplicationID)
        Return NewDataSet(objStore.Query("Templates", "TemplateID=" & drApplication("TemplateID")), objStore.Query("Files", "ApplicationID=" & ApplicationID, "ApplicationFiles", "ApplicationFileID"))
    End Function

    ''' <summary>
    ''' A file's chunks: the first one (blnCreateFile) records the file and starts it, later ones are appended.
    ''' Answers the file's ApplicationFileID.
    ''' </summary>
    Public Function UploadFilesOnServer(ByVal ApplicationID As Integer, ByVal objFileDetails() As Byte, ByVal arrFileData() As Byte, ByVal blnCreateFile As Boolean) As Integer
        objStore.Row("Applications", "ApplicationID=" & ApplicationID)
        Dim objFile As AlriDor.FileDetails = objMarshalling.UnPack_ByteArray(Of AlriDor.FileDetails)(objFileDetails)
        Dim strPath As String = StoredPath("applications", ApplicationID.ToString(), "files", objFile.FileName)
        Dim drFile As DataRow
        If blnCreateFile Then
            drFile = objStore.Data.Tables("Files").Rows.Add(objStore.NextID("Files", "ApplicationFileID"), ApplicationID, objFile.FileName, objFile.FileType, objFile.NoOfPages, _
                                                            objFile.FileLocalPath, Folder(objFile.FileLocalPath), strPath, 0, objFile.IsConverted)
        Else
            drFile = LatestFile(ApplicationID, objFile.FileName)
        End If
        If Not objMarshalling.ConvertBytesToFile(arrFileData, strPath, blnCreateFile) Then Throw New IOException("Cannot write " & strPath)
        drFile("FileSize") = New FileInfo(strPath).Length
        Return drFile("ApplicationFileID")
    End Function

    Public Function UpdateFilesDetails(ByVal ApplicationID As Integer, ByVal objFileDetailsPack() As Byte) As Integer
        Dim objFile As AlriDor.FileDetails = objMarshalling.UnPack_ByteArray(Of AlriDor.FileDetails)(objFileDetailsPack)
        Dim drFile As DataRow = LatestFile(ApplicationID, objFile.FileName)
        drFile("FileType") = objFile.FileType
        drFile("NoOfPages") = objFile.NoOfPages
        drFile("IsConverted") = objFile.IsConverted
        Return drFile("ApplicationFileID")
    End Function

    Public Sub UpdateApplicationFileCount(ByVal ApplicationID As Integer, ByVal FileCount As Integer)
        objStore.Row("Applications", "ApplicationID=" & ApplicationID)("FileCount") = FileCount
    End Sub

    Public Function UploadPagesOnServer(ByVal ApplicationID As Integer, ByVal EmailDomain As String, ByVal objPageDetails() As Byte, ByVal arrPageData() As Byte, ByVal blnCreateFile As Boolean) As Integer
        Return UploadPage(ApplicationID, objPageDetails, arrPageData, blnCreateFile, 300)
    End Function

    Public Function Upload108DpiPage(ByVal ApplicationID As Integer, ByVal EmailDomain As String, ByVal objPageDetails() As Byte, ByVal arrPageData() As Byte, ByVal blnCreateFile As Boolean) As Integer
        Return UploadPage(ApplicationID, objPageDetails, arrPageData, blnCreateFile, 108)
    End Function

    ''' <summary>
    ''' Answers the number of pages of this resolution the application holds.
    ''' </summary>
    Private Function UploadPage(ByVal ApplicationID As Integer, ByVal objPageDetails() As Byte, ByVal arrPageData() As Byte, ByVal blnCreateFile As Boolean, ByVal intDpi As Integer) As Integer
        objStore.Row("Applications", "ApplicationID=" & ApplicationID)
        Dim objPage As AlriDor.Page = objMarshalling.UnPack_ByteArray(Of AlriDor.Page)(objPageDetails)
        Dim strPath As String = StoredPath("applications", ApplicationID.ToString(), "pages" & intDpi, objPage.PageName)
        If Not objMarshalling.ConvertBytesToFile(arrPageData, strPath, blnCreateFile) Then Throw New IOException("Cannot write " & strPath)
        If blnCreateFile Then
            DeleteRows("Pages", "ApplicationID=" & ApplicationID & " AND Dpi=" & intDpi & " AND PageName='" & Quote(objPage.PageName) & "'")
            objStore.Data.Tables("Pages").Rows.Add(ApplicationID, objPage.PageName, objPage.FileName, intDpi, strPath, _
                If(intDpi = 300, objPage.PageWidth300dpi, objPage.PageWidth108dpi), If(intDpi = 300, objPage.PageHeight300dpi, objPage.PageHeight108dpi))
        End If
        Return objStore.Data.Tables("Pages").Select("ApplicationID=" & ApplicationID & " AND Dpi=" & intDpi).Length
    End Function

    ''' <summary>
    ''' The application's pages become those it had plus the pages of its files; answers the new page count.
    ''' </summary>
    Public Function UpdateAllPageDetails(ByVal ObjLoanApplicationByte() As Byte, ByVal IsResubmitted As Boolean) As Integer
        Dim objLoan As AlriDor.LoanApplication = objMarshalling.UnPack_ByteArray(Of AlriDor.LoanApplication)(ObjLoanApplicationByte)
        Dim drApplication As DataRow = objStore.Row("Applications", "ApplicationID=" & objLoan.ApplicationID)
        Dim intPages As Integer = objLoan.Pages
        For Each objFile As AlriDor.FileDetails In objLoan.Files
            intPages += objFile.Pages.Count
            For Each drFile As DataRow In objStore.Data.Tables("Files").Select("ApplicationID=" & objLoan.ApplicationID & " AND FileName='" & Quote(objFile.FileName) & "'")
                drFile("NoOfPages") = objFile.Pages.Count
                drFile("IsConverted") = True
            Next
        Next
        drApplication("PageCount") = intPages
        Return intPages
    End Function

    ''' <summary>
    ''' Queues a submission of the application, refused (False) while one is in process (verification 1 with statusid
    ''' 1, 2, 3 or 7, as frmAddNewDocs reads it); the queued application is then in process.
    ''' </summary>
    Public Function SubmissionProcess(ByVal ApplicationID As Integer, ByVal ActionID As Integer, ByVal JobLinkedWith As Integer, ByVal IsResubmitted As Boolean, ByVal UserID As Integer, ByVal processParamBytes() As Byte) As Boolean
        Dim drApplication As DataRow = objStore.Row("Applications", "ApplicationID=" & ApplicationID)
        If drApplication("verification") = 1 AndAlso New Integer() {1, 2, 3, 7}.Contains(drApplication("statusid")) Then Return False
        Dim objParams As AlriDor.SubmissionProcessParams = objMarshalling.UnPack_ByteArray(Of AlriDor.SubmissionProcessParams)(processParamBytes)
        Dim intLatest As Integer = LatestSubmission(ApplicationID)
        Dim intFileNo As Integer = If(intLatest = 0, 1, objStore.Row("Submissions", "SubmissionQueueID=" & intLatest)("OutputFileNo"))
        objStore.Data.Tables("Submissions").Rows.Add(objStore.NextID("Submissions", "SubmissionQueueID"), ApplicationID, ActionID, JobLinkedWith, IsResubmitted, UserID, _
            objParams.IsAddOperation, objParams.IsEditOperation, objParams.IsDeleteOperation, objParams.FilesAddedCount, intFileNo)
        drApplication("statusid") = 1
        Return True
    End Function

#End Region

#Region "Output fax-form data"

    Public Function GetOutPutData(ByVal intApplicationID As Integer) As DataSet
        Return NewDataSet(objStore.Query("OutputFields", OutputFilter(intApplicationID, LatestOutput(intApplicationID)), Nothing, "ApplicationFaxFormFieldID"))
    End Function

    ''' <summary>
    ''' The latest submission with output data when it is newer than SubmissionQueueID, else 0.
    ''' </summary>
    Public Function IsOutputFaxFormDataUpdated(ByVal ApplicationID As Integer, ByVal SubmissionQueueID As Integer) As Integer
        Dim intLatest As Integer = LatestOutput(ApplicationID)
        Return If(intLatest > SubmissionQueueID, intLatest, 0)
    End Function

    ''' <summary>
    ''' 0 the latest output fields of the files the output of SubmissionQueueID did not read (the add-in adds them to
    ''' the workbook's values), 1 all the latest output fields as fax-code data (the formulas are written anew from
    ''' them), 2 the output file of SubmissionQueueID (row 0) and of the latest submission (row 1).
    ''' </summary>
    Public Function GetUpdatedOutputFaxFormData(ByVal ApplicationID As Integer, ByVal SubmissionQueueID As Integer) As DataSet
        Dim intLatest As Integer = LatestOutput(ApplicationID)
        Dim strNewFiles As String = OutputFilter(ApplicationID, intLatest)
        For Each drRead As DataRow In objStore.Query("OutputFields", OutputFilter(ApplicationID, SubmissionQueueID)).DefaultView.ToTable(True, "ApplicationFileID").Rows
            strNewFiles &= " AND ApplicationFileID<>" & drRead("ApplicationFileID")
        Next
        Dim dtFiles As New DataTable("OutputFile")
        dtFiles.Columns.Add("OutputFileNo", GetType(Integer))
        For Each intQueue As Integer In New Integer() {SubmissionQueueID, intLatest}
            Dim arrRows() As DataRow = objStore.Data.Tables("Submissions").Select("SubmissionQueueID=" & intQueue)
            dtFiles.Rows.Add(If(arrRows.Length = 0, 1, arrRows(0)("OutputFileNo")))
        Next
        Return NewDataSet(objStore.Query("OutputFields", strNewFiles, Nothing, "ApplicationFaxFormFieldID"), _
                          objStore.Query("OutputFields", OutputFilter(ApplicationID, intLatest), "FaxCodeData", "ApplicationFaxFormFieldID"), dtFiles)
    End Function

    ''' <summary>
    ''' The latest submission's data of earlier years' forms (0 and 1); no tables when there is none.
    ''' </summary>
    Public Function GetBackDatedOutputFaxFormData(ByVal ApplicationID As Integer, ByVal SubmissionQueueID As Integer) As DataSet
        Dim strFilter As String = "ApplicationID=" & ApplicationID & " AND SubmissionQueueID=" & LatestOutput(ApplicationID) & " AND BackDated=True"
        If objStore.Data.Tables("OutputFields").Select(strFilter).Length = 0 Then Return New DataSet()
        Return NewDataSet(objStore.Query("OutputFields", strFilter, "Notices"), objStore.Query("OutputFields", strFilter, "BackDated"))
    End Function

    ''' <summary>
    ''' The latest output fields, current year (0) and prior year (1), as FrmView lists them.
    ''' </summary>
    Public Function GetViewFormData(ByVal intApplicationId As Integer) As DataSet
        Dim strFilter As String = OutputFilter(intApplicationId, LatestOutput(intApplicationId))
        Return NewDataSet(objStore.Query("OutputFields", strFilter & " AND YearType='CY'", "CurrentYear", "FaxFormID, ApplicationFaxFormFieldID"), _
                          objStore.Query("OutputFields", strFilter & " AND YearType='PY'", "PriorYear", "FaxFormID, ApplicationFaxFormFieldID"))
    End Function

    ''' <summary>
    ''' The repeatable groups of the application's template as FrmView reads them: 0 the groups (RepeatableGroupID at
    ''' position 2), 1 the formula cells inside groups with their formula and group, 2 all formula cells, 3 the
    ''' formulas with their sheet and their group's orientation.
    ''' </summary>
    Public Function GetApplicationRepetableGroupData(ByVal intApplicationId As Integer, ByVal Identifier As String) As DataSet
        Dim strFilter As String = "TemplateID=" & objStore.Row("Applications", "ApplicationID=" & intApplicationId)("TemplateID")
        Dim dtGroups As DataTable = objStore.Query("RepeatableGroups", strFilter, Nothing, "RepeatableGroupID")
        dtGroups = dtGroups.DefaultView.ToTable("RepeatableGroups", False, "RepeatableRangeName", "Range", "RepeatableGroupID", "SheetName", "startRow", "StartColumn", "EndRow", "EndColumn", _
                                                 "DataRange", "Orientation", "Offset", "FaxFormSetID", "TemplateID")
        Dim dtFormulaCells As DataTable = objStore.Query("TemplateFormulaCells", strFilter & " AND RepeatableGroupid>0", "GroupFormulaCells", "FormulaID")
        For Each strColumn As String In New String() {"Formula", "RepeatableRangeName", "Orientation", "DataRange"}
            dtFormulaCells.Columns.Add(strColumn)
        Next
        For Each strColumn As String In New String() {"startRow", "StartColumn", "EndRow", "EndColumn"}
            dtFormulaCells.Columns.Add(strColumn, GetType(Integer))
        Next
        For Each drCell As DataRow In dtFormulaCells.Rows
            drCell("Formula") = objStore.Row("TemplateFormulas", "FormulaID=" & drCell("FormulaID"))("Formula")
            Dim drGroup As DataRow = objStore.Row("RepeatableGroups", "RepeatableGroupID=" & drCell("RepeatableGroupid"))
            For Each strColumn As String In New String() {"RepeatableRangeName", "Orientation", "DataRange", "startRow", "StartColumn", "EndRow", "EndColumn"}
                drCell(strColumn) = drGroup(strColumn)
            Next
        Next
        Dim dtFormulas As DataTable = objStore.Query("TemplateFormulas", strFilter, Nothing, "FormulaID")
        dtFormulas.Columns.Add("FormulaSheet")
        dtFormulas.Columns.Add("Orientation")
        For Each drFormula As DataRow In dtFormulas.Rows
            drFormula("FormulaSheet") = drFormula("SheetName")
            Dim arrGroups() As DataRow = objStore.Data.Tables("RepeatableGroups").Select("RepeatableGroupID=" & drFormula("RepeatableGroupid"))
            If arrGroups.Length > 0 Then drFormula("Orientation") = arrGroups(0)("Orientation")
        Next
        Return NewDataSet(dtGroups, dtFormulaCells, objStore.Query("TemplateFormulaCells", strFilter, "FormulaCells", "FormulaID"), dtFormulas)
    End Function

    Public Function GetMissingDocuments(ByVal ApplicationID As Integer) As DataSet
        Return NewDataSet(objStore.Query("MissingDocuments", "ApplicationID=" & ApplicationID))
    End Function

    Public Function GetDocumentLists(ByVal ApplicationID As Integer) As DataSet
        Dim dtDocuments As DataTable = objStore.Query("Files", "ApplicationID=" & ApplicationID, "Documents", "ApplicationFileID").DefaultView.ToTable("Documents", False, "ApplicationFileID", "FileName", "FileType", "NoOfPages")
        dtDocuments.Columns("FileName").ColumnName = "DocName"
        Return NewDataSet(dtDocuments)
    End Function

#End Region

#Region "Helpers"

    Private Shared Function NewDataSet(ByVal ParamArray arrTables() As DataTable) As DataSet
        Dim dsResult As New DataSet("AddInsData")
        dsResult.Tables.AddRange(arrTables)
        Return dsResult
    End Function

    Private Shared Function Quote(ByVal strValue As String) As String
        Return If(strValue, "").Replace("'", "''")
    End Function

    Private Shared Function TemplateFilter(ByVal strTemplateName As String, ByVal intAccountID As Integer) As String
        Return "TemplateName='" & Quote(strTemplateName) & "' AND AccountID=" & intAccountID
    End Function

    Private Shared Function Value(ByVal drSource As DataRow, ByVal strColumn As String, ByVal objDefault As Object) As Object
        If drSource.Table.Columns.Contains(strColumn) AndAlso Not drSource.IsNull(strColumn) Then Return drSource(strColumn)
        Return objDefault
    End Function

    ''' <summary>
    ''' The folder of a path written with either separator (the add-in's paths are Windows paths).
    ''' </summary>
    Private Shared Function Folder(ByVal strPath As String) As String
        Dim intCut As Integer = If(strPath, "").LastIndexOfAny(New Char() {"\"c, "/"c})
        Return If(intCut < 0, "", strPath.Substring(0, intCut))
    End Function

    Private Function StoredPath(ByVal ParamArray arrParts() As String) As String
        Dim strPath As String = objStore.DataFolder
        For Each strPart As String In arrParts
            strPath = Path.Combine(strPath, strPart.Split("\"c, "/"c).Last())
        Next
        Directory.CreateDirectory(Path.GetDirectoryName(strPath))
        Return strPath
    End Function

    Private Sub DeleteRows(ByVal strTable As String, ByVal strFilter As String)
        For Each drRow As DataRow In objStore.Data.Tables(strTable).Select(strFilter)
            drRow.Delete()
        Next
        objStore.Data.Tables(strTable).AcceptChanges()
    End Sub

    Private Function LatestFile(ByVal ApplicationID As Integer, ByVal strFileName As String) As DataRow
        Dim arrRows() As DataRow = objStore.Data.Tables("Files").Select("ApplicationID=" & ApplicationID & " AND FileName='" & Quote(strFileName) & "'", "ApplicationFileID DESC")
        If arrRows.Length = 0 Then Throw New ArgumentException("File " & strFileName & " is not started")
        Return arrRows(0)
    End Function

    Private Function LatestSubmission(ByVal ApplicationID As Integer) As Integer
        Dim objMax As Object = objStore.Data.Tables("Submissions").Compute("MAX(SubmissionQueueID)", "ApplicationID=" & ApplicationID)
        Return If(objMax Is DBNull.Value, 0, CInt(objMax))
    End Function

    Private Function LatestOutput(ByVal ApplicationID As Integer) As Integer
        Dim objMax As Object = objStore.Data.Tables("OutputFields").Compute("MAX(SubmissionQueueID)", "ApplicationID=" & ApplicationID)
        Return If(objMax Is DBNull.Value, 0, CInt(objMax))
    End Function

    Private Shared Function OutputFilter(ByVal ApplicationID As Integer, ByVal SubmissionQueueID As Integer) As String
        Return "ApplicationID=" & ApplicationID & " AND SubmissionQueueID=" & SubmissionQueueID & " AND BackDated=False"
    End Function

#End Region
End Class
