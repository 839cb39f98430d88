' Declares the client-side WCF contract through which the add-in calls a remote service for forms,
' tax years, template storage and design, page and file uploads, application data, fax output data
' and submission. A proxy or channel factory built on this interface turns each call into a SOAP
' request-reply exchange. The action strings, operation names and parameter names must match the
' service's contract exactly. No operation sets IsOneWay, so every call, Subs included, waits for
' the service's reply. Each operation declares the same ApplicationFault, so a server-side error
' can surface as FaultException(Of ApplicationFault). The interface holds no state, and it imposes
' no order on the calls.
Option Strict On
Option Explicit On

Imports System

Namespace AddInsServiceReference
    
    ''' <summary>
    ''' ConfigurationName is the key the client's endpoint configuration uses to pick this contract.
    ''' Renaming the interface or its namespace alone does not break that configuration, but
    ''' changing this string does unless the endpoint's contract setting changes with it. The
    ''' generated-code marker means regenerating the service reference replaces this file, so hand
    ''' edits here are lost.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="AddInsServiceReference.IAddInsService")>  _
    Public Interface IAddInsService
        
        ''' <summary>
        ''' The request and reply actions are fixed strings the service dispatches on, and in every
        ''' operation here the reply action is the request action with Response appended. Parameter
        ''' names such as TaxYear and intAccountid become XML element names in the message. Renaming
        ''' them, even just changing their case, stops the service from matching the values.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAddInsService/PopulateForms", ReplyAction:="http://tempuri.org/IAddInsService/PopulateFormsResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Function PopulateForms(ByVal TaxYear As Integer, ByVal intAccountid As Integer) As System.Data.DataSet
        
        ''' <summary>
        ''' Takes no arguments. The returned DataSet is deserialized on the client, so changes made
        ''' to it stay local unless it is passed back through an operation that accepts a DataSet.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAddInsService/GetOrientation", ReplyAction:="http://tempuri.org/IAddInsService/GetOrientationResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Function GetOrientation() As System.Data.DataSet
        
        ''' <summary>
        ''' Like GetOrientation, sends an empty request body. A serialized DataSet carries its
        ''' schema with its data, so callers should look up tables and columns by name rather than
        ''' assume a fixed position.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAddInsService/GetTemplateData", ReplyAction:="http://tempuri.org/IAddInsService/GetTemplateDataResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Function GetTemplateData() As System.Data.DataSet
        
        ''' <summary>
        ''' The caller gets either the DataSet or, on a declared server error, a FaultException(Of
        ''' ApplicationFault). Channel failures and timeouts surface as CommunicationException or
        ''' TimeoutException instead, so a handler for the typed fault alone does not catch them.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAddInsService/GetViewFormData", ReplyAction:="http://tempuri.org/IAddInsService/GetViewFormDataResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Function GetViewFormData(ByVal intApplicationId As Integer) As System.Data.DataSet
        
        ''' <summary>
        ''' The operation name, spelling included, is part of both action strings. It must stay
        ''' exactly as written, or the service will not dispatch the call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAddInsService/GetApplicationRepetableGroupData", ReplyAction:="http://tempuri.org/IAddInsService/GetApplicationRepetableGroupDataResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Function GetApplicationRepetableGroupData(ByVal intApplicationId As Integer, ByVal Identifier As String) As System.Data.DataSet
        
        ''' <summary>
        ''' Sends a whole DataSet and receives a new one, so the caller holds two separate objects
        ''' afterwards. Values the service set are only in the returned DataSet; the sent one is not
        ''' updated in place. This name is spelled differently from
        ''' GetApplicationRepetableGroupData, and both spellings must be kept.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAddInsService/SaveGetRepatableGroupData", ReplyAction:="http://tempuri.org/IAddInsService/SaveGetRepatableGroupDataResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Function SaveGetRepatableGroupData(ByVal dsRepeatableGroup As System.Data.DataSet, ByVal intTemplateid As Integer) As System.Data.DataSet
        
        ''' <summary>
        ''' A Sub, but still request-reply, so the call blocks until the service answers and a
        ''' server fault is raised here. The byte array is base64-encoded in the SOAP body, so it
        ''' grows by a third: a 3 MB template becomes about 4 MB on the wire. It must also fit the
        ''' binding's message-size and array-length quotas.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAddInsService/UploadTemplate", ReplyAction:="http://tempuri.org/IAddInsService/UploadTemplateResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Sub UploadTemplate(ByVal byteFileInformation() As Byte, ByVal strEmailDomain As String, ByVal strTemplateName As String, ByVal blFileStatus As Boolean)
        
        ''' <summary>
        ''' A Boolean reply carries no detail. Errors the service reports as faults arrive as the
        ''' declared fault, not as False.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAddInsService/IsTemplateExist", ReplyAction:="http://tempuri.org/IAddInsService/IsTemplateExistResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Function IsTemplateExist(ByVal strTemplateName As String, ByVal intAccountID As Integer) As Boolean
        
        ''' <summary>
        ''' The ten parameters travel in this order inside one wrapped request element, so
        ''' reordering them here changes the message layout the service expects. The Char parameters
        ''' are passed as Char values, such as a literal with the c suffix, because Option Strict On
        ''' does not convert a String to Char implicitly.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAddInsService/SaveTemplate", ReplyAction:="http://tempuri.org/IAddInsService/SaveTemplateResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Function SaveTemplate(ByVal strTemplateName As String, ByVal intVersion As Integer, ByVal intNoOfSheets As Integer, ByVal strEmailDomain As String, ByVal intAccountID As Integer, ByVal cSylanexTemplate As Char, ByVal cAutoselected As Char, ByVal cisactive As Char, ByVal strUserName As String, ByVal UserID As Integer) As Integer
        
        ''' <summary>
        ''' Returns a value-type Integer, which is never Nothing. At this level a caller cannot tell
        ''' a missing value from zero.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAddInsService/GetVersion", ReplyAction:="http://tempuri.org/IAddInsService/GetVersionResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Function GetVersion() As Integer
        
        ''' <summary>
        ''' The DataSet is serialized with its schema, row data and pending row changes. Whether
        ''' AcceptChanges was called beforehand therefore changes what the service receives. The
        ''' call returns nothing and ends quietly unless the service raises a fault.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAddInsService/SaveTemplateDesign", ReplyAction:="http://tempuri.org/IAddInsService/SaveTemplateDesignResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Sub SaveTemplateDesign(ByVal intTemplateID As Integer, ByVal dsTemplateDesignerData As System.Data.DataSet)
        
        ''' <summary>
        ''' Carries two separate byte arrays plus a Boolean create flag. Their combined base64 size
        ''' must fit the binding quotas: 600 KB of details and 150 KB of page data become about
        ''' 1,000 KB encoded. The meaning of the Integer result is set by the service.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAddInsService/UploadPagesOnServer", ReplyAction:="http://tempuri.org/IAddInsService/UploadPagesOnServerResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Function UploadPagesOnServer(ByVal ApplicationID As Integer, ByVal EmailDomain As String, ByVal objPageDetails() As Byte, ByVal arrPageData() As Byte, ByVal blnCreateFile As Boolean) As Integer
        
        ''' <summary>
        ''' Has exactly the same signature as UploadPagesOnServer and differs only in operation name
        ''' and actions. Swapping the two at a call site still compiles but reaches a different
        ''' service operation.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAddInsService/Upload108DpiPage", ReplyAction:="http://tempuri.org/IAddInsService/Upload108DpiPageResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Function Upload108DpiPage(ByVal ApplicationID As Integer, ByVal EmailDomain As String, ByVal objPageDetails() As Byte, ByVal arrPageData() As Byte, ByVal blnCreateFile As Boolean) As Integer
        
        ''' <summary>
        ''' The whole payload goes as one opaque byte array whose layout this contract does not
        ''' describe. WCF cannot validate it, so a format mismatch between caller and service shows
        ''' up only on the service side.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAddInsService/UpdateAllPageDetails", ReplyAction:="http://tempuri.org/IAddInsService/UpdateAllPageDetailsResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Function UpdateAllPageDetails(ByVal ObjLoanApplicationByte() As Byte, ByVal IsResubmitted As Boolean) As Integer
        
        ''' <summary>
        ''' Keyed by a String identifier alone, with no application id.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAddInsService/GetLoanApplicationInfo", ReplyAction:="http://tempuri.org/IAddInsService/GetLoanApplicationInfoResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Function GetLoanApplicationInfo(ByVal strIdentifier As String) As System.Data.DataSet
        
        ''' <summary>
        ''' Follows the UploadPagesOnServer pattern without the EmailDomain argument. Both byte
        ''' arrays have the same type, so passing them in swapped positions compiles. Named
        ''' arguments at the call site guard against mixing them up.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAddInsService/UploadFilesOnServer", ReplyAction:="http://tempuri.org/IAddInsService/UploadFilesOnServerResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Function UploadFilesOnServer(ByVal ApplicationID As Integer, ByVal objFileDetails() As Byte, ByVal arrFileData() As Byte, ByVal blnCreateFile As Boolean) As Integer
        
        ''' <summary>
        ''' Sends the file-details package for one ApplicationID as a byte array. The Integer reply
        ''' and the declared fault are the only results the caller sees.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAddInsService/UpdateFilesDetails", ReplyAction:="http://tempuri.org/IAddInsService/UpdateFilesDetailsResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Function UpdateFilesDetails(ByVal ApplicationID As Integer, ByVal objFileDetailsPack() As Byte) As Integer
        
        ''' <summary>
        ''' The name's capitalization is part of both action strings and must be kept as written.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAddInsService/GetOutPutData", ReplyAction:="http://tempuri.org/IAddInsService/GetOutPutDataResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Function GetOutPutData(ByVal intApplicationID As Integer) As System.Data.DataSet
        
        ''' <summary>
        ''' Needs both a template id and a version id. SaveTemplateDesign takes only the template id
        ''' and returns nothing, so reading back a saved design needs a version id that the save
        ''' call does not supply.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAddInsService/GetTemplateDesignData", ReplyAction:="http://tempuri.org/IAddInsService/GetTemplateDesignDataResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Function GetTemplateDesignData(ByVal intTemplateID As Integer, ByVal intVersionID As Integer) As System.Data.DataSet
        
        ''' <summary>
        ''' Returns an Integer rather than a Boolean, so callers compare the result against values
        ''' the service defines instead of treating it as true or false.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAddInsService/IsOutputFaxFormDataUpdated", ReplyAction:="http://tempuri.org/IAddInsService/IsOutputFaxFormDataUpdatedResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Function IsOutputFaxFormDataUpdated(ByVal ApplicationID As Integer, ByVal SubmissionQueueID As Integer) As Integer
        
        ''' <summary>
        ''' Uses the same ApplicationID and SubmissionQueueID pair as IsOutputFaxFormDataUpdated and
        ''' GetBackDatedOutputFaxFormData, so all three share one key.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAddInsService/GetUpdatedOutputFaxFormData", ReplyAction:="http://tempuri.org/IAddInsService/GetUpdatedOutputFaxFormDataResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Function GetUpdatedOutputFaxFormData(ByVal ApplicationID As Integer, ByVal SubmissionQueueID As Integer) As System.Data.DataSet
        
        ''' <summary>
        ''' Its signature is identical to GetUpdatedOutputFaxFormData, and only the operation name
        ''' and actions tell them apart. The compiler cannot catch a call to the wrong one.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAddInsService/GetBackDatedOutputFaxFormData", ReplyAction:="http://tempuri.org/IAddInsService/GetBackDatedOutputFaxFormDataResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Function GetBackDatedOutputFaxFormData(ByVal ApplicationID As Integer, ByVal SubmissionQueueID As Integer) As System.Data.DataSet
        
        ''' <summary>
        ''' Has the same parameter shape as GetApplicationRepetableGroupData, but the names differ
        ''' in case (ApplicationID here, intApplicationId there). Each must match the element name
        ''' the service expects.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAddInsService/GetTemplateInformation", ReplyAction:="http://tempuri.org/IAddInsService/GetTemplateInformationResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Function GetTemplateInformation(ByVal ApplicationID As Integer, ByVal Identifier As String) As System.Data.DataSet
        
        ''' <summary>
        ''' Keyed by ApplicationID alone. Each call deserializes a new DataSet, so an earlier
        ''' instance is never refreshed by a later call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAddInsService/GetMissingDocuments", ReplyAction:="http://tempuri.org/IAddInsService/GetMissingDocumentsResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Function GetMissingDocuments(ByVal ApplicationID As Integer) As System.Data.DataSet
        
        ''' <summary>
        ''' Has the same signature as GetMissingDocuments; its distinct action strings route it to a
        ''' different service operation.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAddInsService/GetDocumentLists", ReplyAction:="http://tempuri.org/IAddInsService/GetDocumentListsResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Function GetDocumentLists(ByVal ApplicationID As Integer) As System.Data.DataSet
        
        ''' <summary>
        ''' Takes an AccountID and returns a DataSet, deserialized on the client like every other
        ''' DataSet reply here.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAddInsService/GetTaxYear", ReplyAction:="http://tempuri.org/IAddInsService/GetTaxYearResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Function GetTaxYear(ByVal AccountID As Integer) As System.Data.DataSet
        
        ''' <summary>
        ''' The widest call here: five scalar arguments plus processParamBytes, an opaque byte array
        ''' whose format is settled between caller and service. The Boolean reply and any
        ''' ApplicationFault are the only signs of the outcome. After a timeout the caller cannot
        ''' tell whether the service finished the submission.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAddInsService/SubmissionProcess", ReplyAction:="http://tempuri.org/IAddInsService/SubmissionProcessResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Function SubmissionProcess(ByVal ApplicationID As Integer, ByVal ActionID As Integer, ByVal JobLinkedWith As Integer, ByVal IsResubmitted As Boolean, ByVal UserID As Integer, ByVal processParamBytes() As Byte) As Boolean
        
        ''' <summary>
        ''' FileCount is a plain Integer sent as given. Nothing on this side checks it against the
        ''' files actually sent through UploadFilesOnServer.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAddInsService/UpdateApplicationFileCount", ReplyAction:="http://tempuri.org/IAddInsService/UpdateApplicationFileCountResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Sub UpdateApplicationFileCount(ByVal ApplicationID As Integer, ByVal FileCount As Integer)
        
    End Interface
    
End Namespace
