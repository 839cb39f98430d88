' Wraps a WCF client for the add-ins service behind a singleton, so callers can fetch template,
' form, application and fax data as DataSets and push templates, pages and files to the server.
' GetInstance is the entry point: it builds the single AddInsSupport on first use and creates or
' rebuilds the shared proxyAddIns through CreateInstance. CreateInstance configures an HTTPS
' binding with Basic credentials taken from TemplateDesignerData. Nearly every public method
' forwards its arguments to one proxy call, turns a SoapException into the fixed message from
' ThrowException and rethrows anything else. Objects sent to the service are packed into byte
' arrays with BinaryFormatter, and page images go up in one-million-byte chunks.
Imports System
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports System.Xml.Serialization
Imports System.IO
Imports System.Net
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Web.Services.Protocols
Imports AlriDorNew

''' <summary>
''' Instances come only from GetInstance because the constructor is private, so the instance fields
''' below belong to that one object, while the proxy is Shared.
''' </summary>
Public Class AddInsSupport
    Private strguid As String
    Property Guid() As String
        Get
            Return strguid
        End Get
        Set(ByVal value As String)
            strguid = value
        End Set
    End Property

    Public dsSuper As New DataSet
    Private objReturnRepeatableGroupid As New ValidateReptableGroup
    Public intFormulaid As Integer = 0
    ''' <summary>
    ''' Shared client used by every wrapper method. It is Nothing until CreateInstance succeeds, and
    ''' GetInstance replaces it when it is Nothing or Faulted. A wrapper called while it is Nothing
    ''' fails with a NullReferenceException, which its general Catch rethrows.
    ''' </summary>
    Shared proxyAddIns As AddInsServiceReference.AddInsServiceClient

    ''' <summary>
    ''' Like the other wrappers, returns the proxy's result directly. A SoapException is replaced by
    ''' ThrowException's fixed message, and any other exception is rethrown as the same exception
    ''' object.
    ''' </summary>
    Public Function PopulateForms(ByVal TaxYear As Integer, ByVal intAccountid As Integer) As DataSet
        Try
            Return proxyAddIns.PopulateForms(TaxYear, intAccountid)
        Catch ex As SoapException
            ThrowException()
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Public Function GetTaxYear(ByVal accountId As Integer) As DataSet
        Try
            Return proxyAddIns.GetTaxYear(accountId)
        Catch ex As SoapException
            ThrowException()
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    'Gets the Different Orientation in the database

    Public Function PopulateOrientation() As DataSet
        Try
            Return proxyAddIns.GetOrientation
        Catch ex As SoapException
            ThrowException()
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Builds a one-column table holding each distinct value of FieldName once, in ascending order.
    ''' Select with an empty filter and FieldName as the sort returns every row sorted, so equal
    ''' values sit together and only a change from the previous value adds a row: values 3, 1, 3, 2
    ''' come out as 1, 2, 3. FieldName must be a column of SourceTable, otherwise Columns(FieldName)
    ''' is Nothing and reading DataType throws.
    ''' </summary>
    Public Function SelectDistinct(ByVal TableName As String, ByVal SourceTable As DataTable, ByVal FieldName As String) As DataTable

        Dim dt As New DataTable(TableName)
        Dim ds As New DataSet
        Dim LastValue As Object = Nothing
        dt.Columns.Add(FieldName, SourceTable.Columns(FieldName).DataType)
        For Each dr As DataRow In SourceTable.Select("", FieldName)
            ' LastValue starts as Nothing, so the first sorted row is always added. DBNull.Value
            ' is not Nothing, so a run of nulls adds one row and later rows are compared through
            ' ColumnEqual.
            If LastValue Is Nothing OrElse Not (ColumnEqual(LastValue, dr(FieldName))) Then
                LastValue = dr(FieldName)
                dt.Rows.Add(New Object() {LastValue})
            End If
        Next
        Return dt
    End Function

    Private Function ColumnEqual(ByVal A As Object, ByVal B As Object) As Boolean

        ' Compares two values to see if they are equal. Also compares DBNULL.Value.
        ' Note: If your DataTable contains object fields, you must extend this
        ' function to handle them in a meaningful way if you intend to group on them.

        If A Is DBNull.Value And B Is DBNull.Value Then ' both are DBNull.Value
            Return True
        End If
        If A Is DBNull.Value Or B Is DBNull.Value Then ' only one is DBNull.Value
            Return False
        End If
        ' Both arguments are typed Object, so = is resolved at run time from the values' actual
        ' types.
        Return (A = B) ' value type standard comparison
    End Function

    Public Function PopulateTemplateData() As DataSet
        Try
            Return proxyAddIns.GetTemplateData
        Catch ex As SoapException
            ThrowException()
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Public Function PopulateViewFormData(ByVal intApplicationId As Integer) As DataSet
        Try
            Return proxyAddIns.GetViewFormData(intApplicationId)
        Catch ex As SoapException
            ThrowException()
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function GetApplicationRepetableGroupData(ByVal intApplicationId As Integer, ByVal Identifier As String) As DataSet
        Try
            Return proxyAddIns.GetApplicationRepetableGroupData(intApplicationId, Identifier)
        Catch ex As SoapException
            ThrowException()
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' _self holds the one instance GetInstance returns, and _urlType keeps the last argument
    ''' passed to GetInstance.
    ''' </summary>
    Private Shared _self As AddInsSupport
    Private Shared _urlType As String

#Region "WCF services code"

    ''' <summary>
    ''' Used as the process-wide certificate callback. A server certificate is accepted only when
    ''' the SSL checks report no errors at all, so a name mismatch or an untrusted chain makes the
    ''' HTTPS call fail.
    ''' </summary>
    Private Shared Function ValidateServerCertificate(ByVal sender As Object, _
                    ByVal certificate As System.Security.Cryptography.X509Certificates.X509Certificate, _
                    ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, _
                    ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) _
                    As Boolean
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function

    Private Shared Sub CreateInstance()
        Try
            ' The callback is set on ServicePointManager, so it applies to every HTTPS request in
            ' the app domain and is set again on each CreateInstance.
            ServicePointManager.ServerCertificateValidationCallback = New Net.Security.RemoteCertificateValidationCallback(AddressOf ValidateServerCertificate)

            Dim binding As New ServiceModel.WSHttpBinding()
            ' Maximum sizes let large DataSets and the one-million-byte upload chunks pass without
            ' hitting the default message and quota limits.
            binding.MaxBufferPoolSize = Integer.MaxValue
            binding.MaxReceivedMessageSize = Integer.MaxValue
            ' One-hour send and receive timeouts give long uploads and slow queries up to an hour
            ' before a call times out.
            binding.ReceiveTimeout = New TimeSpan(1, 0, 0)
            binding.SendTimeout = New TimeSpan(1, 0, 0)
            ' HTTPS carries the transport and the user name and password travel as HTTP Basic
            ' (set on the HTTPS transport element below, where Mono's WCF reads it), so strWSUrl
            ' must be an https address.
            binding.Security.Mode = SecurityMode.Transport
            binding.Security.Transport.ClientCredentialType = HttpClientCredentialType.Basic

            binding.ReaderQuotas.MaxArrayLength = Integer.MaxValue
            binding.ReaderQuotas.MaxBytesPerRead = Integer.MaxValue

            ' Wrapping the WSHttpBinding in a CustomBinding exposes its binding elements, so the
            ' HTTPS transport element can be edited directly.
            Dim basicBinding As New CustomBinding(binding)
            ' With Transport security the element list holds an HTTPS transport element, so Find
            ' returns it. If it were absent, the null reference would land in the Catch and leave
            ' proxyAddIns Nothing.
            basicBinding.Elements.Find(Of HttpsTransportBindingElement)().AuthenticationScheme = AuthenticationSchemes.Basic
            proxyAddIns = New AddInsServiceReference.AddInsServiceClient(basicBinding, GetEndpointAddress("AddInsService.svc"))
            proxyAddIns.ClientCredentials.UserName.UserName = TemplateDesignerData.UserName
            proxyAddIns.ClientCredentials.UserName.Password = TemplateDesignerData.Password
            ' Message credentials refused to open without a user name; Basic on the transport opens and fails each call
            ' instead, so a proxy made while no one is logged in would be kept after the login.
            If String.IsNullOrEmpty(TemplateDesignerData.UserName) Then Throw New InvalidOperationException("No user name for the service.")
            ' A freshly constructed client is in the Created state, so it is opened here and
            ' callers get a ready channel.
            If Not proxyAddIns.State = ServiceModel.CommunicationState.Opened Then
                proxyAddIns.Open()
            End If
        Catch ex As Exception
            ' Any failure leaves proxyAddIns Nothing, including a malformed URL, the empty user
            ' name check or a failed Open. The next GetInstance call then tries again instead of
            ' keeping a broken client.
            proxyAddIns = Nothing
        End Try
    End Sub

    Private Shared Function GetEndpointAddress(ByVal serviceName As String) As EndpointAddress
        Dim address As EndpointAddress = Nothing

        If address Is Nothing Then
            Dim strAddress As String = String.Empty
            ' The service file name is appended after a slash, so a trailing slash on strWSUrl
            ' would give a double slash. New Uri throws for a malformed or relative address, and
            ' CreateInstance catches it.
            strAddress = TemplateDesignerData.strWSUrl + "/" + serviceName
            address = New EndpointAddress(New Uri(strAddress), New AddressHeader() {})
        End If

        Return address
    End Function

    ''' <summary>
    ''' Returns the singleton typed as Object, so callers must cast it to AddInsSupport. The first
    ''' call constructs the instance, which already runs CreateInstance; if that attempt left the
    ''' proxy Nothing, the check below tries once more in the same call.
    ''' </summary>
    Public Shared Function GetInstance(ByVal urlType As String) As Object
        _urlType = urlType
        If _self Is Nothing Then
            _self = New AddInsSupport
        End If
        If proxyAddIns Is Nothing Then
            CreateInstance()
        Else
            ' A Faulted WCF channel cannot be reused, so the client is dropped and rebuilt. An
            ' Opened client, or one in any other state, is kept as is.
            If proxyAddIns.State = ServiceModel.CommunicationState.Faulted Then
                proxyAddIns = Nothing
                CreateInstance()
            End If
        End If
        Return _self
    End Function

    'Create singlton class
    Private Sub New()
        Dim t, strUrl
        ' setUrl is called before CreateInstance reads TemplateDesignerData.strWSUrl to build the
        ' endpoint; strUrl is passed while still Nothing.
        TemplateDesignerData.setUrl(strUrl)
        t = Now
        CreateInstance()
    End Sub
#End Region

    Public Function GetOutPutData(ByVal intApplicationID As Integer) As System.Data.DataSet
        Try
            Return proxyAddIns.GetOutPutData(intApplicationID)
        Catch ex As SoapException
            ThrowException()
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Function GetTemplateDesignData(ByVal intTemplateID As Integer, ByVal intVersionID As Integer) As System.Data.DataSet
        Try
            Return proxyAddIns.GetTemplateDesignData(intTemplateID, intVersionID)
        Catch ex As SoapException
            ThrowException()
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Saves template metadata, then uploads the file bytes, and returns the template id from
    ''' SaveTemplate. For a new name the upload is sent with True. For an existing name the user is
    ''' asked in a modal Yes/No box, and only Yes saves and uploads with False; answering No sends
    ''' nothing and returns 0.
    ''' </summary>
    Function UploadBytes(ByVal intAccountID As Integer, ByVal byteFileInformation As Byte(), ByVal strTemplateName As String, _
ByVal intVersion As Integer, ByVal intNoOfSheets As Integer, ByVal cSylanexTemplate As Char, _
ByVal cAutoselected As Char, ByVal cisactive As Char, ByVal strUserName As String, ByVal UserID As Integer) As Integer
        Try
            Dim intTemplateid As Integer = 0
            If Not proxyAddIns.IsTemplateExist(strTemplateName, intAccountID) Then
                ' SaveTemplate runs before UploadTemplate, so the metadata is written even if the
                ' file upload then fails.
                intTemplateid = proxyAddIns.SaveTemplate(strTemplateName, intVersion, intNoOfSheets, TemplateDesignerData.strEmailDomain, intAccountID, cSylanexTemplate, cAutoselected, cisactive, strUserName, UserID)
                proxyAddIns.UploadTemplate(byteFileInformation, TemplateDesignerData.strEmailDomain, strTemplateName, True)
            Else
                If MsgBox("Template already exists." & Chr(13) & " Do you want to replace it ? ", MsgBoxStyle.YesNo, "Loan Beam") = MsgBoxResult.Yes Then
                    intTemplateid = proxyAddIns.SaveTemplate(strTemplateName, intVersion, intNoOfSheets, TemplateDesignerData.strEmailDomain, intAccountID, cSylanexTemplate, cAutoselected, cisactive, strUserName, UserID)
                    proxyAddIns.UploadTemplate(byteFileInformation, TemplateDesignerData.strEmailDomain, strTemplateName, False)
                End If
            End If
            Return intTemplateid
        Catch ex As SoapException
            ThrowException()
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Sends the repeatable-group DataSet with the template id and returns the DataSet the service
    ''' sends back.
    ''' </summary>
    Function SaveGetRepatableGroupData(ByVal RepatableGropData As DataSet, ByVal intTemplateid As Integer) As DataSet
        Try
            Return proxyAddIns.SaveGetRepatableGroupData(RepatableGropData, intTemplateid)
        Catch ex As SoapException
            ThrowException()
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Public Sub SaveTemplateDesign(ByVal intTemplateID As Integer, ByVal dsTemplateDesignerData As DataSet)
        Try
            proxyAddIns.SaveTemplateDesign(intTemplateID, dsTemplateDesignerData)
        Catch ex As SoapException
            ThrowException()
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Function GetLoanApplicationInfo(ByVal strSPLBFileID As String) As DataSet
        Try
            Return proxyAddIns.GetLoanApplicationInfo(strSPLBFileID)
        Catch ex As SoapException
            ThrowException()
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' BinaryFormatter packs the whole LoanApplication into bytes for one call. The function
    ''' returns True whenever it returns at all, since every failure path throws.
    ''' </summary>
    Public Function UpdatePagesToDB(ByVal objLoanApplication As LoanApplication, ByVal blnIsResubmitted As Boolean) As Boolean

        'Update Pages Details
        Try
            Dim byteLaonApplication As Byte() = PackObj_ByteArray(objLoanApplication)
            proxyAddIns.UpdateAllPageDetails(byteLaonApplication, blnIsResubmitted)
            Return True
        Catch ex As SoapException
            ThrowException()
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Reads the whole image file at LocalPagePath into memory, then sends the serialized Page with
    ''' every chunk. Chunks are one million bytes, the last one shorter: a 2,500,000-byte file goes
    ''' up as three calls at offsets 0, 1,000,000 and 2,000,000, with lengths 1,000,000, 1,000,000
    ''' and 500,000. An empty file makes no service call and still returns True.
    ''' </summary>
    Public Function UploadPageOnServer(ByVal strEmailDomain As String, ByVal objPage As Page) As Boolean
        Dim bytePage As Byte()
        Try
            Dim ChunkedData As Byte()
            Dim FileData As Byte()
            Dim ChunkSize As Integer = 1000000
            Dim ChunkLen As Integer = 0
            Dim blnIsFirstTime As Boolean = True

            'Get Page object in bytes format
            bytePage = PackPage_ByteArray(objPage)

            FileData = ConvertFileToBytes(objPage.LocalPagePath)

            'Start Chunking the file here
            Dim o As Integer = 0
            ' The loop ends once o reaches or passes the file length, so stepping by a full
            ' ChunkSize after the short final chunk stops it.
            While o < FileData.Length

                'If remaining length to be read is less than nOriginal number of bytes, set ChunkLen to remaining length.
                If (o + ChunkSize) > FileData.Length Then
                    ' Only the last chunk can be shorter; it holds the bytes left after the final
                    ' full step.
                    ChunkLen = FileData.Length - o
                Else
                    ChunkLen = ChunkSize
                End If

                ChunkedData = New Byte(ChunkLen) {}

                Array.Copy(FileData, o, ChunkedData, 0, ChunkLen)

                ' Only the chunk at offset 0 is flagged as first, which lets the service tell the
                ' opening chunk from the ones that follow.
                If o = 0 Then
                    blnIsFirstTime = True
                Else
                    blnIsFirstTime = False
                End If

                'The new chunk is filled into this array and sent to the web server. 
                proxyAddIns.UploadPagesOnServer(objPage.ApplicationID, strEmailDomain, bytePage, ChunkedData, blnIsFirstTime)

                'Increment the start position in the original file for the next iteration.
                o += ChunkSize
            End While

            Return True
        Catch ex As SoapException
            ThrowException()
        Catch ex As Exception
            Throw ex
        Finally
            bytePage = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Uses the same chunking as UploadPageOnServer, reading the same LocalPagePath, but sends each
    ''' chunk to the proxy's Upload108DpiPage operation instead.
    ''' </summary>
    Public Function Upload108DpiPage(ByVal strEmailDomain As String, ByVal objPage As Page) As Boolean
        Dim bytePage As Byte()
        Try
            Dim ChunkedData As Byte()
            Dim FileData As Byte()
            Dim ChunkSize As Integer = 1000000
            Dim ChunkLen As Integer = 0
            Dim blnIsFirstTime As Boolean = True

            'Get Page object in bytes format
            bytePage = PackPage_ByteArray(objPage)

            FileData = ConvertFileToBytes(objPage.LocalPagePath)

            'Start Chunking the file here
            Dim o As Integer = 0
            While o < FileData.Length

                'If remaining length to be read is less than nOriginal number of bytes, set ChunkLen to remaining length.
                If (o + ChunkSize) > FileData.Length Then
                    ChunkLen = FileData.Length - o
                Else
                    ChunkLen = ChunkSize
                End If

                ChunkedData = New Byte(ChunkLen) {}

                Array.Copy(FileData, o, ChunkedData, 0, ChunkLen)

                If o = 0 Then
                    blnIsFirstTime = True
                Else
                    blnIsFirstTime = False
                End If

                'The new chunk is filled into this array and sent to the web server.
                proxyAddIns.Upload108DpiPage(objPage.ApplicationID, strEmailDomain, bytePage, ChunkedData, blnIsFirstTime)

                'Increment the start position in the original file for the next iteration.
                o += ChunkSize
            End While

            Return True
        Catch ex As SoapException
            ThrowException()
        Catch ex As Exception
            Throw ex
        Finally
            bytePage = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Serializes the FileDetails object and sends the given FileData in one call, without
    ''' chunking. blnCreateFile is passed through unchanged, and the id the service returns is
    ''' returned.
    ''' </summary>
    Public Function UploadFilesOnServer(ByVal ApplicationID As Integer, ByVal FileDetails As FileDetails, ByVal FileData As Byte(), ByVal blnCreateFile As Boolean) As Integer
        Dim FileDetailID As Integer
        Try
            Dim byteFileDetails As Byte() = PackObj_ByteArray(FileDetails)
            FileDetailID = proxyAddIns.UploadFilesOnServer(ApplicationID, byteFileDetails, FileData, blnCreateFile)
            Return FileDetailID
        Catch ex As SoapException
            ThrowException()
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Sends only the serialized FileDetails, with no file bytes, and returns the id the service
    ''' gives back.
    ''' </summary>
    Public Function UpdateFilesDetails(ByVal ApplicationID As Integer, ByVal FileDetails As FileDetails) As Integer
        Dim intFileDetailID As Integer
        Try
            Dim byteFileDetails As Byte() = PackObj_ByteArray(FileDetails)
            intFileDetailID = proxyAddIns.UpdateFilesDetails(ApplicationID, byteFileDetails)
            Return intFileDetailID
        Catch ex As SoapException
            ThrowException()
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Opens the file read-only and reads its full length in one Read call; the Finally closes the
    ''' stream on both success and failure. A missing file throws FileNotFoundException to the
    ''' caller.
    ''' </summary>
    Private Function ConvertFileToBytes(ByVal Filename As String) As Byte()
        Dim FileData As Byte() = Nothing
        Dim fsSource As FileStream = Nothing
        Try
            fsSource = New FileStream(Filename, FileMode.Open, System.IO.FileAccess.Read)
            ' Length - 1 is the upper bound, so the array has exactly Length elements, and an
            ' empty file gives an empty array.
            FileData = New Byte(fsSource.Length - 1) {}
            fsSource.Read(FileData, 0, fsSource.Length)
            Return FileData
        Catch ex As Exception
            Throw ex
        Finally
            If fsSource IsNot Nothing Then
                fsSource.Flush()
                fsSource.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Serializes any object with BinaryFormatter and returns the stream's bytes. The object's type
    ''' must be marked Serializable or Serialize throws SerializationException. ToArray copies the
    ''' whole stream regardless of its position.
    ''' </summary>
    Function PackObj_ByteArray(ByVal Obj As Object) As Byte()
        Dim ByteFormattedData As Byte()
        Dim MemoryStream1 As New MemoryStream
        Dim Formatter1 As New BinaryFormatter()
        Formatter1.Serialize(MemoryStream1, Obj)
        ReDim ByteFormattedData(MemoryStream1.Length)
        ByteFormattedData = MemoryStream1.ToArray()
        PackObj_ByteArray = ByteFormattedData
        MemoryStream1.Flush()
    End Function

    ''' <summary>
    ''' Packs the same way as PackObj_ByteArray, limited to a Page argument.
    ''' </summary>
    Function PackPage_ByteArray(ByVal objPage As Page) As Byte()
        Dim ByteFormattedData As Byte()
        Dim MemoryStream1 As New MemoryStream
        Dim Formatter1 As New BinaryFormatter()
        Formatter1.Serialize(MemoryStream1, objPage)
        ReDim ByteFormattedData(MemoryStream1.Length)
        ByteFormattedData = MemoryStream1.ToArray()
        PackPage_ByteArray = ByteFormattedData
        MemoryStream1.Flush()
    End Function

    ''' <summary>
    ''' Result is Object, so the service value is converted to Integer on return.
    ''' </summary>
    Public Function IsOutputFaxFormDataUpdated(ByVal ApplicationID As Integer, ByVal SubmissionQueueID As Integer) As Integer
        Dim Result As Object
        Try
            Result = proxyAddIns.IsOutputFaxFormDataUpdated(ApplicationID, SubmissionQueueID)
            Return Result
        Catch ex As SoapException
            ThrowException()
        Catch ex As Exception
            Throw ex
        Finally
            ' Return has already captured Result when Finally runs, so clearing it here does not
            ' change what the caller receives.
            Result = Nothing
        End Try
        Return Result
    End Function

    Public Function GetUpdatedOutputFaxFormData(ByVal ApplicationID As Integer, ByVal SubmissionQueueID As Integer) As DataSet
        Dim Result As Object
        Try
            Result = proxyAddIns.GetUpdatedOutputFaxFormData(ApplicationID, SubmissionQueueID)
            Return Result
        Catch ex As SoapException
            ThrowException()
        Catch ex As Exception
            Throw ex
        Finally
            Result = Nothing
        End Try
        Return Result
    End Function

    Public Function GetBackDatedOutputFaxFormData(ByVal ApplicationID As Integer, ByVal SubmissionQueueID As Integer) As DataSet
        Dim Result As Object
        Try
            Result = proxyAddIns.GetBackDatedOutputFaxFormData(ApplicationID, SubmissionQueueID)
            Return Result
        Catch ex As SoapException
            ThrowException()
        Catch ex As Exception
            Throw ex
        Finally
            Result = Nothing
        End Try
        Return Result
    End Function

    Public Function GetTemplateInformation(ByVal ApplicationID As Integer, ByVal Identifier As String) As DataSet
        Dim TemplateInfo As DataSet
        Try
            TemplateInfo = proxyAddIns.GetTemplateInformation(ApplicationID, Identifier)
            Return TemplateInfo
        Catch ex As SoapException
            ThrowException()
        Catch ex As Exception
            Throw ex
        Finally
        End Try
        Return TemplateInfo
    End Function

    Public Function GetMissingDocuments(ByVal ApplicationID As Integer) As DataSet
        Dim MissingDocInfo As DataSet
        Try
            MissingDocInfo = proxyAddIns.GetMissingDocuments(ApplicationID)
            Return MissingDocInfo
        Catch ex As SoapException
            ThrowException()
        Catch ex As Exception
            Throw ex
        Finally
        End Try
        Return MissingDocInfo
    End Function

    Public Function GetDocumentLists(ByVal ApplicationID As Integer) As DataSet
        Dim DocInfo As DataSet
        Try
            DocInfo = proxyAddIns.GetDocumentLists(ApplicationID)
            Return DocInfo
        Catch ex As SoapException
            ThrowException()
        Catch ex As Exception
            Throw ex
        Finally
        End Try
        Return DocInfo
    End Function

    ''' <summary>
    ''' processParam is packed with BinaryFormatter like the other objects, and the service's
    ''' Boolean answer is returned; any failure throws rather than returning False.
    ''' </summary>
    Public Function SubmissionProcess(ByVal ApplicationID As Integer, ByVal ActionID As Integer, ByVal JobLinkedWith As Integer, _
                                      ByVal IsResubmitted As Boolean, ByVal UserID As Integer, ByVal processParam As SubmissionProcessParams) As Boolean
        Dim Result As Boolean = False
        Try

            Dim byteProcessParam As Byte() = PackObj_ByteArray(processParam)
            Result = proxyAddIns.SubmissionProcess(ApplicationID, ActionID, JobLinkedWith, IsResubmitted, UserID, byteProcessParam)
            Return Result
        Catch ex As SoapException
            ThrowException()
        Catch ex As Exception
            Throw ex
        Finally
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Sends the count and reads nothing back; errors follow the usual SoapException mapping.
    ''' </summary>
    Public Sub UpdateApplicationFileCount(ByVal ApplicationID As Integer, ByVal FileCount As Integer)
        Try
            proxyAddIns.UpdateApplicationFileCount(ApplicationID, FileCount)
        Catch ex As SoapException
            ThrowException()
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Every wrapper calls this for a SoapException, so a SOAP fault of any cause reaches the
    ''' caller as a plain Exception with this fixed user-name message, and the original fault detail
    ''' is dropped. Since it always throws, the Catch blocks that call it never fall through to the
    ''' end of their functions.
    ''' </summary>
    Public Sub ThrowException()
        Throw New Exception("UserName does not exist,please create and activate user to login")
    End Sub

End Class
