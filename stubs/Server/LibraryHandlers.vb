' Part of the SOAP stand-in server (stubs/Server): the work behind the web methods that 004's library wrappers
' call (DORLEVIKMainSupport, SPVerificationWizard, SPImgMainSupport). The session GUID the server hands out,
' lead-sheet variances, the engagement's added forms, export files, uploaded files and the wizard's steps are
' kept in memory or in files under the server's folder. Replies of type Byte() are packed as the wrapper
' unpacks them, so an empty answer is an empty object of the type the wrapper expects.
Imports System.IO
Imports System.IO.Compression
Imports System.Reflection
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Xml.Linq
Imports PVPLibrary

Partial Public Class ServiceHandlers
    ''' <summary>
    ''' How the wrappers unpack each Byte() reply: the format, then the web methods ("Proxy.Method" where
    ''' two proxies share a method name).
    ''' </summary>
    Private Shared ReadOnly PackedReplies() As String = {
        "WSReturn AddOrganizer SPDatabaseService.GetData GetEngFormNonRefFields GetParentAttachmentCode SPDatabaseService.GetTaxSoftwareForms GetVariances2007 " &
            "PopulateLSDMTData ImportTRPFx GetLeadSheet GetTaxSoftwarePath PopulateEngagementIndexDataSet PopulatePreDefinedIndexDescription SaveBatchVariance2007 " &
            "UpdateOldVariance2007 WSAddNewFormSave_1 WSEditNewFormSave_1",
        "CompressedDataSet PopulateDropDown PopulateLSDMTDataCaching GetShapes GetResubmitPages GetStamps GetExportPartial GetChecklistDataSet GetSPPolicyData " &
            "GetSPPolicyDetails GetExportSkipData GetMuniBondMasterData GetTaxExemptMuniCodes GetProforma",
        "DataSet GetPrimaryFaxFormFields VerificationWizard.GetTaxSoftwareForms GetEngFormAdd GetEngFormEdit GetTaxFormFields_2011 GetAllCFAIdentifiers_2011 " &
            "GetAlreadyAssociatedForm_2011 GetPrimaryFaxFormFields_2011 GetSelfParentFaxForm_2011 EvaluateUnAssociatedMapping",
        "Checker VerificationWizard.GetData UpdateVerifiedItem UpdateCorrectedItem UpdateParentAssociationItem UpdateParentAssociationItem_2011 " &
            "UpdateTaxParentAssociationItem UpdateProformaAssociationItem UpdateSupercededItem UpdateDuplicateItem",
        "CompressedArrayList GetStampImages",
        "Engagement PopulatePages CalculateOCR",
        "CompressedEngagement PopulateEngagement PopulateAll PopulateTemplate SaveEngagement",
        "DocumentInfo CreatePagesAndThumbnail",
        "Domaininfo GetDomainEngagement",
        "EngInfo GetEngagementImages"}

    ''' <summary>
    ''' The session GUID this server hands out (the launch parameter SPEGUID of the programs it serves).
    ''' </summary>
    Private ReadOnly strSessionGuid As String = System.Guid.NewGuid().ToString()
    Private intLastID As Integer
    Private htVariances As New Dictionary(Of Integer, DataTable)
    Private htForms As New Dictionary(Of Integer, DataTable)
    Private htBinders As New Dictionary(Of Integer, DataTable)
    ''' <summary>
    ''' The wizard: the engagement each session opened (GetData), the checker last sent and the steps taken.
    ''' </summary>
    Private htWizardEngagements As New Dictionary(Of String, Integer)
    Private htCheckers As New Dictionary(Of Integer, Byte())
    Private htSteps As New Dictionary(Of Integer, HashSet(Of String))

    Public ReadOnly Property SessionGuid() As String
        Get
            Return strSessionGuid
        End Get
    End Property

    ''' <summary>
    ''' What a handler or Keep answers, made into the declared return type: a Byte() reply is packed in the
    ''' format its wrapper unpacks, Nothing in it standing for an empty object of that format.
    ''' </summary>
    Private Function Reply(ByVal objContract As MethodInfo, ByVal objValue As Object) As Object
        If Not objContract.ReturnType Is GetType(Byte()) OrElse TypeOf objValue Is Byte() Then Return If(objValue, EmptyValue(objContract.ReturnType))
        Dim strFormat As String = ""
        For Each strLine As String In PackedReplies
            Dim arrNames() As String = strLine.Split(" "c)
            If Array.IndexOf(arrNames, objContract.DeclaringType.Name & "." & objContract.Name) > 0 OrElse Array.IndexOf(arrNames, objContract.Name) > 0 Then strFormat = arrNames(0)
        Next
        Select Case strFormat
            Case "WSReturn"
                Dim objRet As WSReturn = TryCast(objValue, WSReturn)
                If objRet Is Nothing Then objRet = New WSReturn With {.DatasetObject = If(TryCast(objValue, DataSet), New DataSet()), .GetStringData = TryCast(objValue, String)}
                Return objMarshal.PackWSReturn_ByteArray(objRet)
            Case "CompressedDataSet"
                Return objMarshal.CompressDataSet(If(objValue, New DataSet()))
            Case "DataSet"
                Return objMarshal.PackDataSet_ByteArray(If(objValue, New DataSet()))
            Case "Checker"
                Return objMarshal.PackByte_Checker(If(objValue, New Class1040ScanChecker()))
            Case "CompressedArrayList"
                Dim arrPacked() As Byte = objMarshal.PackByte_ArrayList(If(objValue, New ArrayList()))
                Using objStream As New MemoryStream()
                    Using objZip As New GZipStream(objStream, CompressionMode.Compress)
                        objZip.Write(arrPacked, 0, arrPacked.Length)
                    End Using
                    Return objStream.ToArray()
                End Using
            Case "Engagement"
                Return objMarshal.PackEnagement_ByteArray(If(objValue, New Engagement(0)))
            Case "CompressedEngagement"
                Return objMarshal.CompressEngagement(If(objValue, New Engagement(0)))
            Case "DocumentInfo"
                Return objMarshal.packByte_EngagementDocInfo(If(objValue, New DocumentInfo("")))
            Case "Domaininfo"
                Return objMarshal.PackDomainInfo_ByteArray(If(objValue, New ImageManagerClass.Domaininfo()))
            Case "EngInfo"
                Return objMarshal.PackEng_ByteArray(If(objValue, New ImageManagerClass.EngInfo()))
        End Select
        Return If(objValue, EmptyValue(objContract.ReturnType))
    End Function

    Private Function Unpack(ByVal arrBytes() As Byte) As Object
        Return New BinaryFormatter().Deserialize(New MemoryStream(arrBytes))
    End Function

    Private Function NextID() As Integer
        Return Threading.Interlocked.Increment(intLastID)
    End Function

    ''' <summary>
    ''' The engagement's table in htTables, made with the columns given ("Name" or "Name:Type") on first use;
    ''' an engagement the server does not hold is an error.
    ''' </summary>
    Private Function EngagementTable(ByVal htTables As Dictionary(Of Integer, DataTable), ByVal intEngagementID As Integer, ByVal strName As String, ByVal ParamArray arrColumns() As String) As DataTable
        LoadEngagement(intEngagementID)
        If Not htTables.ContainsKey(intEngagementID) Then
            Dim dt As New DataTable(strName)
            For Each strColumn As String In arrColumns
                dt.Columns.Add(strColumn.Split(":"c)(0), Type.GetType("System." & If(strColumn.Contains(":"), strColumn.Split(":"c)(1), "String")))
            Next
            htTables(intEngagementID) = dt
        End If
        Return htTables(intEngagementID)
    End Function

    ''' <summary>
    ''' A copy of the rows of dt that fit strFilter, in a data set of their own.
    ''' </summary>
    Private Function Selected(ByVal dt As DataTable, ByVal strFilter As String) As DataSet
        Dim ds As New DataSet()
        Dim dtCopy As DataTable = dt.Clone()
        For Each dr As DataRow In dt.Select(strFilter)
            dtCopy.ImportRow(dr)
        Next
        ds.Tables.Add(dtCopy)
        ds.AcceptChanges()
        Return ds
    End Function

#Region "Session"
    Public Function CheckAuthentication(ByVal strGuid As String, ByVal intEngID As Integer, ByVal intDomainId As Integer, ByVal strFromServiceCenter As String, ByVal intUserID As Integer) As Boolean
        SyncLock htEngagements
            Return strGuid = strSessionGuid AndAlso htEngagements.ContainsKey(intEngID)
        End SyncLock
    End Function

    Public Function CompareGUID(ByVal strGuid As String) As Boolean
        Return strGuid = strSessionGuid
    End Function

    Public Function SetSession(ByVal strGuid As String) As Boolean
        Return strGuid = strSessionGuid
    End Function
#End Region

#Region "Ratings"
    ''' <summary>
    ''' The counts SaveRatingData kept for the engagement, comma-separated: forms not captured, fields not
    ''' captured, fields not verified.
    ''' </summary>
    Public Function GetRatingData(ByVal strGuid As String, ByVal intEngagementId As Integer) As String
        SyncLock htKept
            If Not htKept.ContainsKey("RatingData|" & intEngagementId) Then Return ""
            Return String.Join(",", htKept("RatingData|" & intEngagementId).Skip(2).Select(Function(o) CStr(o)))
        End SyncLock
    End Function
#End Region

#Region "Lead-sheet variances"
    Private Function Variances(ByVal intEngagementID As Integer) As DataTable
        Return EngagementTable(htVariances, intEngagementID, "Variances2007", "VarianceID:Int32", "SheetName", "Row", "Col", "Value", "FormInstanceID:Int32", "CurrentRange")
    End Function

    ''' <summary>
    ''' A variance is kept by sheet, row and column: saving one there again changes it. Answers its ID.
    ''' </summary>
    Public Function SaveVariance2007(ByVal strGUID As String, ByVal EngagementID As Integer, ByVal SheetName As String, ByVal row As String, ByVal col As String, ByVal value As String, ByVal FormInstanceID As Integer, ByVal CurrentRange As String) As Integer
        SyncLock htVariances
            Dim dt As DataTable = Variances(EngagementID)
            Dim dr As DataRow = dt.Rows.Cast(Of DataRow).FirstOrDefault(Function(r) CStr(r("SheetName")) = SheetName AndAlso CStr(r("Row")) = row AndAlso CStr(r("Col")) = col)
            If dr Is Nothing Then dr = dt.Rows.Add(NextID(), SheetName, row, col)
            dr("Value") = value
            dr("FormInstanceID") = FormInstanceID
            dr("CurrentRange") = CurrentRange
            dt.AcceptChanges()
            Return CInt(dr("VarianceID"))
        End SyncLock
    End Function

    ''' <summary>
    ''' Saves each row of the table sent (columns named as GetVariances2007 names them); answers all the
    ''' engagement's variances.
    ''' </summary>
    Public Function SaveBatchVariance2007(ByVal strGUID As String, ByVal bytWSReturn() As Byte, ByVal intEngId As Integer) As DataSet
        Dim dtSent As DataTable = DirectCast(Unpack(bytWSReturn), WSReturn).DatasetObject.Tables(0)
        For Each dr As DataRow In dtSent.Rows
            Dim objValueOf As Func(Of String, Object) = Function(c) If(dtSent.Columns.Contains(c) AndAlso Not IsDBNull(dr(c)), dr(c), "")
            SaveVariance2007(strGUID, intEngId, CStr(objValueOf("SheetName")), CStr(objValueOf("Row")), CStr(objValueOf("Col")), CStr(objValueOf("Value")), CInt(Val(objValueOf("FormInstanceID"))), CStr(objValueOf("CurrentRange")))
        Next
        Return GetVariances2007(strGUID, intEngId)
    End Function

    ''' <summary>
    ''' Deletes the variance of that ID, or with ID 0 the one at that sheet, row and column; answers the
    ''' number deleted.
    ''' </summary>
    Public Function DeleteVariance2007(ByVal strGUID As String, ByVal VarianceId As Integer, ByVal EngagementID As Integer, ByVal SheetName As String, ByVal row As String, ByVal col As String, ByVal currentrange As String) As Integer
        SyncLock htVariances
            Dim dt As DataTable = Variances(EngagementID)
            Dim arrRows() As DataRow = dt.Rows.Cast(Of DataRow).Where(Function(r) If(VarianceId <> 0, CInt(r("VarianceID")) = VarianceId, CStr(r("SheetName")) = SheetName AndAlso CStr(r("Row")) = row AndAlso CStr(r("Col")) = col)).ToArray()
            For Each dr As DataRow In arrRows
                dt.Rows.Remove(dr)
            Next
            Return arrRows.Length
        End SyncLock
    End Function

    Public Function GetVariances2007(ByVal strGuid As String, ByVal intEngagementId As Integer) As DataSet
        SyncLock htVariances
            Return Selected(Variances(intEngagementId), "")
        End SyncLock
    End Function

    ''' <summary>
    ''' The number of variances the engagement holds, as text.
    ''' </summary>
    Public Function UpdateDiffVarianceData(ByVal strGUID As String, ByVal EngagementID As Integer, ByVal CurrLSDiffID As Integer) As String
        SyncLock htVariances
            Return CStr(Variances(EngagementID).Rows.Count)
        End SyncLock
    End Function
#End Region

#Region "Forms added to the engagement (spdatabaseservice and the wizard share them)"
    Private Function Forms(ByVal intEngagementID As Integer) As DataTable
        Return EngagementTable(htForms, intEngagementID, "EngagementForms", "EngagementFormID:Int32", "FormTypeID:Int32", "TaxFormID:Int32", "ParentFormID", "TreeID:Int32",
                               "FormName", "IdentifierDescription", "IdentifierValue", "Data", "UserID:Int32")
    End Function

    Private Function AddForm(ByVal intEngagementID As Integer, ByVal intFormTypeID As Integer, ByVal intTaxFormID As Integer, ByVal strParentFormID As String, ByVal intTreeID As Integer,
                             ByVal strDescription As String, ByVal strValue As String, ByVal intUserID As Integer) As DataSet
        SyncLock htForms
            Dim intID As Integer = NextID()
            Forms(intEngagementID).Rows.Add(intID, intFormTypeID, intTaxFormID, strParentFormID, intTreeID, "", strDescription, strValue, "", intUserID)
            Return Selected(Forms(intEngagementID), "EngagementFormID = " & intID)
        End SyncLock
    End Function

    Private Function FindForm(ByVal intEngagementID As Integer, ByVal intEngagementFormID As Integer) As DataRow
        Dim dr As DataRow = Forms(intEngagementID).Select("EngagementFormID = " & intEngagementFormID).FirstOrDefault()
        If dr Is Nothing Then Throw New ApplicationException("Engagement " & intEngagementID & " has no form " & intEngagementFormID & ".")
        Return dr
    End Function

    ''' <summary>
    ''' The wrapper sends its parent form in strEngPageID and its form type in intObjtype.
    ''' </summary>
    Public Function WSAddNewFormSave_1(ByVal strguid As String, ByVal intEngagementID As Integer, ByVal intuserId As Integer, ByVal intTaxSoftwareID As Integer, ByVal intAssociatedID As Integer,
                                       ByVal strFormIdentifierDescription As String, ByVal strFormIdentifierValue As String, ByVal strFormIdentifierFormFieldID As String, ByVal strFormIdenGroupFieldID As String,
                                       ByVal strIdenProformadDataID As String, ByVal strMandatoryFieldDesc As String, ByVal strMandatoryFieldValue As String, ByVal strMandatoryFormFieldID As String,
                                       ByVal strMandatoryGroupFieldID As String, ByVal strManProformadDataID As String, ByVal strEngPageID As String, ByVal intObjtype As Integer, ByVal intTaxFormID As Integer,
                                       ByVal intMaxTreeId As Integer, ByVal intParentTreeId As Integer) As DataSet
        Return AddForm(intEngagementID, intObjtype, intTaxFormID, strEngPageID, intMaxTreeId + 1, strFormIdentifierDescription, strFormIdentifierValue, intuserId)
    End Function

    ''' <summary>
    ''' Changes the form's identifier; answers the form's ID.
    ''' </summary>
    Public Function WSEditNewFormSave_1(ByVal strguid As String, ByVal intEngagementID As Integer, ByVal intuserId As Integer, ByVal intTaxSoftwareID As Integer, ByVal intTreeID As Integer, ByVal intFormID As Integer,
                                        ByVal strFormIdentifierFormFieldID As String, ByVal strFormIdenGroupFieldID As String, ByVal strIdenProformadDataID As String, ByVal strFormIdentifierDescription As String,
                                        ByVal strFormIdentifierValue As String, ByVal strEngFormIdentifierFormFieldID As String, ByVal strMandatoryFormFieldID As String, ByVal strMandatoryGroupFieldID As String,
                                        ByVal strManProformadDataID As String, ByVal strMandatoryFieldDesc As String, ByVal strMandatoryFieldValue As String, ByVal strEngFormMandatoryFormFieldID As String,
                                        ByVal intTaxFormID As Integer) As String
        SyncLock htForms
            Dim dr As DataRow = FindForm(intEngagementID, intFormID)
            dr("IdentifierDescription") = strFormIdentifierDescription
            dr("IdentifierValue") = strFormIdentifierValue
            dr("UserID") = intuserId
            Return CStr(intFormID)
        End SyncLock
    End Function

    Public Function WSEditNewFormSave(ByVal strguid As String, ByVal intEngagementID As Integer, ByVal intuserId As Integer, ByVal intTaxSoftwareID As Integer, ByVal intTreeID As Integer, ByVal intFormID As Integer,
                                      ByVal strFormIdentifierFormFieldID As String, ByVal strFormIdenGroupFieldID As String, ByVal strIdenProformadDataID As String, ByVal strFormIdentifierDescription As String,
                                      ByVal strFormIdentifierValue As String, ByVal strEngFormIdentifierFormFieldID As String, ByVal strMandatoryFormFieldID As String, ByVal strMandatoryGroupFieldID As String,
                                      ByVal strManProformadDataID As String, ByVal strMandatoryFieldDesc As String, ByVal strMandatoryFieldValue As String, ByVal strEngFormMandatoryFormFieldID As String,
                                      ByVal intTaxFormID As Integer) As Object
        WSEditNewFormSave_1(strguid, intEngagementID, intuserId, intTaxSoftwareID, intTreeID, intFormID, strFormIdentifierFormFieldID, strFormIdenGroupFieldID, strIdenProformadDataID,
                            strFormIdentifierDescription, strFormIdentifierValue, strEngFormIdentifierFormFieldID, strMandatoryFormFieldID, strMandatoryGroupFieldID, strManProformadDataID,
                            strMandatoryFieldDesc, strMandatoryFieldValue, strEngFormMandatoryFormFieldID, intTaxFormID)
        Return Nothing
    End Function

    ''' <summary>
    ''' The engagement's forms of the form type.
    ''' </summary>
    Public Function GetTaxSoftwareForms(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intFormTypeID As Integer) As DataSet
        SyncLock htForms
            Return Selected(Forms(intEngagementID), "FormTypeID = " & intFormTypeID)
        End SyncLock
    End Function

    Public Function UpdateEngFormAdd(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intParentFormID As Integer, ByVal intFormTypeID As Integer, ByVal intTaxFormID As Integer,
                                     ByVal intTaxSoftwareID As Integer, ByVal intUserID As Integer, ByVal intMaxTreeID As Integer, ByVal intParentTreeID As Integer, ByVal strFormIDentifierDesc As String,
                                     ByVal strFormIDentifierVal As String, ByVal strIdentifierFormFieldID As String, ByVal strIdenGroupFieldID As String, ByVal strIdenProformadDataID As String,
                                     ByVal strArrMandatoryFieldDesc As String, ByVal strArrMandatoryFieldVal As String, ByVal strArrMandatoryFormFieldID As String, ByVal strArrGroupFieldID As String,
                                     ByVal strArrMandatoryProformadDataID As String) As DataSet
        Return AddForm(intEngagementID, intFormTypeID, intTaxFormID, CStr(intParentFormID), intMaxTreeID + 1, strFormIDentifierDesc, strFormIDentifierVal, intUserID)
    End Function

    ''' <summary>
    ''' The engagement's forms of the form type under the parent form.
    ''' </summary>
    Public Function GetEngFormAdd(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intParentFormID As Integer, ByVal intFormTypeID As Integer, ByVal intTaxFormID As Integer) As DataSet
        SyncLock htForms
            Return Selected(Forms(intEngagementID), "FormTypeID = " & intFormTypeID & " AND ParentFormID = '" & intParentFormID & "'")
        End SyncLock
    End Function

    Public Function GetEngFormEdit(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngFormID As Integer) As DataSet
        SyncLock htForms
            Return Selected(Forms(intEngagementID), "EngagementFormID = " & intEngFormID)
        End SyncLock
    End Function

    ''' <summary>
    ''' Answers "" when the form was changed, else what kept it from it.
    ''' </summary>
    Public Function UpdateEngFormEdit(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementFormID As Integer, ByVal strFormName As String, ByVal strData As String, ByVal intUserID As Integer) As String
        SyncLock htForms
            Try
                Dim dr As DataRow = FindForm(intEngagementID, intEngagementFormID)
                dr("FormName") = strFormName
                dr("Data") = strData
                dr("UserID") = intUserID
                Return ""
            Catch ex As ApplicationException
                Return ex.Message
            End Try
        End SyncLock
    End Function

    Public Function DeleteEngForm(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementFormID As Integer) As String
        SyncLock htForms
            Try
                Forms(intEngagementID).Rows.Remove(FindForm(intEngagementID, intEngagementFormID))
                Return ""
            Catch ex As ApplicationException
                Return ex.Message
            End Try
        End SyncLock
    End Function
#End Region

#Region "Export"
    Private Function ExportFile(ByVal intEngagementID As Integer, ByVal strFileName As String) As String
        Return Path.Combine(Path.GetDirectoryName(strPageFolder), "exports", CStr(intEngagementID), Path.GetFileName(strFileName))
    End Function

    ''' <summary>
    ''' Writes the engagement's fields as last saved (verified value, else the captured one) to the export
    ''' file, an XML file under the server's folder.
    ''' </summary>
    Public Function StartExport(ByVal strGuid As String, ByVal lngagementid As Integer, ByVal strFileName As String, ByVal intGoSystemExport As Integer) As Object
        Dim objEng As Engagement = LoadEngagement(lngagementid)
        Dim objExport As New XElement("Export", New XAttribute("EngagementID", objEng.ID), New XAttribute("ClientNumber", objEng.ClientNumber & ""), New XAttribute("TaxYear", objEng.TaxYear),
            From objPage In objEng.arrRENVIVANPage Where Not objPage Is Nothing From objRef In objPage.arrRENVIVANReference Where Not objRef Is Nothing
            Select New XElement("Field", New XAttribute("FaxDWPCode", objRef.FaxDWPCode & ""), New XAttribute("Value", If(objRef.VerifiedValue <> "", objRef.VerifiedValue, objRef.Value & ""))))
        Directory.CreateDirectory(Path.GetDirectoryName(ExportFile(lngagementid, strFileName)))
        objExport.Save(ExportFile(lngagementid, strFileName))
        Return Nothing
    End Function

    Public Function GetFile(ByVal strGuid As String, ByVal strFilename As String, ByVal intEngagementId As Integer) As String
        If Not File.Exists(ExportFile(intEngagementId, strFilename)) Then Return ""
        Return File.ReadAllText(ExportFile(intEngagementId, strFilename))
    End Function

    Public Function XmlGetFile(ByVal strGuid As String, ByVal strFileName As String, ByVal intEngId As Integer) As Byte()
        If Not File.Exists(ExportFile(intEngId, strFileName)) Then Return Nothing
        Return File.ReadAllBytes(ExportFile(intEngId, strFileName))
    End Function

    Public Function GetLacFile(ByVal strGuid As String, ByVal strFileName As String, ByVal strEngID As String) As Byte()
        Return XmlGetFile(strGuid, strFileName, CInt(strEngID))
    End Function

    ''' <summary>
    ''' The export file's fields, one row each: code and value.
    ''' </summary>
    Public Function GetUltraAllFile(ByVal strGuid As String, ByVal strFileName As String, ByVal intEngId As Integer) As Object()()
        If Not File.Exists(ExportFile(intEngId, strFileName)) Then Return Nothing
        Return XElement.Load(ExportFile(intEngId, strFileName)).Elements("Field").Select(Function(f) New Object() {f.@FaxDWPCode, f.@Value}).ToArray()
    End Function

    ''' <summary>
    ''' Answers the number of bytes of the export file handed on (0 when there is none).
    ''' </summary>
    Public Function TransferAxFile(ByVal strGuid As String, ByVal strFileName As String, ByVal intEngagementId As Integer) As Integer
        If Not File.Exists(ExportFile(intEngagementId, strFileName)) Then Return 0
        Return CInt(New FileInfo(ExportFile(intEngagementId, strFileName)).Length)
    End Function

    ''' <summary>
    ''' An export is valid once the engagement has an export file.
    ''' </summary>
    Public Function blnCheckValidExport_Pro(ByVal strGuid As String, ByVal EngID As Integer) As Boolean
        Dim strFolder As String = Path.GetDirectoryName(ExportFile(EngID, "x"))
        Return Directory.Exists(strFolder) AndAlso Directory.GetFiles(strFolder).Length > 0
    End Function
#End Region

#Region "Engagement and pages"
    Public Function PopulateEngagement(ByVal strGuid As String, ByVal lngEngagementId As Long, ByVal blnFDTData As Boolean) As Byte()
        Return PopulateAll(strGuid, 0, CInt(lngEngagementId))
    End Function

    Public Function PopulatePages(ByVal strGuid As String, ByVal lngEngagementId As Long) As Engagement
        Return LoadEngagement(CInt(lngEngagementId))
    End Function

    Public Function CalculateOCR(ByVal strGuid As String, ByVal intEngId As Integer, ByVal blnPopulateVarianceOnly As Boolean) As Engagement
        Return LoadEngagement(intEngId)
    End Function
#End Region

#Region "AddImages"
    Private Function UploadPath(ByVal intEngagementID As Integer, ByVal strFileName As String) As String
        ' The wrappers double a file name's quotes for the service's SQL.
        Return Path.Combine(Path.GetDirectoryName(strPageFolder), "uploads", CStr(intEngagementID), Path.GetFileName(strFileName.Replace("''", "'")))
    End Function

    ''' <summary>
    ''' Writes the file's data to the server's folder, or adds it to what is there when not blnCreateFile.
    ''' </summary>
    Public Function UploadFile(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal strFileName As String, ByVal arrFileData() As Byte, ByVal blnCreateFile As Boolean) As Object
        LoadEngagement(intEngagementID)
        Directory.CreateDirectory(Path.GetDirectoryName(UploadPath(intEngagementID, strFileName)))
        Using objStream As New FileStream(UploadPath(intEngagementID, strFileName), If(blnCreateFile, FileMode.Create, FileMode.Append))
            objStream.Write(arrFileData, 0, arrFileData.Length)
        End Using
        Return Nothing
    End Function

    ''' <summary>
    ''' The document of an uploaded file comes back; a file not uploaded is an error.
    ''' </summary>
    Public Function CreatePagesAndThumbnail(ByVal sessionid As String, ByVal arrFileData() As Byte, ByVal FileType As String, ByVal intEngagementID As Integer, ByVal strdomain As String, ByVal intSecNo As Integer) As DocumentInfo
        Dim objDoc As DocumentInfo = DirectCast(Unpack(arrFileData), DocumentInfo)
        If Not File.Exists(UploadPath(intEngagementID, objDoc.FileName)) Then Throw New ApplicationException("Engagement " & intEngagementID & " has no file " & objDoc.FileName & ".")
        Return objDoc
    End Function

    Private Function Binder(ByVal intEngagementID As Integer) As DataTable
        Return EngagementTable(htBinders, intEngagementID, "BinderFiles", "FileName", "NoOfPages:Int32", "FileType:Int16", "SocDocType:Int16", "IsEmail:Int32")
    End Function

    Public Function UpdateBinderfileDetails(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal strfilename As String, ByVal intnoofPages As Integer, ByVal Filetype As Short, ByVal intSocDocType As Short, ByVal intISEmail As Integer) As Boolean
        SyncLock htBinders
            Binder(intEngagementID).Rows.Add(strfilename.Replace("''", "'"), intnoofPages, Filetype, intSocDocType, intISEmail)
            Return True
        End SyncLock
    End Function

    ''' <summary>
    ''' The files of the engagement's binder with their pages.
    ''' </summary>
    Public Function GetNoofPages(ByVal sessionid As String, ByVal intEngagementID As Integer) As DataSet
        SyncLock htBinders
            Return Selected(Binder(intEngagementID), "")
        End SyncLock
    End Function
#End Region

#Region "VerificationWizard steps"
    ''' <summary>
    ''' Opens the engagement for the session's wizard; the checker last sent for it comes back.
    ''' </summary>
    Public Function GetData(ByVal strGuid As String, ByVal intEngagementID As Integer) As Byte()
        LoadEngagement(intEngagementID)
        SyncLock htCheckers
            htWizardEngagements(strGuid) = intEngagementID
            Return If(htCheckers.ContainsKey(intEngagementID), htCheckers(intEngagementID), Nothing)
        End SyncLock
    End Function

    ''' <summary>
    ''' Keeps the checker of a step for the engagement the session opened and records the step.
    ''' </summary>
    Private Function WizardStep(ByVal strStep As String, ByVal strSessionID As String, ByVal arrChecker() As Byte) As Byte()
        SyncLock htCheckers
            If Not htWizardEngagements.ContainsKey(strSessionID) Then Throw New ApplicationException("The session has opened no engagement in the wizard.")
            Dim intEngagementID As Integer = htWizardEngagements(strSessionID)
            htCheckers(intEngagementID) = arrChecker
            If Not htSteps.ContainsKey(intEngagementID) Then htSteps(intEngagementID) = New HashSet(Of String)
            htSteps(intEngagementID).Add(strStep)
            Return arrChecker
        End SyncLock
    End Function

    ''' <summary>
    ''' The number of different steps taken for the engagement.
    ''' </summary>
    Public Function CheckSteps(ByVal strGuid As String, ByVal intEngagementID As Integer) As Integer
        SyncLock htCheckers
            Return If(htSteps.ContainsKey(intEngagementID), htSteps(intEngagementID).Count, 0)
        End SyncLock
    End Function

    Public Function UpdateVerifiedItem(ByVal strSessionID As String, ByVal arrChecker() As Byte) As Byte()
        Return WizardStep("VerifiedItem", strSessionID, arrChecker)
    End Function

    Public Function UpdateCorrectedItem(ByVal strSessionID As String, ByVal arrChecker() As Byte) As Byte()
        Return WizardStep("CorrectedItem", strSessionID, arrChecker)
    End Function

    Public Function UpdateParentAssociationItem(ByVal strSessionID As String, ByVal arrChecker() As Byte) As Byte()
        Return WizardStep("ParentAssociationItem", strSessionID, arrChecker)
    End Function

    Public Function UpdateParentAssociationItem_2011(ByVal strSessionID As String, ByVal arrChecker() As Byte, ByVal BlnSkipWizard As Boolean) As Byte()
        Return WizardStep("ParentAssociationItem", strSessionID, arrChecker)
    End Function

    Public Function UpdateTaxParentAssociationItem(ByVal strSessionID As String, ByVal arrChecker() As Byte) As Byte()
        Return WizardStep("TaxParentAssociationItem", strSessionID, arrChecker)
    End Function

    Public Function UpdateProformaAssociationItem(ByVal strSessionID As String, ByVal arrChecker() As Byte) As Byte()
        Return WizardStep("ProformaAssociationItem", strSessionID, arrChecker)
    End Function

    Public Function UpdateSupercededItem(ByVal strSessionID As String, ByVal arrChecker() As Byte) As Byte()
        Return WizardStep("SupercededItem", strSessionID, arrChecker)
    End Function

    Public Function UpdateDuplicateItem(ByVal strSessionID As String, ByVal arrChecker() As Byte) As Byte()
        Return WizardStep("DuplicateItem", strSessionID, arrChecker)
    End Function
#End Region
End Class
