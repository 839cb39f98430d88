Namespace AddInsServiceReference
    
    ''' <summary>
    ''' WCF proxy for IAddInsService. Every method hands its arguments unchanged to the channel and
    ''' blocks until the service replies. After a fault the channel is Faulted, and the client must
    ''' be replaced.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class AddInsServiceClient
        Inherits System.ServiceModel.ClientBase(Of Add_Ins_Helper.AddInsServiceReference.IAddInsService)
        Implements Add_Ins_Helper.AddInsServiceReference.IAddInsService
        
        ''' <summary>
        ''' With no arguments, the binding and address come from the application configuration file.
        ''' </summary>
        Public Sub New()
            ' Calls ClientBase's parameterless constructor, which looks up the endpoint for
            ' IAddInsService in the configuration file; if there is no matching endpoint, or more
            ' than one, construction throws.
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Picks the configuration endpoint by its name, which is needed when the configuration
        ''' holds more than one endpoint for this contract.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Takes the binding and behaviors from the named configuration endpoint but replaces its
        ''' address with remoteAddress. The string must parse as an absolute URI, or construction
        ''' throws.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the string form, but the caller hands in a ready EndpointAddress, so the URI is
        ''' parsed before this call. Any identity or headers on it are used as they are.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Uses the given binding and address and skips the configuration file. This is the form
        ''' Userhelper uses for its user-service client.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            ' Nothing is read from configuration here. Timeouts, message size limits and security
            ' mode are whatever the caller set on the binding before passing it in.
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' DataSets are serialized whole in each direction, so the size of the result counts
        ''' against the binding's message limits.
        ''' </summary>
        Public Function PopulateForms(ByVal TaxYear As Integer, ByVal intAccountid As Integer) As System.Data.DataSet Implements Add_Ins_Helper.AddInsServiceReference.IAddInsService.PopulateForms
            ' Channel is the typed proxy that ClientBase builds for IAddInsService. If the caller
            ' never opened the client, the first call through it opens it, and later calls reuse
            ' the same channel.
            Return MyBase.Channel.PopulateForms(TaxYear, intAccountid)
        End Function
        
        ''' <summary>
        ''' Takes no arguments, so every caller gets the same service-built DataSet for the current
        ''' server state.
        ''' </summary>
        Public Function GetOrientation() As System.Data.DataSet Implements Add_Ins_Helper.AddInsServiceReference.IAddInsService.GetOrientation
            ' A service fault surfaces from this call as a FaultException, and transport failures
            ' or timeouts surface as CommunicationException or TimeoutException. None of them is
            ' caught here.
            Return MyBase.Channel.GetOrientation
        End Function
        
        ''' <summary>
        ''' Follows the same no-argument pattern as GetOrientation. Nothing on this client caches
        ''' the result, so each call is a new round trip.
        ''' </summary>
        Public Function GetTemplateData() As System.Data.DataSet Implements Add_Ins_Helper.AddInsServiceReference.IAddInsService.GetTemplateData
            Return MyBase.Channel.GetTemplateData
        End Function
        
        ''' <summary>
        ''' The id is sent as given, with no range check on this side, so zero or negative ids reach
        ''' the service.
        ''' </summary>
        Public Function GetViewFormData(ByVal intApplicationId As Integer) As System.Data.DataSet Implements Add_Ins_Helper.AddInsServiceReference.IAddInsService.GetViewFormData
            Return MyBase.Channel.GetViewFormData(intApplicationId)
        End Function
        
        ''' <summary>
        ''' Both values go over the wire unchanged, and a Nothing Identifier is sent as a null
        ''' string rather than rejected here.
        ''' </summary>
        Public Function GetApplicationRepetableGroupData(ByVal intApplicationId As Integer, ByVal Identifier As String) As System.Data.DataSet Implements Add_Ins_Helper.AddInsServiceReference.IAddInsService.GetApplicationRepetableGroupData
            Return MyBase.Channel.GetApplicationRepetableGroupData(intApplicationId, Identifier)
        End Function
        
        ''' <summary>
        ''' Sends the whole DataSet and returns whatever DataSet the service sends back.
        ''' </summary>
        Public Function SaveGetRepatableGroupData(ByVal dsRepeatableGroup As System.Data.DataSet, ByVal intTemplateid As Integer) As System.Data.DataSet Implements Add_Ins_Helper.AddInsServiceReference.IAddInsService.SaveGetRepatableGroupData
            Return MyBase.Channel.SaveGetRepatableGroupData(dsRepeatableGroup, intTemplateid)
        End Function
        
        ''' <summary>
        ''' The file travels as one byte array in a single message, so its size is bounded by the
        ''' binding's message limits.
        ''' </summary>
        Public Sub UploadTemplate(ByVal byteFileInformation As Byte(), ByVal strEmailDomain As String, ByVal strTemplateName As String, ByVal blFileStatus As Boolean) Implements Add_Ins_Helper.AddInsServiceReference.IAddInsService.UploadTemplate
            MyBase.Channel.UploadTemplate(byteFileInformation, strEmailDomain, strTemplateName, blFileStatus)
        End Sub
        
        Public Function IsTemplateExist(ByVal strTemplateName As String, ByVal intAccountID As Integer) As Boolean Implements Add_Ins_Helper.AddInsServiceReference.IAddInsService.IsTemplateExist
            ' The Boolean is the service's answer for this name and account pair. Matching rules
            ' such as case sensitivity are applied by the service.
            Return MyBase.Channel.IsTemplateExist(strTemplateName, intAccountID)
        End Function
        
        ''' <summary>
        ''' The three Char flags are passed as single characters. Their accepted values are decided
        ''' by the service.
        ''' </summary>
        Public Function SaveTemplate(ByVal strTemplateName As String, ByVal intVersion As Integer, ByVal intNoOfSheets As Integer, ByVal strEmailDomain As String, ByVal intAccountID As Integer, ByVal cSylanexTemplate As Char, ByVal cAutoselected As Char, ByVal cisactive As Char, ByVal strUserName As String, ByVal UserID As Integer) As Integer Implements Add_Ins_Helper.AddInsServiceReference.IAddInsService.SaveTemplate
            ' Four of these parameters are Integer (intVersion, intNoOfSheets, intAccountID,
            ' UserID) and three are Char, so a call that swaps two of the same type still compiles
            ' but sends values into the wrong slots.
            Return MyBase.Channel.SaveTemplate(strTemplateName, intVersion, intNoOfSheets, strEmailDomain, intAccountID, cSylanexTemplate, cAutoselected, cisactive, strUserName, UserID)
        End Function
        
        Public Function GetVersion() As Integer Implements Add_Ins_Helper.AddInsServiceReference.IAddInsService.GetVersion
            ' The Integer comes straight back from the service, with no validation on this side.
            Return MyBase.Channel.GetVersion
        End Function
        
        Public Sub SaveTemplateDesign(ByVal intTemplateID As Integer, ByVal dsTemplateDesignerData As System.Data.DataSet) Implements Add_Ins_Helper.AddInsServiceReference.IAddInsService.SaveTemplateDesign
            ' Returns nothing, so a caller learns of a failure only through an exception. Every
            ' table and row of the DataSet is serialized into this one request.
            MyBase.Channel.SaveTemplateDesign(intTemplateID, dsTemplateDesignerData)
        End Sub
        
        ''' <summary>
        ''' Both byte arrays are passed through unchanged. The integer result is whatever the
        ''' service returns.
        ''' </summary>
        Public Function UploadPagesOnServer(ByVal ApplicationID As Integer, ByVal EmailDomain As String, ByVal objPageDetails As Byte(), ByVal arrPageData As Byte(), ByVal blnCreateFile As Boolean) As Integer Implements Add_Ins_Helper.AddInsServiceReference.IAddInsService.UploadPagesOnServer
            ' objPageDetails and arrPageData are both Byte(), so passing them in swapped order
            ' compiles and reaches the service unnoticed.
            Return MyBase.Channel.UploadPagesOnServer(ApplicationID, EmailDomain, objPageDetails, arrPageData, blnCreateFile)
        End Function
        
        ''' <summary>
        ''' Same argument shape as UploadPagesOnServer, but a separate service operation.
        ''' </summary>
        Public Function Upload108DpiPage(ByVal ApplicationID As Integer, ByVal EmailDomain As String, ByVal objPageDetails As Byte(), ByVal arrPageData As Byte(), ByVal blnCreateFile As Boolean) As Integer Implements Add_Ins_Helper.AddInsServiceReference.IAddInsService.Upload108DpiPage
            ' Because this operation has the same signature as UploadPagesOnServer, calling the
            ' wrong one compiles, and only the service's behavior differs.
            Return MyBase.Channel.Upload108DpiPage(ApplicationID, EmailDomain, objPageDetails, arrPageData, blnCreateFile)
        End Function
        
        ''' <summary>
        ''' The byte array is passed through unchanged, so its format must match what the service
        ''' expects to unpack.
        ''' </summary>
        Public Function UpdateAllPageDetails(ByVal ObjLoanApplicationByte As Byte(), ByVal IsResubmitted As Boolean) As Integer Implements Add_Ins_Helper.AddInsServiceReference.IAddInsService.UpdateAllPageDetails
            ' IsResubmitted goes along with the byte array. The Integer result is returned without
            ' interpretation.
            Return MyBase.Channel.UpdateAllPageDetails(ObjLoanApplicationByte, IsResubmitted)
        End Function
        
        Public Function GetLoanApplicationInfo(ByVal strIdentifier As String) As System.Data.DataSet Implements Add_Ins_Helper.AddInsServiceReference.IAddInsService.GetLoanApplicationInfo
            ' The identifier string is sent exactly as given, and the lookup rules belong to the
            ' service.
            Return MyBase.Channel.GetLoanApplicationInfo(strIdentifier)
        End Function
        
        Public Function UploadFilesOnServer(ByVal ApplicationID As Integer, ByVal objFileDetails As Byte(), ByVal arrFileData As Byte(), ByVal blnCreateFile As Boolean) As Integer Implements Add_Ins_Helper.AddInsServiceReference.IAddInsService.UploadFilesOnServer
            ' Has the same shape as UploadPagesOnServer without EmailDomain. Both byte arrays
            ' travel in one message, so their combined size counts against the binding's limits.
            Return MyBase.Channel.UploadFilesOnServer(ApplicationID, objFileDetails, arrFileData, blnCreateFile)
        End Function
        
        Public Function UpdateFilesDetails(ByVal ApplicationID As Integer, ByVal objFileDetailsPack As Byte()) As Integer Implements Add_Ins_Helper.AddInsServiceReference.IAddInsService.UpdateFilesDetails
            ' The packed details array must be in the format the service unpacks, and the Integer
            ' result is passed back unchanged.
            Return MyBase.Channel.UpdateFilesDetails(ApplicationID, objFileDetailsPack)
        End Function
        
        Public Function GetOutPutData(ByVal intApplicationID As Integer) As System.Data.DataSet Implements Add_Ins_Helper.AddInsServiceReference.IAddInsService.GetOutPutData
            ' Each call is its own round trip, and nothing here caches output data between calls
            ' for the same application id.
            Return MyBase.Channel.GetOutPutData(intApplicationID)
        End Function
        
        Public Function GetTemplateDesignData(ByVal intTemplateID As Integer, ByVal intVersionID As Integer) As System.Data.DataSet Implements Add_Ins_Helper.AddInsServiceReference.IAddInsService.GetTemplateDesignData
            ' Both ids are sent together. Which design data a given id pair selects is decided by
            ' the service.
            Return MyBase.Channel.GetTemplateDesignData(intTemplateID, intVersionID)
        End Function
        
        Public Function IsOutputFaxFormDataUpdated(ByVal ApplicationID As Integer, ByVal SubmissionQueueID As Integer) As Integer Implements Add_Ins_Helper.AddInsServiceReference.IAddInsService.IsOutputFaxFormDataUpdated
            ' The service's Integer is returned unchanged rather than turned into a Boolean, so
            ' callers must interpret the value themselves.
            Return MyBase.Channel.IsOutputFaxFormDataUpdated(ApplicationID, SubmissionQueueID)
        End Function
        
        Public Function GetUpdatedOutputFaxFormData(ByVal ApplicationID As Integer, ByVal SubmissionQueueID As Integer) As System.Data.DataSet Implements Add_Ins_Helper.AddInsServiceReference.IAddInsService.GetUpdatedOutputFaxFormData
            ' Takes the same ApplicationID and SubmissionQueueID pair as
            ' IsOutputFaxFormDataUpdated and GetBackDatedOutputFaxFormData, but each one is a
            ' separate service operation.
            Return MyBase.Channel.GetUpdatedOutputFaxFormData(ApplicationID, SubmissionQueueID)
        End Function
        
        Public Function GetBackDatedOutputFaxFormData(ByVal ApplicationID As Integer, ByVal SubmissionQueueID As Integer) As System.Data.DataSet Implements Add_Ins_Helper.AddInsServiceReference.IAddInsService.GetBackDatedOutputFaxFormData
            ' The argument order matches GetUpdatedOutputFaxFormData. Both arguments are Integer,
            ' so swapping them compiles but queries the wrong ids.
            Return MyBase.Channel.GetBackDatedOutputFaxFormData(ApplicationID, SubmissionQueueID)
        End Function
        
        Public Function GetTemplateInformation(ByVal ApplicationID As Integer, ByVal Identifier As String) As System.Data.DataSet Implements Add_Ins_Helper.AddInsServiceReference.IAddInsService.GetTemplateInformation
            ' Unlike GetApplicationRepetableGroupData, this call takes the Integer id first and
            ' the Identifier string second, although both name their first parameter differently.
            Return MyBase.Channel.GetTemplateInformation(ApplicationID, Identifier)
        End Function
        
        Public Function GetMissingDocuments(ByVal ApplicationID As Integer) As System.Data.DataSet Implements Add_Ins_Helper.AddInsServiceReference.IAddInsService.GetMissingDocuments
            ' Returns whatever DataSet the service builds for the id, and an empty result is not
            ' turned into Nothing here.
            Return MyBase.Channel.GetMissingDocuments(ApplicationID)
        End Function
        
        Public Function GetDocumentLists(ByVal ApplicationID As Integer) As System.Data.DataSet Implements Add_Ins_Helper.AddInsServiceReference.IAddInsService.GetDocumentLists
            ' Follows the same single-id pattern as GetMissingDocuments but is a separate service
            ' operation.
            Return MyBase.Channel.GetDocumentLists(ApplicationID)
        End Function
        
        Public Function GetTaxYear(ByVal AccountID As Integer) As System.Data.DataSet Implements Add_Ins_Helper.AddInsServiceReference.IAddInsService.GetTaxYear
            ' Takes only an account id, while PopulateForms takes a tax year together with an
            ' account id.
            Return MyBase.Channel.GetTaxYear(AccountID)
        End Function
        
        ''' <summary>
        ''' processParamBytes is passed through unchanged. The Boolean result comes from the
        ''' service.
        ''' </summary>
        Public Function SubmissionProcess(ByVal ApplicationID As Integer, ByVal ActionID As Integer, ByVal JobLinkedWith As Integer, ByVal IsResubmitted As Boolean, ByVal UserID As Integer, ByVal processParamBytes As Byte()) As Boolean Implements Add_Ins_Helper.AddInsServiceReference.IAddInsService.SubmissionProcess
            ' ApplicationID, ActionID, JobLinkedWith and UserID are all Integer, so a call with
            ' two of them swapped compiles but sends the values into the wrong slots on the
            ' service.
            Return MyBase.Channel.SubmissionProcess(ApplicationID, ActionID, JobLinkedWith, IsResubmitted, UserID, processParamBytes)
        End Function
        
        Public Sub UpdateApplicationFileCount(ByVal ApplicationID As Integer, ByVal FileCount As Integer) Implements Add_Ins_Helper.AddInsServiceReference.IAddInsService.UpdateApplicationFileCount
            ' Returns nothing. The count is sent as given, without checking for negative values on
            ' this side.
            MyBase.Channel.UpdateApplicationFileCount(ApplicationID, FileCount)
        End Sub
    End Class
End Namespace
