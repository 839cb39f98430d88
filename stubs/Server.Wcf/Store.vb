' Stand-in for the database behind AddInsService.svc and UserService.svc: the tables the services read and
' write, kept in memory, seeded at start from wcf-seed.xml; uploaded files are kept under the data folder (wcf-data).
Imports System.IO

Public Class Store
    Public ReadOnly Data As New DataSet("Store")
    Public ReadOnly DataFolder As String

    Public Sub New(ByVal strSeedFile As String, ByVal strDataFolder As String)
        DataFolder = strDataFolder
        Directory.CreateDirectory(DataFolder)
        AddTable("Users", "UserID:Int32", "AccountID:Int32", "Email", "Password", "UserType:Int32", "EmailDomain", "LoginAttemptCount:Int32", "IsLocked:Boolean", "ForcePasswordReset:Boolean")
        AddTable("TaxYears", "AccountID:Int32", "TaxYear:Int32")
        ' One row a field; FormType is Tax or Transcript.
        AddTable("FaxFields", "TaxYear:Int32", "FormType", "FaxFormID:Int32", "FAXFORMNAME", "FaxFormSetID:Int32", "FaxFormFieldID:Int32", "faxfieldname", "faxdwpcode", "faxdwpcodeyear")
        AddTable("Orientation", "OrientationShName", "OrientationName")
        AddTable("Templates", "TemplateID:Int32", "TemplateName", "Version:Int32", "NoOfSheets:Int32", "EmailDomain", "AccountID:Int32", "SylanexTemplate", "AutoSelected", "IsActive", "UserName", "UserID:Int32", "FilePath")
        ' RepeatableGroupID, Range and SheetName first: ValidateReptableGroup.ReturnRepeatableGroupid reads them by position.
        AddTable("RepeatableGroups", "RepeatableGroupID:Int32", "Range", "SheetName", "TemplateID:Int32", "RepeatableRangeName", "startRow:Int32", "StartColumn:Int32", "EndRow:Int32", "EndColumn:Int32", _
                 "Offset", "Orientation", "OrientationName", "DataRange", "FaxFormID", "FaxFormSetID:Int32", "Comments")
        ' The saved template design: cells, formulas, the cells each formula reads, comments.
        AddTable("TemplateCells", "TemplateDesignID:Int32", "TemplateID:Int32", "CellAddress", "CellRow:Int32", "CellColumn:Int32", "CellData", "FaxCode", "SheetName", "RepeatableGroupid:Int32", "FaxFormSetID:Int32", "FormulaID:Int32", "Comments", "CellColor")
        AddTable("TemplateFormulas", "FormulaID:Int32", "TemplateID:Int32", "Formula", "FormulaAddress", "FormulaCellRow:Int32", "FormulaCellColumn:Int32", "SheetName", "FormulaType:Int32", "RepeatableGroupid:Int32", "Comments", "FormulaColor")
        AddTable("TemplateFormulaCells", "FormulaID:Int32", "TemplateID:Int32", "FormulaAddress", "FormulaSheet", "CellAddress", "CellRow:Int32", "CellColumn:Int32", "CellData", "SheetName", "RepeatableGroupid:Int32", "Comments", "CellColor")
        AddTable("TemplateComments", "TemplateID:Int32", "CellAddress", "CellRow:Int32", "CellColumn:Int32", "SheetName", "Comment", "RepeatableGroupId:Int32")
        ' statusid 1, 2, 3 and 7 with verification 1 mean "in process" to frmAddNewDocs.
        AddTable("Applications", "ApplicationID:Int32", "SPLBFileID", "applicationno", "LoanID", "BorrowerFirstName", "BorrowerLastName", "PageCount:Int32", "ispurged:Boolean", "EmailDomain", _
                 "verification:Int32", "statusid:Int32", "TemplateID:Int32", "FileCount:Int32", "AccountID:Int32")
        AddTable("Files", "ApplicationFileID:Int32", "ApplicationID:Int32", "FileName", "FileType", "NoOfPages:Int32", "FileLocalPath", "FilePath", "StoredPath", "FileSize:Int64", "IsConverted:Boolean")
        AddTable("Pages", "ApplicationID:Int32", "PageName", "FileName", "Dpi:Int32", "StoredPath", "PageWidth:Int32", "PageHeight:Int32")
        ' OutputFileNo: the output workbook a submission's data goes to.
        AddTable("Submissions", "SubmissionQueueID:Int32", "ApplicationID:Int32", "ActionID:Int32", "JobLinkedWith:Int32", "IsResubmitted:Boolean", "UserID:Int32", "IsAddOperation:Boolean", _
                 "IsEditOperation:Boolean", "IsDeleteOperation:Boolean", "FilesAddedCount:Int32", "OutputFileNo:Int32")
        ' The fax-form data read from an application's documents, per submission; YearType CY or PY; BackDated marks
        ' data of earlier years' forms (K-1) that GetBackDatedOutputFaxFormData hands out.
        AddTable("OutputFields", "ApplicationID:Int32", "SubmissionQueueID:Int32", "YearType", "TaxYear:Int32", "OriginalTaxYear:Int32", "FaxFormID:Int32", "PYFaxFormID:Int32", "FaxFormDWPCode", "FaxFormName", _
                 "GroupName", "FaxFormSetID:Int32", "ApplicationFaxFormID:Int32", "ApplicationFaxFormSetID:Int32", "FaxFormFieldID:Int32", "ApplicationFaxFormFieldID:Int32", "FaxFieldName", "FaxDWPCode", _
                 "FaxDWPCodeYear", "FFValue", "DataType", "AutoVerified", "FilePageNo:Int32", "ApplicationFileID:Int32", "BackDated:Boolean", _
                 "FieldTaxyear:Int32", "FieldOriginalTaxyear:Int32", "blFaxFormChecked:Int32", "blFaxFormFieldChecked:Int32", "MissingDocPage2:Int32")
        AddTable("MissingDocuments", "ApplicationID:Int32", "MissingDocs", "Comment", "TaxYear:Int32")
        Data.ReadXml(strSeedFile, XmlReadMode.IgnoreSchema)
        For Each dtTable As DataTable In Data.Tables
            For Each drRow As DataRow In dtTable.Rows
                For Each objColumn As DataColumn In dtTable.Columns
                    If drRow.IsNull(objColumn) AndAlso Not objColumn.DefaultValue Is DBNull.Value Then drRow(objColumn) = objColumn.DefaultValue
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Adds a table of the named columns; "Name:Type" gives a System type, a plain name a String column.
    ''' </summary>
    Private Sub AddTable(ByVal strName As String, ByVal ParamArray arrColumns() As String)
        Dim dtTable As DataTable = Data.Tables.Add(strName)
        For Each strColumn As String In arrColumns
            Dim arrParts() As String = strColumn.Split(":"c)
            Dim objColumn As DataColumn = dtTable.Columns.Add(arrParts(0), If(arrParts.Length > 1, Type.GetType("System." & arrParts(1)), GetType(String)))
            If objColumn.DataType Is GetType(Int32) Then objColumn.DefaultValue = 0
            If objColumn.DataType Is GetType(Boolean) Then objColumn.DefaultValue = False
        Next
    End Sub

    ''' <summary>
    ''' The rows of strTable that strFilter selects, as a copy named strName.
    ''' </summary>
    Public Function Query(ByVal strTable As String, ByVal strFilter As String, Optional ByVal strName As String = Nothing, Optional ByVal strSort As String = "") As DataTable
        Dim dtResult As DataTable = Data.Tables(strTable).Clone()
        dtResult.TableName = If(strName, strTable)
        For Each drRow As DataRow In Data.Tables(strTable).Select(strFilter, strSort)
            dtResult.ImportRow(drRow)
        Next
        Return dtResult
    End Function

    Public Function Row(ByVal strTable As String, ByVal strFilter As String) As DataRow
        Dim arrRows() As DataRow = Data.Tables(strTable).Select(strFilter)
        If arrRows.Length = 0 Then Throw New ArgumentException("No " & strTable & " row for " & strFilter)
        Return arrRows(0)
    End Function

    ''' <summary>
    ''' One more than the largest value of the Integer column (1 for an empty table).
    ''' </summary>
    Public Function NextID(ByVal strTable As String, ByVal strColumn As String) As Integer
        Dim objMax As Object = Data.Tables(strTable).Compute("MAX(" & strColumn & ")", "")
        Return If(objMax Is DBNull.Value, 0, CInt(objMax)) + 1
    End Function

    Public Function FindUser(ByVal strEmail As String) As DataRow
        For Each drUser As DataRow In Data.Tables("Users").Rows
            If String.Equals(drUser("Email"), strEmail, StringComparison.OrdinalIgnoreCase) Then Return drUser
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The password as the add-in sends it: Marshalling.Encrypt(password, 0) of 002.
    ''' </summary>
    Public Function EncryptedPassword(ByVal drUser As DataRow) As String
        Return New Add_Ins_Helper.Marshalling().Encrypt(drUser("Password").ToString(), 0)
    End Function

    ''' <summary>
    ''' AddInsService's HTTP Basic check: a known, unlocked user and the encrypted password LoginAuthentication took.
    ''' </summary>
    Public Function IsValidServiceUser(ByVal strEmail As String, ByVal strEncryptedPassword As String) As Boolean
        SyncLock Me
            Dim drUser As DataRow = FindUser(strEmail)
            Return Not drUser Is Nothing AndAlso Not drUser("IsLocked") AndAlso EncryptedPassword(drUser) = strEncryptedPassword
        End SyncLock
    End Function
End Class
