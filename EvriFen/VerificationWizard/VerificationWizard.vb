Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace VerificationWizard
    
    ''' <summary>
    ''' Client for the VerificationWizard SOAP service. Each operation comes in four forms: a
    ''' blocking call, a Begin/End pair built on IAsyncResult, and an event-based Async call whose
    ''' result arrives through a Completed event. The base protocol finds an operation by its name
    ''' string, so the SOAP attributes on the blocking method shape the message for the Begin and
    ''' Async forms too. The binding name and namespace must stay equal to the service's, or
    ''' requests will not match its operations.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="VerificationWizardSoap", [Namespace]:="http://tempuri.org/MinoVik_1._0/VerificationWizard")>  _
    Public Class VerificationWizard
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Holds one completion callback per operation. Each is created on the first Async call of
        ''' its operation and reused for every later call. It stays Nothing until then, which is why
        ''' each Async method tests it before calling InvokeAsync.
        ''' </summary>
        Private PopulateDropDownDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for SaveDuplicateData. It stays Nothing until SaveDuplicateDataAsync
        ''' first runs, then points at OnSaveDuplicateDataOperationCompleted for every later Async
        ''' call of that operation on this client.
        ''' </summary>
        Private SaveDuplicateDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for SaveDuplicateData_New. Its handler raises plain
        ''' AsyncCompletedEventArgs, because the operation has no return value to carry.
        ''' </summary>
        Private SaveDuplicateData_NewOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for GenerateDiagnostics, filled on first use by
        ''' GenerateDiagnosticsAsync. Like the other operations that return nothing, its handler
        ''' passes on only Error, Cancelled and UserState.
        ''' </summary>
        Private GenerateDiagnosticsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for UpdateTaxExempt. It is set by the first UpdateTaxExemptAsync
        ''' call and kept for the life of this client object.
        ''' </summary>
        Private UpdateTaxExemptOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for AddStateTaxableRecords. It is kept apart from UpdateTaxExempt's
        ''' callback even though both operations take the same arguments, so each operation raises
        ''' only its own Completed event.
        ''' </summary>
        Private AddStateTaxableRecordsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for DeleteTaxExemptData, assigned by DeleteTaxExemptDataAsync the
        ''' first time it runs.
        ''' </summary>
        Private DeleteTaxExemptDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for GetResidentState. It routes the String result to
        ''' GetResidentStateCompleted.
        ''' </summary>
        Private GetResidentStateOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for GetFilingStatus. It routes the String result to
        ''' GetFilingStatusCompleted.
        ''' </summary>
        Private GetFilingStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for UpdateWizardData. The untyped Object result reaches handlers
        ''' inside the Results array without any conversion.
        ''' </summary>
        Private UpdateWizardDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for InsertAuditTrail. It is set on first use and reused, like every
        ''' other callback field here.
        ''' </summary>
        Private InsertAuditTrailOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for ModifyPage, which returns nothing. Its handler therefore raises
        ''' plain AsyncCompletedEventArgs.
        ''' </summary>
        Private ModifyPageOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for GetMuniBondMasterData. It carries the decoded byte array back
        ''' through GetMuniBondMasterDataCompleted.
        ''' </summary>
        Private GetMuniBondMasterDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for GetTaxExemptMuniCodes. Because each operation has its own field,
        ''' two different operations in flight at once never share a handler.
        ''' </summary>
        Private GetTaxExemptMuniCodesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for GetImage. By the time it runs, the whole decoded image is
        ''' already held in memory.
        ''' </summary>
        Private GetImageOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for GetDataVolumeTesting, assigned on the first
        ''' GetDataVolumeTestingAsync call.
        ''' </summary>
        Private GetDataVolumeTestingOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for the eleven-argument GetPrimaryFaxFormFields_2011. It is distinct
        ''' from the callback for the four-argument GetPrimaryFaxFormFields.
        ''' </summary>
        Private GetPrimaryFaxFormFields_2011OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for GetTaxFormFields_2011, set lazily by its Async method.
        ''' </summary>
        Private GetTaxFormFields_2011OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for GetAllCFAIdentifiers_2011, set lazily by its Async method.
        ''' </summary>
        Private GetAllCFAIdentifiers_2011OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for GetAlreadyAssociatedForm_2011, set lazily by its Async method.
        ''' </summary>
        Private GetAlreadyAssociatedForm_2011OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for AddUpdateNewForm_2011. Its result is an Integer carried inside
        ''' the Results array.
        ''' </summary>
        Private AddUpdateNewForm_2011OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for UpdateParentAssociationItem_2011. It is separate from the
        ''' callback for UpdateParentAssociationItem, so each of the two operations raises only its
        ''' own event.
        ''' </summary>
        Private UpdateParentAssociationItem_2011OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for GetSelfParentFaxForm_2011, set lazily by its Async method.
        ''' </summary>
        Private GetSelfParentFaxForm_2011OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for EvaluateUnAssociatedMapping, set lazily by its Async method.
        ''' </summary>
        Private EvaluateUnAssociatedMappingOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for GetData, set lazily by GetDataAsync.
        ''' </summary>
        Private GetDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for UpdateVerifiedItem. Every update operation with the same
        ''' bytes-in, bytes-out signature keeps its own field, so each completion is routed only to
        ''' the event of its own operation.
        ''' </summary>
        Private UpdateVerifiedItemOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for UpdateCorrectedItem, set lazily by its Async method.
        ''' </summary>
        Private UpdateCorrectedItemOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for CheckSteps. Its Integer result travels in the Results array.
        ''' </summary>
        Private CheckStepsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for the four-argument GetPrimaryFaxFormFields.
        ''' </summary>
        Private GetPrimaryFaxFormFieldsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for UpdateParentAssociationItem, the form without the _2011 suffix
        ''' and without the skip flag.
        ''' </summary>
        Private UpdateParentAssociationItemOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for UpdateProformaAssociationItem, set lazily by its Async method.
        ''' </summary>
        Private UpdateProformaAssociationItemOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for UpdateTaxParentAssociationItem, set lazily by its Async method.
        ''' </summary>
        Private UpdateTaxParentAssociationItemOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for UpdateSupercededItem. Its name follows the operation's spelling.
        ''' </summary>
        Private UpdateSupercededItemOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for UpdateDuplicateItem, set lazily by its Async method.
        ''' </summary>
        Private UpdateDuplicateItemOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for GetEngFormEdit, set lazily by its Async method.
        ''' </summary>
        Private GetEngFormEditOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for UpdateEngFormEdit, whose result is a String.
        ''' </summary>
        Private UpdateEngFormEditOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for GetTaxSoftwareForms, set lazily by its Async method.
        ''' </summary>
        Private GetTaxSoftwareFormsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for GetEngFormAdd, set lazily by its Async method.
        ''' </summary>
        Private GetEngFormAddOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for the nineteen-argument UpdateEngFormAdd. Its DataSet result
        ''' arrives in the Results array.
        ''' </summary>
        Private UpdateEngFormAddOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for DeleteEngForm, whose result is a String.
        ''' </summary>
        Private DeleteEngFormOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for UpdateVerificationOption, whose result is a String.
        ''' </summary>
        Private UpdateVerificationOptionOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for GetCurrentEngagementStatus, the last operation exposed by this
        ''' client.
        ''' </summary>
        Private GetCurrentEngagementStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Records whether a caller has chosen UseDefaultCredentials. While it is False, the Url
        ''' setter may switch default credentials off. Once it is True, Url changes never touch
        ''' them.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Sets the starting endpoint and decides the starting credential mode from that endpoint.
        ''' </summary>
        Public Sub New()
            ' The base constructor runs before anything here touches Url. During the first Url
            ' assignment the setter therefore tests the base default URL, and it switches
            ' credentials off only if that default counted as local: a localhost host with a port
            ' of 1024 or more.
            MyBase.New
            ' Assigned through the shadowed Url property, not the base one, so the credential rule
            ' in its setter already applies here.
            Me.Url = "http://localhost/WS2010/VerificationWizard.asmx"
            ' The default URL names localhost with no port, so the port is 80. Since 80 is below
            ' 1024, this test fails and the Else branch runs. Only a localhost URL on port 1024 or
            ' higher takes the first branch.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This goes through the shadowed setter, which marks the choice as explicit. The
                ' next line must come after it to put the flag back to False, so a later move to a
                ' non-local Url can still turn default credentials off. Swapping the two lines
                ' would leave default credentials on after such a move.
                Me.UseDefaultCredentials = true
                ' With the flag False and default credentials on, assigning a later Url whose host
                ' is not localhost, or whose port is below 1024, turns default credentials off
                ' through the Url setter.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local starting URL leaves UseDefaultCredentials at the base default and
                ' treats that as the caller's choice. Later Url changes then never alter
                ' credentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows, not Overrides. Code that holds this object as SoapHttpClientProtocol or another
        ''' base type sets the base Url directly and skips the credential rule below.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                ' Reads straight from the base property. Getting Url through this type or through
                ' a base type returns the same string; only assignment behaves differently.
                Return MyBase.Url
            End Get
            Set
                ' All three tests must hold: the current URL counts as local, no caller has set
                ' UseDefaultCredentials, and the new URL does not count as local. For example,
                ' moving from localhost:8080 to a host with any other name drops default
                ' credentials, while moving from localhost:8080 to localhost:9090 keeps them. The
                ' new value is tested last, so a string that System.Uri cannot parse only throws
                ' here when the first two tests pass.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Sets the base property directly so the explicit flag stays False. Going
                    ' through Me.UseDefaultCredentials would record this as the caller's choice
                    ' and stop later Url changes from adjusting credentials.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Stored last, so the tests above see the old URL in MyBase.Url and the new one in
                ' value.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so that every assignment can be recorded as a caller's choice.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                ' Reads the base value with no extra logic. Only the setter touches the
                ' explicit-choice flag.
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' The value is stored first. The flag set below then stops the Url setter from
                ' overriding it, so a caller who sets True and then moves to a remote Url keeps
                ' True.
                MyBase.UseDefaultCredentials = value
                ' Any assignment counts, including False or the value already held. From then on
                ' the Url setter leaves credentials alone for the life of the object.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Completed events fire only for calls started through the matching Async method; blocking
        ''' and Begin/End calls never raise them. InvokeAsync posts its completion callback to the
        ''' synchronization context that was current when the Async method was called, so in a UI
        ''' program handlers run on the thread that started the call.
        ''' </summary>
        Public Event PopulateDropDownDataCompleted As PopulateDropDownDataCompletedEventHandler
        
        ''' <summary>
        ''' Raised by OnSaveDuplicateDataOperationCompleted. The args receive the raw Results array,
        ''' whose index 0 holds the untyped Object the service returned.
        ''' </summary>
        Public Event SaveDuplicateDataCompleted As SaveDuplicateDataCompletedEventHandler
        
        ''' <summary>
        ''' Carries plain AsyncCompletedEventArgs with no result, because SaveDuplicateData_New
        ''' returns nothing.
        ''' </summary>
        Public Event SaveDuplicateData_NewCompleted As SaveDuplicateData_NewCompletedEventHandler
        
        ''' <summary>
        ''' Carries plain AsyncCompletedEventArgs with no result, because GenerateDiagnostics
        ''' returns nothing.
        ''' </summary>
        Public Event GenerateDiagnosticsCompleted As GenerateDiagnosticsCompletedEventHandler
        
        ''' <summary>
        ''' Raised when UpdateTaxExemptAsync finishes. The args receive the Results array, whose
        ''' index 0 holds the Integer result.
        ''' </summary>
        Public Event UpdateTaxExemptCompleted As UpdateTaxExemptCompletedEventHandler
        
        ''' <summary>
        ''' Raised when AddStateTaxableRecordsAsync finishes. It is kept apart from
        ''' UpdateTaxExemptCompleted even though the two operations share a signature.
        ''' </summary>
        Public Event AddStateTaxableRecordsCompleted As AddStateTaxableRecordsCompletedEventHandler
        
        ''' <summary>
        ''' Raised when DeleteTaxExemptDataAsync finishes, with the Integer result at index 0 of the
        ''' Results array.
        ''' </summary>
        Public Event DeleteTaxExemptDataCompleted As DeleteTaxExemptDataCompletedEventHandler
        
        ''' <summary>
        ''' Raised when GetResidentStateAsync finishes, with the String result at index 0 of the
        ''' Results array.
        ''' </summary>
        Public Event GetResidentStateCompleted As GetResidentStateCompletedEventHandler
        
        ''' <summary>
        ''' Raised when GetFilingStatusAsync finishes, with the String result at index 0 of the
        ''' Results array.
        ''' </summary>
        Public Event GetFilingStatusCompleted As GetFilingStatusCompletedEventHandler
        
        ''' <summary>
        ''' Raised when UpdateWizardDataAsync finishes. The untyped result sits at index 0 of the
        ''' Results array.
        ''' </summary>
        Public Event UpdateWizardDataCompleted As UpdateWizardDataCompletedEventHandler
        
        ''' <summary>
        ''' Raised when InsertAuditTrailAsync finishes. The untyped result sits at index 0 of the
        ''' Results array.
        ''' </summary>
        Public Event InsertAuditTrailCompleted As InsertAuditTrailCompletedEventHandler
        
        ''' <summary>
        ''' Carries plain AsyncCompletedEventArgs with no result, because ModifyPage returns
        ''' nothing.
        ''' </summary>
        Public Event ModifyPageCompleted As ModifyPageCompletedEventHandler
        
        ''' <summary>
        ''' Raised when GetMuniBondMasterDataAsync finishes, with the decoded bytes at index 0 of
        ''' the Results array.
        ''' </summary>
        Public Event GetMuniBondMasterDataCompleted As GetMuniBondMasterDataCompletedEventHandler
        
        ''' <summary>
        ''' Raised when GetTaxExemptMuniCodesAsync finishes, with the decoded bytes at index 0 of
        ''' the Results array.
        ''' </summary>
        Public Event GetTaxExemptMuniCodesCompleted As GetTaxExemptMuniCodesCompletedEventHandler
        
        ''' <summary>
        ''' Raised when GetImageAsync finishes. The complete image bytes are already decoded when
        ''' handlers run.
        ''' </summary>
        Public Event GetImageCompleted As GetImageCompletedEventHandler
        
        ''' <summary>
        ''' Raised when GetDataVolumeTestingAsync finishes, with the decoded bytes at index 0 of the
        ''' Results array.
        ''' </summary>
        Public Event GetDataVolumeTestingCompleted As GetDataVolumeTestingCompletedEventHandler
        
        ''' <summary>
        ''' Raised only for GetPrimaryFaxFormFields_2011Async calls, never for the four-argument
        ''' GetPrimaryFaxFormFieldsAsync.
        ''' </summary>
        Public Event GetPrimaryFaxFormFields_2011Completed As GetPrimaryFaxFormFields_2011CompletedEventHandler
        
        ''' <summary>
        ''' Raised when GetTaxFormFields_2011Async finishes, with bytes at index 0 of the Results
        ''' array.
        ''' </summary>
        Public Event GetTaxFormFields_2011Completed As GetTaxFormFields_2011CompletedEventHandler
        
        ''' <summary>
        ''' Raised when GetAllCFAIdentifiers_2011Async finishes, with bytes at index 0 of the
        ''' Results array.
        ''' </summary>
        Public Event GetAllCFAIdentifiers_2011Completed As GetAllCFAIdentifiers_2011CompletedEventHandler
        
        ''' <summary>
        ''' Raised when GetAlreadyAssociatedForm_2011Async finishes, with bytes at index 0 of the
        ''' Results array.
        ''' </summary>
        Public Event GetAlreadyAssociatedForm_2011Completed As GetAlreadyAssociatedForm_2011CompletedEventHandler
        
        ''' <summary>
        ''' Raised when AddUpdateNewForm_2011Async finishes, with the Integer result at index 0 of
        ''' the Results array.
        ''' </summary>
        Public Event AddUpdateNewForm_2011Completed As AddUpdateNewForm_2011CompletedEventHandler
        
        ''' <summary>
        ''' Raised only for UpdateParentAssociationItem_2011Async, not for the form without the
        ''' suffix.
        ''' </summary>
        Public Event UpdateParentAssociationItem_2011Completed As UpdateParentAssociationItem_2011CompletedEventHandler
        
        ''' <summary>
        ''' Raised when GetSelfParentFaxForm_2011Async finishes, with bytes at index 0 of the
        ''' Results array.
        ''' </summary>
        Public Event GetSelfParentFaxForm_2011Completed As GetSelfParentFaxForm_2011CompletedEventHandler
        
        ''' <summary>
        ''' Raised when EvaluateUnAssociatedMappingAsync finishes, with bytes at index 0 of the
        ''' Results array.
        ''' </summary>
        Public Event EvaluateUnAssociatedMappingCompleted As EvaluateUnAssociatedMappingCompletedEventHandler
        
        ''' <summary>
        ''' Raised when GetDataAsync finishes, with bytes at index 0 of the Results array.
        ''' </summary>
        Public Event GetDataCompleted As GetDataCompletedEventHandler
        
        ''' <summary>
        ''' Raised when UpdateVerifiedItemAsync finishes. The bytes the service returned sit at
        ''' index 0 of the Results array.
        ''' </summary>
        Public Event UpdateVerifiedItemCompleted As UpdateVerifiedItemCompletedEventHandler
        
        ''' <summary>
        ''' Raised when UpdateCorrectedItemAsync finishes, with bytes at index 0 of the Results
        ''' array.
        ''' </summary>
        Public Event UpdateCorrectedItemCompleted As UpdateCorrectedItemCompletedEventHandler
        
        ''' <summary>
        ''' Raised when CheckStepsAsync finishes, with the Integer result at index 0 of the Results
        ''' array.
        ''' </summary>
        Public Event CheckStepsCompleted As CheckStepsCompletedEventHandler
        
        ''' <summary>
        ''' Raised only for the four-argument GetPrimaryFaxFormFieldsAsync.
        ''' </summary>
        Public Event GetPrimaryFaxFormFieldsCompleted As GetPrimaryFaxFormFieldsCompletedEventHandler
        
        ''' <summary>
        ''' Raised only for UpdateParentAssociationItemAsync, the form without the skip flag.
        ''' </summary>
        Public Event UpdateParentAssociationItemCompleted As UpdateParentAssociationItemCompletedEventHandler
        
        ''' <summary>
        ''' Raised when UpdateProformaAssociationItemAsync finishes, with bytes at index 0 of the
        ''' Results array.
        ''' </summary>
        Public Event UpdateProformaAssociationItemCompleted As UpdateProformaAssociationItemCompletedEventHandler
        
        ''' <summary>
        ''' Raised when UpdateTaxParentAssociationItemAsync finishes, with bytes at index 0 of the
        ''' Results array.
        ''' </summary>
        Public Event UpdateTaxParentAssociationItemCompleted As UpdateTaxParentAssociationItemCompletedEventHandler
        
        ''' <summary>
        ''' Raised when UpdateSupercededItemAsync finishes, with bytes at index 0 of the Results
        ''' array.
        ''' </summary>
        Public Event UpdateSupercededItemCompleted As UpdateSupercededItemCompletedEventHandler
        
        ''' <summary>
        ''' Raised when UpdateDuplicateItemAsync finishes, with bytes at index 0 of the Results
        ''' array.
        ''' </summary>
        Public Event UpdateDuplicateItemCompleted As UpdateDuplicateItemCompletedEventHandler
        
        ''' <summary>
        ''' Raised when GetEngFormEditAsync finishes, with bytes at index 0 of the Results array.
        ''' </summary>
        Public Event GetEngFormEditCompleted As GetEngFormEditCompletedEventHandler
        
        ''' <summary>
        ''' Raised when UpdateEngFormEditAsync finishes, with the String result at index 0 of the
        ''' Results array.
        ''' </summary>
        Public Event UpdateEngFormEditCompleted As UpdateEngFormEditCompletedEventHandler
        
        ''' <summary>
        ''' Raised when GetTaxSoftwareFormsAsync finishes, with bytes at index 0 of the Results
        ''' array.
        ''' </summary>
        Public Event GetTaxSoftwareFormsCompleted As GetTaxSoftwareFormsCompletedEventHandler
        
        ''' <summary>
        ''' Raised when GetEngFormAddAsync finishes, with bytes at index 0 of the Results array.
        ''' </summary>
        Public Event GetEngFormAddCompleted As GetEngFormAddCompletedEventHandler
        
        ''' <summary>
        ''' Raised when UpdateEngFormAddAsync finishes, with the DataSet result at index 0 of the
        ''' Results array.
        ''' </summary>
        Public Event UpdateEngFormAddCompleted As UpdateEngFormAddCompletedEventHandler
        
        ''' <summary>
        ''' Raised when DeleteEngFormAsync finishes, with the String result at index 0 of the
        ''' Results array.
        ''' </summary>
        Public Event DeleteEngFormCompleted As DeleteEngFormCompletedEventHandler
        
        ''' <summary>
        ''' Raised when UpdateVerificationOptionAsync finishes, with the String result at index 0 of
        ''' the Results array.
        ''' </summary>
        Public Event UpdateVerificationOptionCompleted As UpdateVerificationOptionCompletedEventHandler
        
        ''' <summary>
        ''' Raised when GetCurrentEngagementStatusAsync finishes, with the String result at index 0
        ''' of the Results array.
        ''' </summary>
        Public Event GetCurrentEngagementStatusCompleted As GetCurrentEngagementStatusCompletedEventHandler
        
        ''' <summary>
        ''' Fetches drop-down data as a DataSet from six arguments. With the wrapped, literal style
        ''' each parameter becomes a child element named after the parameter, so renaming a
        ''' parameter here changes what the service receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/PopulateDropDownData", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PopulateDropDownData(ByVal strGuid As String, ByVal intTaxSoftwareID As Integer, ByVal intEngagementTypeID As Integer, ByVal intTaxYear As Integer, ByVal strTableName As String, ByVal strDDCode As String) As System.Data.DataSet
            ' The array must list the values in the method's parameter order, because the base
            ' class pairs values with parameters by position. Results(0) holds the return value.
            Dim results() As Object = Me.Invoke("PopulateDropDownData", New Object() {strGuid, intTaxSoftwareID, intEngagementTypeID, intTaxYear, strTableName, strDDCode})
            ' A Nothing first result passes through this cast as Nothing, so callers must check
            ' the DataSet before use.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Starts the call and returns at once. The response must be collected with
        ''' EndPopulateDropDownData, passing the IAsyncResult returned here. callback may be
        ''' Nothing, in which case the caller waits on or polls the returned IAsyncResult.
        ''' </summary>
        Public Function BeginPopulateDropDownData(ByVal strGuid As String, ByVal intTaxSoftwareID As Integer, ByVal intEngagementTypeID As Integer, ByVal intTaxYear As Integer, ByVal strTableName As String, ByVal strDDCode As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Uses the same operation name and the same six values in the same order as the
            ' blocking call. BeginInvoke finds the SOAP attributes on PopulateDropDownData by that
            ' name, so this method carries none of its own. asyncState comes back as the
            ' AsyncState of the returned IAsyncResult.
            Return Me.BeginInvoke("PopulateDropDownData", New Object() {strGuid, intTaxSoftwareID, intEngagementTypeID, intTaxYear, strTableName, strDDCode}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Takes the IAsyncResult that BeginPopulateDropDownData returned and reads the DataSet out
        ''' of index 0 of the result array.
        ''' </summary>
        Public Function EndPopulateDropDownData(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' EndInvoke blocks until the response arrives. Any SOAP fault or transport error from
            ' the call is thrown here, not from the Begin method.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' The same DataSet cast as the blocking form, so a Nothing result also comes back as
            ' Nothing here.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Same as the overload below, with no userState.
        ''' </summary>
        Public Overloads Sub PopulateDropDownDataAsync(ByVal strGuid As String, ByVal intTaxSoftwareID As Integer, ByVal intEngagementTypeID As Integer, ByVal intTaxYear As Integer, ByVal strTableName As String, ByVal strDDCode As String)
            ' Passing Nothing as userState leaves UserState empty in the Completed args. Handlers
            ' of several calls running at once then cannot tell them apart by it.
            Me.PopulateDropDownDataAsync(strGuid, intTaxSoftwareID, intEngagementTypeID, intTaxYear, strTableName, strDDCode, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState is handed back in the Completed event args, and CancelAsync uses it to find
        ''' the call. Calls that run at the same time and must be told apart or cancelled one by one
        ''' need distinct userState objects.
        ''' </summary>
        Public Overloads Sub PopulateDropDownDataAsync(ByVal strGuid As String, ByVal intTaxSoftwareID As Integer, ByVal intEngagementTypeID As Integer, ByVal intTaxYear As Integer, ByVal strTableName As String, ByVal strDDCode As String, ByVal userState As Object)
            ' Built once and reused. If two threads reach this test together, both store a
            ' delegate to the same method, so either one serves.
            If (Me.PopulateDropDownDataOperationCompleted Is Nothing) Then
                ' The delegate targets this instance's handler. InvokeAsync calls it with the
                ' completion args once the call ends, whatever the outcome.
                Me.PopulateDropDownDataOperationCompleted = AddressOf Me.OnPopulateDropDownDataOperationCompleted
            End If
            ' Returns before the response arrives. The result or error is delivered only through
            ' PopulateDropDownDataCompleted.
            Me.InvokeAsync("PopulateDropDownData", New Object() {strGuid, intTaxSoftwareID, intEngagementTypeID, intTaxYear, strTableName, strDDCode}, Me.PopulateDropDownDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when InvokeAsync finishes, whether the call succeeded, failed or was cancelled.
        ''' </summary>
        Private Sub OnPopulateDropDownDataOperationCompleted(ByVal arg As Object)
            ' PopulateDropDownDataCompletedEvent is the backing field of the event. With no
            ' subscriber, the result and any Error are dropped unseen.
            If (Not (Me.PopulateDropDownDataCompletedEvent) Is Nothing) Then
                ' The argument is the InvokeCompletedEventArgs built by the base class; the cast
                ' fails on any other type.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed to the operation-specific
                ' args unchanged.
                RaiseEvent PopulateDropDownDataCompleted(Me, New PopulateDropDownDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Saves duplicate data from eight arguments. DupFieldIds travels as base64 text in the
        ''' XML: 30 bytes become 40 characters. This XmlElement attribute also governs the Begin and
        ''' Async forms, which omit it, because all three reach the same operation by name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/SaveDuplicateData", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveDuplicateData(ByVal strGuid As String, ByVal FromNext As Integer, ByVal DupEngagementId As Integer, ByVal EngagementFaxTaxFormFieldID As Integer, ByVal DupFieldType As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal DupFieldIds() As Byte, ByVal DupGroupNo As Integer, ByVal StrIsDupVerification As String) As Object
            ' StrIsDupVerification is sent as a string, and FromNext as an Integer. The client
            ' passes both without conversion or checks.
            Dim results() As Object = Me.Invoke("SaveDuplicateData", New Object() {strGuid, FromNext, DupEngagementId, EngagementFaxTaxFormFieldID, DupFieldType, DupFieldIds, DupGroupNo, StrIsDupVerification})
            ' Returned as Object with no cast. The runtime type is whatever the serializer builds
            ' from the response, so callers must test the type before using it.
            Return results(0)
        End Function
        
        ''' <summary>
        ''' DupFieldIds is encoded the same way as in the blocking call, even though this signature
        ''' carries no attribute.
        ''' </summary>
        Public Function BeginSaveDuplicateData(ByVal strGuid As String, ByVal FromNext As Integer, ByVal DupEngagementId As Integer, ByVal EngagementFaxTaxFormFieldID As Integer, ByVal DupFieldType As String, ByVal DupFieldIds() As Byte, ByVal DupGroupNo As Integer, ByVal StrIsDupVerification As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Returns at once with an IAsyncResult whose AsyncState is asyncState. The response is
            ' read only by passing that result to EndSaveDuplicateData.
            Return Me.BeginInvoke("SaveDuplicateData", New Object() {strGuid, FromNext, DupEngagementId, EngagementFaxTaxFormFieldID, DupFieldType, DupFieldIds, DupGroupNo, StrIsDupVerification}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The result type is Object, so a caller that converts it must match whatever type the
        ''' serializer produced from the response element.
        ''' </summary>
        Public Function EndSaveDuplicateData(ByVal asyncResult As System.IAsyncResult) As Object
            ' EndInvoke waits here if the call is still running.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Object, as in the blocking form. Errors from the call are thrown by EndInvoke on the
            ' line above.
            Return results(0)
        End Function
        
        ''' <summary>
        ''' Forwards to the overload below, adding Nothing as userState.
        ''' </summary>
        Public Overloads Sub SaveDuplicateDataAsync(ByVal strGuid As String, ByVal FromNext As Integer, ByVal DupEngagementId As Integer, ByVal EngagementFaxTaxFormFieldID As Integer, ByVal DupFieldType As String, ByVal DupFieldIds() As Byte, ByVal DupGroupNo As Integer, ByVal StrIsDupVerification As String)
            Me.SaveDuplicateDataAsync(strGuid, FromNext, DupEngagementId, EngagementFaxTaxFormFieldID, DupFieldType, DupFieldIds, DupGroupNo, StrIsDupVerification, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes eight values plus userState. userState is never sent to the service; it is only
        ''' handed back in SaveDuplicateDataCompleted and used by CancelAsync.
        ''' </summary>
        Public Overloads Sub SaveDuplicateDataAsync(ByVal strGuid As String, ByVal FromNext As Integer, ByVal DupEngagementId As Integer, ByVal EngagementFaxTaxFormFieldID As Integer, ByVal DupFieldType As String, ByVal DupFieldIds() As Byte, ByVal DupGroupNo As Integer, ByVal StrIsDupVerification As String, ByVal userState As Object)
            ' On the first Async call for this operation the callback field is still Nothing, so
            ' it is filled here once and reused afterwards.
            If (Me.SaveDuplicateDataOperationCompleted Is Nothing) Then
                Me.SaveDuplicateDataOperationCompleted = AddressOf Me.OnSaveDuplicateDataOperationCompleted
            End If
            ' Uses the same operation name and value order as the blocking and Begin forms.
            ' InvokeAsync returns before the request completes and later calls the stored
            ' callback.
            Me.InvokeAsync("SaveDuplicateData", New Object() {strGuid, FromNext, DupEngagementId, EngagementFaxTaxFormFieldID, DupFieldType, DupFieldIds, DupGroupNo, StrIsDupVerification}, Me.SaveDuplicateDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Called through the stored callback on the synchronization context that was current when
        ''' SaveDuplicateDataAsync ran.
        ''' </summary>
        Private Sub OnSaveDuplicateDataOperationCompleted(ByVal arg As Object)
            ' With no handler attached, nothing happens. The result, and any Error, is then
            ' discarded.
            If (Not (Me.SaveDuplicateDataCompletedEvent) Is Nothing) Then
                ' The base class hands the callback an InvokeCompletedEventArgs, and this cast
                ' recovers it from the Object parameter.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' SaveDuplicateDataCompletedEventArgs receives the raw Results array. The Object
                ' result sits at index 0 as in the blocking form.
                RaiseEvent SaveDuplicateDataCompleted(Me, New SaveDuplicateDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a single byte array as base64 and returns nothing. The client does not read the
        ''' array's contents. At 4 characters per 3 bytes, 3,000 bytes become 4,000 characters
        ''' before XML overhead.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/SaveDuplicateData_New", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SaveDuplicateData_New(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal data() As Byte)
            ' The result array is ignored because the operation has no return value. Errors still
            ' surface as exceptions thrown by Invoke.
            Me.Invoke("SaveDuplicateData_New", New Object() {data})
        End Sub
        
        ''' <summary>
        ''' Takes one byte array plus the async plumbing. The base64 rule on the blocking method's
        ''' parameter also applies here, because the operation is found by name.
        ''' </summary>
        Public Function BeginSaveDuplicateData_New(ByVal data() As Byte, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Returns at once with an IAsyncResult. Nothing is returned from the service, but
            ' EndSaveDuplicateData_New must still be called with this result.
            Return Me.BeginInvoke("SaveDuplicateData_New", New Object() {data}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Still required to complete the call and to see any error it raised.
        ''' </summary>
        Public Sub EndSaveDuplicateData_New(ByVal asyncResult As System.IAsyncResult)
            ' The result array is not read, because there is no return value. EndInvoke still
            ' blocks until the call finishes and throws any fault.
            Me.EndInvoke(asyncResult)
        End Sub
        
        ''' <summary>
        ''' Forwards to the overload below, adding Nothing as userState.
        ''' </summary>
        Public Overloads Sub SaveDuplicateData_NewAsync(ByVal data() As Byte)
            ' userState is Nothing, so the Completed args carry no UserState for this call.
            Me.SaveDuplicateData_NewAsync(data, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes the byte array and a userState that comes back in SaveDuplicateData_NewCompleted.
        ''' </summary>
        Public Overloads Sub SaveDuplicateData_NewAsync(ByVal data() As Byte, ByVal userState As Object)
            ' Builds the callback only when the field is still Nothing. Later calls reuse the
            ' delegate already stored.
            If (Me.SaveDuplicateData_NewOperationCompleted Is Nothing) Then
                Me.SaveDuplicateData_NewOperationCompleted = AddressOf Me.OnSaveDuplicateData_NewOperationCompleted
            End If
            ' The array reference is passed as it stands. Changing the array's contents before the
            ' request is serialized can change what is sent.
            Me.InvokeAsync("SaveDuplicateData_New", New Object() {data}, Me.SaveDuplicateData_NewOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the Async call ends, and raises the event with no result value.
        ''' </summary>
        Private Sub OnSaveDuplicateData_NewOperationCompleted(ByVal arg As Object)
            ' Skips raising when nothing is subscribed, so a failed call with no handler goes
            ' unnoticed.
            If (Not (Me.SaveDuplicateData_NewCompletedEvent) Is Nothing) Then
                ' The Results array from these args is unused, because this operation returns
                ' nothing.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Plain AsyncCompletedEventArgs: there is no Results value to pass on, only Error,
                ' Cancelled and UserState.
                RaiseEvent SaveDuplicateData_NewCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes only the engagement ID. Unlike most operations here, it sends no strGuid.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/GenerateDiagnostics", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub GenerateDiagnostics(ByVal intEngagementID As Integer)
            ' No return value. A fault from the service reaches the caller as an exception thrown
            ' by Invoke.
            Me.Invoke("GenerateDiagnostics", New Object() {intEngagementID})
        End Sub
        
        ''' <summary>
        ''' The engagement ID is the only value sent. GenerateDiagnostics's SOAP attributes govern
        ''' this call too.
        ''' </summary>
        Public Function BeginGenerateDiagnostics(ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Returns immediately with an IAsyncResult. The outcome is known only after
            ' EndGenerateDiagnostics runs.
            Return Me.BeginInvoke("GenerateDiagnostics", New Object() {intEngagementID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes the call. A fault raised on the service side is thrown here.
        ''' </summary>
        Public Sub EndGenerateDiagnostics(ByVal asyncResult As System.IAsyncResult)
            ' Blocks until the call finishes. The result array is ignored because there is no
            ' return value.
            Me.EndInvoke(asyncResult)
        End Sub
        
        ''' <summary>
        ''' Forwards to the overload below with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GenerateDiagnosticsAsync(ByVal intEngagementID As Integer)
            ' Without a userState, this call cannot be told apart from other GenerateDiagnostics
            ' calls in the Completed handler.
            Me.GenerateDiagnosticsAsync(intEngagementID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes the engagement ID and a userState that travels only on the client side.
        ''' </summary>
        Public Overloads Sub GenerateDiagnosticsAsync(ByVal intEngagementID As Integer, ByVal userState As Object)
            ' Tests whether the callback has been built yet for this operation.
            If (Me.GenerateDiagnosticsOperationCompleted Is Nothing) Then
                ' Binds the handler once. Every later GenerateDiagnosticsAsync call reuses this
                ' delegate.
                Me.GenerateDiagnosticsOperationCompleted = AddressOf Me.OnGenerateDiagnosticsOperationCompleted
            End If
            ' Sends one value. InvokeAsync returns before the request completes.
            Me.InvokeAsync("GenerateDiagnostics", New Object() {intEngagementID}, Me.GenerateDiagnosticsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Invoked when the Async call ends, whether it succeeded, failed or was cancelled.
        ''' </summary>
        Private Sub OnGenerateDiagnosticsOperationCompleted(ByVal arg As Object)
            ' Raises nothing when no handler is attached.
            If (Not (Me.GenerateDiagnosticsCompletedEvent) Is Nothing) Then
                ' Recovers the completion args that the base class passed in as Object.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Plain AsyncCompletedEventArgs, because GenerateDiagnostics returns nothing.
                RaiseEvent GenerateDiagnosticsCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends tax-exempt data as a DataSet, which the serializer writes as XML with its schema,
        ''' together with the engagement, the creating user and a completion flag. Returns an
        ''' Integer.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/UpdateTaxExempt", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateTaxExempt(ByVal strGuid As String, ByVal dsTaxExemptData As System.Data.DataSet, ByVal intEngagementID As Integer, ByVal intCreatedBy As Integer, ByVal blnTaxExemptCompleted As Boolean) As Integer
            ' Any unsaved changes in the DataSet travel as they stand. The client neither accepts
            ' nor rejects them before sending.
            Dim results() As Object = Me.Invoke("UpdateTaxExempt", New Object() {strGuid, dsTaxExemptData, intEngagementID, intCreatedBy, blnTaxExemptCompleted})
            ' CType(Nothing, Integer) gives 0, so a result of Nothing reads as 0 here.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Takes the same five values as the blocking call, in the same order, plus callback and
        ''' asyncState.
        ''' </summary>
        Public Function BeginUpdateTaxExempt(ByVal strGuid As String, ByVal dsTaxExemptData As System.Data.DataSet, ByVal intEngagementID As Integer, ByVal intCreatedBy As Integer, ByVal blnTaxExemptCompleted As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Returns at once. The DataSet is serialized when the request is written, not at this
            ' point, so changes made to it before then may travel.
            Return Me.BeginInvoke("UpdateTaxExempt", New Object() {strGuid, dsTaxExemptData, intEngagementID, intCreatedBy, blnTaxExemptCompleted}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Converts index 0 to Integer in the same way as the blocking form.
        ''' </summary>
        Public Function EndUpdateTaxExempt(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Waits for the response if it has not arrived, and throws any fault here.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same Integer conversion as the blocking form, with Nothing giving 0.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Forwards the five values to the overload below with Nothing as userState.
        ''' </summary>
        Public Overloads Sub UpdateTaxExemptAsync(ByVal strGuid As String, ByVal dsTaxExemptData As System.Data.DataSet, ByVal intEngagementID As Integer, ByVal intCreatedBy As Integer, ByVal blnTaxExemptCompleted As Boolean)
            ' With userState Nothing, CancelAsync cannot single out this call by a distinct
            ' object.
            Me.UpdateTaxExemptAsync(strGuid, dsTaxExemptData, intEngagementID, intCreatedBy, blnTaxExemptCompleted, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes five values plus userState. The DataSet reference is passed as it stands.
        ''' </summary>
        Public Overloads Sub UpdateTaxExemptAsync(ByVal strGuid As String, ByVal dsTaxExemptData As System.Data.DataSet, ByVal intEngagementID As Integer, ByVal intCreatedBy As Integer, ByVal blnTaxExemptCompleted As Boolean, ByVal userState As Object)
            ' The callback is created only once per client object.
            If (Me.UpdateTaxExemptOperationCompleted Is Nothing) Then
                ' The stored delegate calls OnUpdateTaxExemptOperationCompleted on completion.
                Me.UpdateTaxExemptOperationCompleted = AddressOf Me.OnUpdateTaxExemptOperationCompleted
            End If
            ' Same name string and argument order as UpdateTaxExempt. InvokeAsync returns before
            ' the service replies.
            Me.InvokeAsync("UpdateTaxExempt", New Object() {strGuid, dsTaxExemptData, intEngagementID, intCreatedBy, blnTaxExemptCompleted}, Me.UpdateTaxExemptOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs on completion and forwards the outcome to UpdateTaxExemptCompleted.
        ''' </summary>
        Private Sub OnUpdateTaxExemptOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the Integer result and any Error are dropped.
            If (Not (Me.UpdateTaxExemptCompletedEvent) Is Nothing) Then
                ' Casts the Object argument back to the InvokeCompletedEventArgs built by the base
                ' class.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Integer result stays boxed in the Results array; the operation-specific args
                ' receive the array as it stands.
                RaiseEvent UpdateTaxExemptCompleted(Me, New UpdateTaxExemptCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Has the same parameter list and Integer result as UpdateTaxExempt. Only the operation
        ''' name differs, so changing the name string would send the same data to the other
        ''' operation without any error on the client side.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/AddStateTaxableRecords", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddStateTaxableRecords(ByVal strGuid As String, ByVal dsTaxExemptData As System.Data.DataSet, ByVal intEngagementID As Integer, ByVal intCreatedBy As Integer, ByVal blnTaxExemptCompleted As Boolean) As Integer
            ' The argument order matches UpdateTaxExempt exactly. Both lists must change together
            ' if either operation's parameters change.
            Dim results() As Object = Me.Invoke("AddStateTaxableRecords", New Object() {strGuid, dsTaxExemptData, intEngagementID, intCreatedBy, blnTaxExemptCompleted})
            ' A Nothing result reads as 0, exactly as in UpdateTaxExempt.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Same five values as AddStateTaxableRecords. Only the name string separates this from
        ''' BeginUpdateTaxExempt.
        ''' </summary>
        Public Function BeginAddStateTaxableRecords(ByVal strGuid As String, ByVal dsTaxExemptData As System.Data.DataSet, ByVal intEngagementID As Integer, ByVal intCreatedBy As Integer, ByVal blnTaxExemptCompleted As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Returns at once. EndAddStateTaxableRecords must be called with the returned
            ' IAsyncResult to read the Integer.
            Return Me.BeginInvoke("AddStateTaxableRecords", New Object() {strGuid, dsTaxExemptData, intEngagementID, intCreatedBy, blnTaxExemptCompleted}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads index 0 and converts it to Integer.
        ''' </summary>
        Public Function EndAddStateTaxableRecords(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Blocks until the response arrives, and throws any fault here.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A Nothing result gives 0.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Forwards to the overload below with Nothing as userState.
        ''' </summary>
        Public Overloads Sub AddStateTaxableRecordsAsync(ByVal strGuid As String, ByVal dsTaxExemptData As System.Data.DataSet, ByVal intEngagementID As Integer, ByVal intCreatedBy As Integer, ByVal blnTaxExemptCompleted As Boolean)
            ' Passes the five values through unchanged.
            Me.AddStateTaxableRecordsAsync(strGuid, dsTaxExemptData, intEngagementID, intCreatedBy, blnTaxExemptCompleted, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes five values plus a userState that is handed back in
        ''' AddStateTaxableRecordsCompleted.
        ''' </summary>
        Public Overloads Sub AddStateTaxableRecordsAsync(ByVal strGuid As String, ByVal dsTaxExemptData As System.Data.DataSet, ByVal intEngagementID As Integer, ByVal intCreatedBy As Integer, ByVal blnTaxExemptCompleted As Boolean, ByVal userState As Object)
            ' Creates the callback lazily on first use.
            If (Me.AddStateTaxableRecordsOperationCompleted Is Nothing) Then
                ' Binds to this operation's own handler, not to UpdateTaxExempt's.
                Me.AddStateTaxableRecordsOperationCompleted = AddressOf Me.OnAddStateTaxableRecordsOperationCompleted
            End If
            ' Same name string and order as the blocking call. Returns before the reply.
            Me.InvokeAsync("AddStateTaxableRecords", New Object() {strGuid, dsTaxExemptData, intEngagementID, intCreatedBy, blnTaxExemptCompleted}, Me.AddStateTaxableRecordsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the Async call ends, and raises AddStateTaxableRecordsCompleted.
        ''' </summary>
        Private Sub OnAddStateTaxableRecordsOperationCompleted(ByVal arg As Object)
            ' Does nothing when there is no subscriber.
            If (Not (Me.AddStateTaxableRecordsCompletedEvent) Is Nothing) Then
                ' Recovers the base class's completion args from the Object parameter.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards Results, Error, Cancelled and UserState unchanged.
                RaiseEvent AddStateTaxableRecordsCompleted(Me, New AddStateTaxableRecordsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The engagement parameter is named intEngNo here, not intEngagementID. The element name
        ''' sent follows the parameter name, so this name must match the service's.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/DeleteTaxExemptData", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteTaxExemptData(ByVal strGuid As String, ByVal intEngNo As Integer) As Integer
            ' Sends two values: the GUID string and intEngNo, in that order. Invoke throws on a
            ' fault before any cast runs.
            Dim results() As Object = Me.Invoke("DeleteTaxExemptData", New Object() {strGuid, intEngNo})
            ' Integer result; Nothing gives 0.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Returns at once. The parameter name intEngNo matters only on the blocking method, whose
        ''' attributes shape the message.
        ''' </summary>
        Public Function BeginDeleteTaxExemptData(ByVal strGuid As String, ByVal intEngNo As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same two values, in the same order, as the blocking call.
            Return Me.BeginInvoke("DeleteTaxExemptData", New Object() {strGuid, intEngNo}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the Integer from index 0 of the result array.
        ''' </summary>
        Public Function EndDeleteTaxExemptData(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Waits for completion and throws any fault here.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A Nothing result converts to 0.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub DeleteTaxExemptDataAsync(ByVal strGuid As String, ByVal intEngNo As Integer)
            ' Passes both values through unchanged.
            Me.DeleteTaxExemptDataAsync(strGuid, intEngNo, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes the GUID, the engagement number and a client-side userState.
        ''' </summary>
        Public Overloads Sub DeleteTaxExemptDataAsync(ByVal strGuid As String, ByVal intEngNo As Integer, ByVal userState As Object)
            ' Builds the callback only on the first Async call.
            If (Me.DeleteTaxExemptDataOperationCompleted Is Nothing) Then
                ' Binds to the handler that raises DeleteTaxExemptDataCompleted.
                Me.DeleteTaxExemptDataOperationCompleted = AddressOf Me.OnDeleteTaxExemptDataOperationCompleted
            End If
            ' Same two values as the blocking form. Returns before the reply.
            Me.InvokeAsync("DeleteTaxExemptData", New Object() {strGuid, intEngNo}, Me.DeleteTaxExemptDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs on completion of a DeleteTaxExemptDataAsync call.
        ''' </summary>
        Private Sub OnDeleteTaxExemptDataOperationCompleted(ByVal arg As Object)
            ' Skips raising when there is no subscriber.
            If (Not (Me.DeleteTaxExemptDataCompletedEvent) Is Nothing) Then
                ' Recovers the completion args from the Object parameter.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Integer result stays in the Results array as the service returned it.
                RaiseEvent DeleteTaxExemptDataCompleted(Me, New DeleteTaxExemptDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the resident state as a String. A Nothing result passes through the cast as
        ''' Nothing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/GetResidentState", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetResidentState(ByVal strGuid As String, ByVal intEngagementID As Integer) As String
            ' Two values are sent. Invoke throws on a fault, so the cast below runs only on
            ' success.
            Dim results() As Object = Me.Invoke("GetResidentState", New Object() {strGuid, intEngagementID})
            ' DirectCast-like for a String. A non-String result would throw InvalidCastException
            ' here.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Takes the same two values plus callback and asyncState, and returns at once.
        ''' </summary>
        Public Function BeginGetResidentState(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Operation name and value order match GetResidentState.
            Return Me.BeginInvoke("GetResidentState", New Object() {strGuid, intEngagementID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the String result from index 0.
        ''' </summary>
        Public Function EndGetResidentState(ByVal asyncResult As System.IAsyncResult) As String
            ' Blocks until the response arrives, and throws any fault.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A Nothing result passes through as Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetResidentStateAsync(ByVal strGuid As String, ByVal intEngagementID As Integer)
            ' Passes both values through unchanged.
            Me.GetResidentStateAsync(strGuid, intEngagementID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes two values plus a userState returned in GetResidentStateCompleted.
        ''' </summary>
        Public Overloads Sub GetResidentStateAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal userState As Object)
            ' Builds the callback only when the field is still Nothing.
            If (Me.GetResidentStateOperationCompleted Is Nothing) Then
                ' Binds to this operation's handler.
                Me.GetResidentStateOperationCompleted = AddressOf Me.OnGetResidentStateOperationCompleted
            End If
            ' Same values and order as the blocking call. Returns before the reply.
            Me.InvokeAsync("GetResidentState", New Object() {strGuid, intEngagementID}, Me.GetResidentStateOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when GetResidentStateAsync completes.
        ''' </summary>
        Private Sub OnGetResidentStateOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the String result is discarded.
            If (Not (Me.GetResidentStateCompletedEvent) Is Nothing) Then
                ' Recovers the completion args from the Object parameter.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the outcome, with the String result still inside the Results array.
                RaiseEvent GetResidentStateCompleted(Me, New GetResidentStateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Needs the engagement, tax software, engagement type and tax year. All four are Integers,
        ''' so swapping two of them still compiles and is sent without complaint.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/GetFilingStatus", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFilingStatus(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intTaxSoftwareID As Integer, ByVal intEngTypeID As Integer, ByVal intTaxYear As Integer) As String
            ' Five values, in the order GUID, engagement, tax software, engagement type, tax year.
            ' That order must match the parameter list exactly.
            Dim results() As Object = Me.Invoke("GetFilingStatus", New Object() {strGuid, intEngagementID, intTaxSoftwareID, intEngTypeID, intTaxYear})
            ' String result; Nothing passes through unchanged.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Takes the same five values plus callback and asyncState.
        ''' </summary>
        Public Function BeginGetFilingStatus(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intTaxSoftwareID As Integer, ByVal intEngTypeID As Integer, ByVal intTaxYear As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same name and order as GetFilingStatus. Returns at once.
            Return Me.BeginInvoke("GetFilingStatus", New Object() {strGuid, intEngagementID, intTaxSoftwareID, intEngTypeID, intTaxYear}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the String result from index 0.
        ''' </summary>
        Public Function EndGetFilingStatus(ByVal asyncResult As System.IAsyncResult) As String
            ' Waits for the reply and throws any fault here.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A Nothing result passes through as Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetFilingStatusAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intTaxSoftwareID As Integer, ByVal intEngTypeID As Integer, ByVal intTaxYear As Integer)
            ' Passes the five values through in the same order.
            Me.GetFilingStatusAsync(strGuid, intEngagementID, intTaxSoftwareID, intEngTypeID, intTaxYear, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes five values plus a client-side userState.
        ''' </summary>
        Public Overloads Sub GetFilingStatusAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intTaxSoftwareID As Integer, ByVal intEngTypeID As Integer, ByVal intTaxYear As Integer, ByVal userState As Object)
            ' Creates the callback only on first use.
            If (Me.GetFilingStatusOperationCompleted Is Nothing) Then
                ' Binds to the handler that raises GetFilingStatusCompleted.
                Me.GetFilingStatusOperationCompleted = AddressOf Me.OnGetFilingStatusOperationCompleted
            End If
            ' Same five values as the blocking call. Returns before the reply.
            Me.InvokeAsync("GetFilingStatus", New Object() {strGuid, intEngagementID, intTaxSoftwareID, intEngTypeID, intTaxYear}, Me.GetFilingStatusOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs on completion of a GetFilingStatusAsync call.
        ''' </summary>
        Private Sub OnGetFilingStatusOperationCompleted(ByVal arg As Object)
            ' Nothing happens without a subscriber.
            If (Not (Me.GetFilingStatusCompletedEvent) Is Nothing) Then
                ' Recovers the base class's completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes Results, Error, Cancelled and UserState on unchanged.
                RaiseEvent GetFilingStatusCompleted(Me, New GetFilingStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Writes one field value for an engagement. strFieldValue is always a string, whatever the
        ''' field holds. The result is an Object with no cast.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/UpdateWizardData", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateWizardData(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementFaxformFieldID As Integer, ByVal strFieldValue As String, ByVal intWizardtype As Integer, ByVal intUserID As Integer, ByVal strModName As String) As Object
            ' Seven values. strFieldValue is sent as a string even when the field holds a number,
            ' so any formatting is up to the caller.
            Dim results() As Object = Me.Invoke("UpdateWizardData", New Object() {strGuid, intEngagementID, intEngagementFaxformFieldID, strFieldValue, intWizardtype, intUserID, strModName})
            ' Untyped result; callers must test its runtime type before using it.
            Return results(0)
        End Function
        
        ''' <summary>
        ''' Takes the seven values plus callback and asyncState, and returns at once.
        ''' </summary>
        Public Function BeginUpdateWizardData(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementFaxformFieldID As Integer, ByVal strFieldValue As String, ByVal intWizardtype As Integer, ByVal intUserID As Integer, ByVal strModName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same name and order as UpdateWizardData.
            Return Me.BeginInvoke("UpdateWizardData", New Object() {strGuid, intEngagementID, intEngagementFaxformFieldID, strFieldValue, intWizardtype, intUserID, strModName}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the untyped Object from index 0, as the blocking form does.
        ''' </summary>
        Public Function EndUpdateWizardData(ByVal asyncResult As System.IAsyncResult) As Object
            ' Blocks until the reply arrives and throws any fault here.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' No cast, so whatever type the serializer built is returned as it stands.
            Return results(0)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub UpdateWizardDataAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementFaxformFieldID As Integer, ByVal strFieldValue As String, ByVal intWizardtype As Integer, ByVal intUserID As Integer, ByVal strModName As String)
            ' Passes the seven values through unchanged.
            Me.UpdateWizardDataAsync(strGuid, intEngagementID, intEngagementFaxformFieldID, strFieldValue, intWizardtype, intUserID, strModName, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes seven values plus userState.
        ''' </summary>
        Public Overloads Sub UpdateWizardDataAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementFaxformFieldID As Integer, ByVal strFieldValue As String, ByVal intWizardtype As Integer, ByVal intUserID As Integer, ByVal strModName As String, ByVal userState As Object)
            ' Builds the callback only when the field is Nothing.
            If (Me.UpdateWizardDataOperationCompleted Is Nothing) Then
                ' Binds to the handler that raises UpdateWizardDataCompleted.
                Me.UpdateWizardDataOperationCompleted = AddressOf Me.OnUpdateWizardDataOperationCompleted
            End If
            ' Same seven values and order as the blocking call. Returns before the reply.
            Me.InvokeAsync("UpdateWizardData", New Object() {strGuid, intEngagementID, intEngagementFaxformFieldID, strFieldValue, intWizardtype, intUserID, strModName}, Me.UpdateWizardDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when UpdateWizardDataAsync completes.
        ''' </summary>
        Private Sub OnUpdateWizardDataOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the result and any Error are dropped.
            If (Not (Me.UpdateWizardDataCompletedEvent) Is Nothing) Then
                ' Recovers the completion args from the Object parameter.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The untyped result stays in the Results array.
                RaiseEvent UpdateWizardDataCompleted(Me, New UpdateWizardDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Writes one audit record with nine arguments. The old and new values are strings, and the
        ''' client does not compare them before sending.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/InsertAuditTrail", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertAuditTrail(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementFaxformFieldID As Integer, ByVal strTableName As String, ByVal strAppName As String, ByVal strOldValue As String, ByVal strNewValue As String, ByVal strAction As String, ByVal intUserID As Integer) As Object
            ' Four string arguments sit next to each other: table name, app name, old value and
            ' new value. Swapping two of them compiles and is sent unchanged, so the order here
            ' must track the parameter list.
            Dim results() As Object = Me.Invoke("InsertAuditTrail", New Object() {strGuid, intEngagementID, intEngagementFaxformFieldID, strTableName, strAppName, strOldValue, strNewValue, strAction, intUserID})
            ' Untyped result, as with UpdateWizardData.
            Return results(0)
        End Function
        
        ''' <summary>
        ''' Takes nine values plus callback and asyncState, and returns at once.
        ''' </summary>
        Public Function BeginInsertAuditTrail(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementFaxformFieldID As Integer, ByVal strTableName As String, ByVal strAppName As String, ByVal strOldValue As String, ByVal strNewValue As String, ByVal strAction As String, ByVal intUserID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same nine values, in the same order, as InsertAuditTrail. The four adjacent strings
            ' must stay in step here too.
            Return Me.BeginInvoke("InsertAuditTrail", New Object() {strGuid, intEngagementID, intEngagementFaxformFieldID, strTableName, strAppName, strOldValue, strNewValue, strAction, intUserID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the untyped Object from index 0.
        ''' </summary>
        Public Function EndInsertAuditTrail(ByVal asyncResult As System.IAsyncResult) As Object
            ' Waits for completion and throws any fault here.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' No conversion; the caller tests the runtime type.
            Return results(0)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub InsertAuditTrailAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementFaxformFieldID As Integer, ByVal strTableName As String, ByVal strAppName As String, ByVal strOldValue As String, ByVal strNewValue As String, ByVal strAction As String, ByVal intUserID As Integer)
            ' Passes the nine values through unchanged.
            Me.InsertAuditTrailAsync(strGuid, intEngagementID, intEngagementFaxformFieldID, strTableName, strAppName, strOldValue, strNewValue, strAction, intUserID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes nine values plus userState.
        ''' </summary>
        Public Overloads Sub InsertAuditTrailAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementFaxformFieldID As Integer, ByVal strTableName As String, ByVal strAppName As String, ByVal strOldValue As String, ByVal strNewValue As String, ByVal strAction As String, ByVal intUserID As Integer, ByVal userState As Object)
            ' Creates the callback only once per client.
            If (Me.InsertAuditTrailOperationCompleted Is Nothing) Then
                ' Binds to the handler that raises InsertAuditTrailCompleted.
                Me.InsertAuditTrailOperationCompleted = AddressOf Me.OnInsertAuditTrailOperationCompleted
            End If
            ' The third copy of the nine-value list. It must match the blocking and Begin forms
            ' exactly.
            Me.InvokeAsync("InsertAuditTrail", New Object() {strGuid, intEngagementID, intEngagementFaxformFieldID, strTableName, strAppName, strOldValue, strNewValue, strAction, intUserID}, Me.InsertAuditTrailOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when InsertAuditTrailAsync completes.
        ''' </summary>
        Private Sub OnInsertAuditTrailOperationCompleted(ByVal arg As Object)
            ' Skips raising when there is no subscriber.
            If (Not (Me.InsertAuditTrailCompletedEvent) Is Nothing) Then
                ' Recovers the completion args from the Object parameter.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the outcome with the untyped result inside the Results array.
                RaiseEvent InsertAuditTrailCompleted(Me, New InsertAuditTrailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends no strGuid, only IDs, a user name and the wizard type. Returns nothing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/ModifyPage", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub ModifyPage(ByVal intEngID As Integer, ByVal intEngFaxformFieldID As Integer, ByVal intUserID As Integer, ByVal strUserName As String, ByVal intWizardtype As Integer)
            ' No result to read. A fault surfaces as an exception thrown by Invoke.
            Me.Invoke("ModifyPage", New Object() {intEngID, intEngFaxformFieldID, intUserID, strUserName, intWizardtype})
        End Sub
        
        ''' <summary>
        ''' Takes the five values plus callback and asyncState. Nothing comes back except completion
        ''' or a fault.
        ''' </summary>
        Public Function BeginModifyPage(ByVal intEngID As Integer, ByVal intEngFaxformFieldID As Integer, ByVal intUserID As Integer, ByVal strUserName As String, ByVal intWizardtype As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same name and value order as ModifyPage. Returns at once.
            Return Me.BeginInvoke("ModifyPage", New Object() {intEngID, intEngFaxformFieldID, intUserID, strUserName, intWizardtype}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Must still be called to finish the call and surface any fault.
        ''' </summary>
        Public Sub EndModifyPage(ByVal asyncResult As System.IAsyncResult)
            ' The result array is not read, because ModifyPage returns nothing.
            Me.EndInvoke(asyncResult)
        End Sub
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub ModifyPageAsync(ByVal intEngID As Integer, ByVal intEngFaxformFieldID As Integer, ByVal intUserID As Integer, ByVal strUserName As String, ByVal intWizardtype As Integer)
            ' Passes the five values through unchanged.
            Me.ModifyPageAsync(intEngID, intEngFaxformFieldID, intUserID, strUserName, intWizardtype, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes five values plus a client-side userState.
        ''' </summary>
        Public Overloads Sub ModifyPageAsync(ByVal intEngID As Integer, ByVal intEngFaxformFieldID As Integer, ByVal intUserID As Integer, ByVal strUserName As String, ByVal intWizardtype As Integer, ByVal userState As Object)
            ' Builds the callback only on first use.
            If (Me.ModifyPageOperationCompleted Is Nothing) Then
                ' Binds to the handler that raises ModifyPageCompleted.
                Me.ModifyPageOperationCompleted = AddressOf Me.OnModifyPageOperationCompleted
            End If
            ' Same values as the blocking call. Returns before the reply.
            Me.InvokeAsync("ModifyPage", New Object() {intEngID, intEngFaxformFieldID, intUserID, strUserName, intWizardtype}, Me.ModifyPageOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when ModifyPageAsync completes.
        ''' </summary>
        Private Sub OnModifyPageOperationCompleted(ByVal arg As Object)
            ' With no subscriber, even an Error goes unseen.
            If (Not (Me.ModifyPageCompletedEvent) Is Nothing) Then
                ' Recovers the base class's completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Plain AsyncCompletedEventArgs, because ModifyPage returns nothing.
                RaiseEvent ModifyPageCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns municipal bond master data as bytes. The attribute on the return type makes the
        ''' serializer decode base64 text into the array. The client does not interpret the bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/GetMuniBondMasterData", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetMuniBondMasterData(ByVal strGuid As String, ByVal intEngagementID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Two values are sent. The response element is decoded from base64 into a byte array
            ' before the cast below.
            Dim results() As Object = Me.Invoke("GetMuniBondMasterData", New Object() {strGuid, intEngagementID})
            ' A Nothing result passes through as Nothing, so callers must check for it before
            ' reading a length.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Takes two values plus callback and asyncState, and returns at once.
        ''' </summary>
        Public Function BeginGetMuniBondMasterData(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same name and order as GetMuniBondMasterData.
            Return Me.BeginInvoke("GetMuniBondMasterData", New Object() {strGuid, intEngagementID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the decoded bytes from index 0.
        ''' </summary>
        Public Function EndGetMuniBondMasterData(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Blocks until the reply arrives and throws any fault.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A Nothing result passes through as Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetMuniBondMasterDataAsync(ByVal strGuid As String, ByVal intEngagementID As Integer)
            ' Passes both values through unchanged.
            Me.GetMuniBondMasterDataAsync(strGuid, intEngagementID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes two values plus userState.
        ''' </summary>
        Public Overloads Sub GetMuniBondMasterDataAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal userState As Object)
            ' Creates the callback lazily.
            If (Me.GetMuniBondMasterDataOperationCompleted Is Nothing) Then
                ' Binds to the handler that raises GetMuniBondMasterDataCompleted.
                Me.GetMuniBondMasterDataOperationCompleted = AddressOf Me.OnGetMuniBondMasterDataOperationCompleted
            End If
            ' Same two values as the blocking call. Returns before the reply.
            Me.InvokeAsync("GetMuniBondMasterData", New Object() {strGuid, intEngagementID}, Me.GetMuniBondMasterDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when GetMuniBondMasterDataAsync completes.
        ''' </summary>
        Private Sub OnGetMuniBondMasterDataOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the bytes are discarded.
            If (Not (Me.GetMuniBondMasterDataCompletedEvent) Is Nothing) Then
                ' Recovers the completion args from the Object parameter.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The decoded bytes stay at index 0 of the Results array.
                RaiseEvent GetMuniBondMasterDataCompleted(Me, New GetMuniBondMasterDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Bytes in the same base64 form as GetMuniBondMasterData; only the operation name differs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/GetTaxExemptMuniCodes", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTaxExemptMuniCodes(ByVal strGuid As String, ByVal intEngagementID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Two values are sent. The response is decoded from base64 before the cast.
            Dim results() As Object = Me.Invoke("GetTaxExemptMuniCodes", New Object() {strGuid, intEngagementID})
            ' A Nothing result passes through as Nothing; any other non-array type throws on this
            ' cast.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Takes two values plus callback and asyncState.
        ''' </summary>
        Public Function BeginGetTaxExemptMuniCodes(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same name and order as GetTaxExemptMuniCodes. Returns at once.
            Return Me.BeginInvoke("GetTaxExemptMuniCodes", New Object() {strGuid, intEngagementID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the decoded bytes from index 0.
        ''' </summary>
        Public Function EndGetTaxExemptMuniCodes(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Waits for completion and throws any fault.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same cast as the blocking form.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetTaxExemptMuniCodesAsync(ByVal strGuid As String, ByVal intEngagementID As Integer)
            ' Passes both values through.
            Me.GetTaxExemptMuniCodesAsync(strGuid, intEngagementID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes two values plus userState.
        ''' </summary>
        Public Overloads Sub GetTaxExemptMuniCodesAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal userState As Object)
            ' Builds the callback only when it is still Nothing.
            If (Me.GetTaxExemptMuniCodesOperationCompleted Is Nothing) Then
                ' Binds to the handler that raises GetTaxExemptMuniCodesCompleted.
                Me.GetTaxExemptMuniCodesOperationCompleted = AddressOf Me.OnGetTaxExemptMuniCodesOperationCompleted
            End If
            ' Same values as the blocking call. Returns before the reply.
            Me.InvokeAsync("GetTaxExemptMuniCodes", New Object() {strGuid, intEngagementID}, Me.GetTaxExemptMuniCodesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when GetTaxExemptMuniCodesAsync completes.
        ''' </summary>
        Private Sub OnGetTaxExemptMuniCodesOperationCompleted(ByVal arg As Object)
            ' Nothing is raised without a subscriber.
            If (Not (Me.GetTaxExemptMuniCodesCompletedEvent) Is Nothing) Then
                ' Recovers the completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the outcome unchanged.
                RaiseEvent GetTaxExemptMuniCodesCompleted(Me, New GetTaxExemptMuniCodesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns page image bytes. blnIsThumbnail chooses between the thumbnail and the full
        ''' image on the service side. A 90,000-byte image crosses the wire as 120,000 base64
        ''' characters, and the whole response is held in memory before this method returns.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/GetImage", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetImage(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementPageID As Integer, ByVal blnIsThumbnail As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The page is named by intEngagementPageID together with the engagement ID. Both are
            ' passed unchanged.
            Dim results() As Object = Me.Invoke("GetImage", New Object() {strGuid, intEngagementID, intEngagementPageID, blnIsThumbnail})
            ' A Nothing result passes through as Nothing, so a caller must check before reading
            ' Length.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Takes the four values plus callback and asyncState, and returns at once.
        ''' </summary>
        Public Function BeginGetImage(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementPageID As Integer, ByVal blnIsThumbnail As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same four values and order as GetImage; blnIsThumbnail stays last.
            Return Me.BeginInvoke("GetImage", New Object() {strGuid, intEngagementID, intEngagementPageID, blnIsThumbnail}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the decoded image from index 0.
        ''' </summary>
        Public Function EndGetImage(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' EndInvoke holds the complete decoded array; there is no streaming in any of the
            ' three forms.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same Byte() cast as the blocking form.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetImageAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementPageID As Integer, ByVal blnIsThumbnail As Boolean)
            ' Passes the four values through unchanged.
            Me.GetImageAsync(strGuid, intEngagementID, intEngagementPageID, blnIsThumbnail, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes four values plus userState. For a large image, the Completed handler receives the
        ''' whole array at once.
        ''' </summary>
        Public Overloads Sub GetImageAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementPageID As Integer, ByVal blnIsThumbnail As Boolean, ByVal userState As Object)
            ' Creates the callback only on the first Async call.
            If (Me.GetImageOperationCompleted Is Nothing) Then
                ' Binds to the handler that raises GetImageCompleted.
                Me.GetImageOperationCompleted = AddressOf Me.OnGetImageOperationCompleted
            End If
            ' Same four values as the blocking call. Returns before the reply.
            Me.InvokeAsync("GetImage", New Object() {strGuid, intEngagementID, intEngagementPageID, blnIsThumbnail}, Me.GetImageOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when GetImageAsync completes.
        ''' </summary>
        Private Sub OnGetImageOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the decoded image is discarded.
            If (Not (Me.GetImageCompletedEvent) Is Nothing) Then
                ' Recovers the completion args from the Object parameter.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The image bytes stay at index 0 of the Results array.
                RaiseEvent GetImageCompleted(Me, New GetImageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as GetData: a GUID string and an engagement ID in, base64 bytes out.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/GetDataVolumeTesting", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataVolumeTesting(ByVal strGuid As String, ByVal intEngagementID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Two values are sent. The bytes are decoded from base64 before the cast.
            Dim results() As Object = Me.Invoke("GetDataVolumeTesting", New Object() {strGuid, intEngagementID})
            ' A Nothing result passes through as Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Takes two values plus callback and asyncState.
        ''' </summary>
        Public Function BeginGetDataVolumeTesting(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same name and order as GetDataVolumeTesting. Returns at once.
            Return Me.BeginInvoke("GetDataVolumeTesting", New Object() {strGuid, intEngagementID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the decoded bytes from index 0.
        ''' </summary>
        Public Function EndGetDataVolumeTesting(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Waits for the reply and throws any fault.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same cast as the blocking form.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetDataVolumeTestingAsync(ByVal strGuid As String, ByVal intEngagementID As Integer)
            ' Passes both values through.
            Me.GetDataVolumeTestingAsync(strGuid, intEngagementID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes two values plus userState.
        ''' </summary>
        Public Overloads Sub GetDataVolumeTestingAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal userState As Object)
            ' Builds the callback lazily.
            If (Me.GetDataVolumeTestingOperationCompleted Is Nothing) Then
                ' Binds to the handler that raises GetDataVolumeTestingCompleted.
                Me.GetDataVolumeTestingOperationCompleted = AddressOf Me.OnGetDataVolumeTestingOperationCompleted
            End If
            ' Same values as the blocking call. Returns before the reply.
            Me.InvokeAsync("GetDataVolumeTesting", New Object() {strGuid, intEngagementID}, Me.GetDataVolumeTestingOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when GetDataVolumeTestingAsync completes.
        ''' </summary>
        Private Sub OnGetDataVolumeTestingOperationCompleted(ByVal arg As Object)
            ' Nothing is raised without a subscriber.
            If (Not (Me.GetDataVolumeTestingCompletedEvent) Is Nothing) Then
                ' Recovers the completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the outcome unchanged.
                RaiseEvent GetDataVolumeTestingCompleted(Me, New GetDataVolumeTestingCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns field data as base64 bytes from eleven arguments: the GUID and ten Integers.
        ''' Because ten neighbouring values share a type, swapping any two compiles and is sent
        ''' without complaint; only the parameter order guards correctness.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/GetPrimaryFaxFormFields_2011", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPrimaryFaxFormFields_2011(ByVal strGuid As String, ByVal intFaxFormID As Integer, ByVal intEngFaxFormID As Integer, ByVal intEngTaxFormID As Integer, ByVal intEngagementID As Integer, ByVal intEngagementTypeID As Integer, ByVal intTaxyear As Integer, ByVal intTaxSoftwareId As Integer, ByVal IntEngParentFaxFormID As Integer, ByVal IntEngParentFormID As Integer, ByVal intEngTaxFormTypeID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Eleven values, indices 0 through 10. The base class matches them to parameters by
            ' position.
            Dim results() As Object = Me.Invoke("GetPrimaryFaxFormFields_2011", New Object() {strGuid, intFaxFormID, intEngFaxFormID, intEngTaxFormID, intEngagementID, intEngagementTypeID, intTaxyear, intTaxSoftwareId, IntEngParentFaxFormID, IntEngParentFormID, intEngTaxFormTypeID})
            ' A Nothing result passes through as Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Takes the eleven values plus callback and asyncState, and returns at once.
        ''' </summary>
        Public Function BeginGetPrimaryFaxFormFields_2011(ByVal strGuid As String, ByVal intFaxFormID As Integer, ByVal intEngFaxFormID As Integer, ByVal intEngTaxFormID As Integer, ByVal intEngagementID As Integer, ByVal intEngagementTypeID As Integer, ByVal intTaxyear As Integer, ByVal intTaxSoftwareId As Integer, ByVal IntEngParentFaxFormID As Integer, ByVal IntEngParentFormID As Integer, ByVal intEngTaxFormTypeID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The same eleven values in the same order as the blocking call. Any change must be
            ' made in all three forms.
            Return Me.BeginInvoke("GetPrimaryFaxFormFields_2011", New Object() {strGuid, intFaxFormID, intEngFaxFormID, intEngTaxFormID, intEngagementID, intEngagementTypeID, intTaxyear, intTaxSoftwareId, IntEngParentFaxFormID, IntEngParentFormID, intEngTaxFormTypeID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the decoded bytes from index 0.
        ''' </summary>
        Public Function EndGetPrimaryFaxFormFields_2011(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Blocks until the response arrives and throws any fault.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same cast as the blocking form.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetPrimaryFaxFormFields_2011Async(ByVal strGuid As String, ByVal intFaxFormID As Integer, ByVal intEngFaxFormID As Integer, ByVal intEngTaxFormID As Integer, ByVal intEngagementID As Integer, ByVal intEngagementTypeID As Integer, ByVal intTaxyear As Integer, ByVal intTaxSoftwareId As Integer, ByVal IntEngParentFaxFormID As Integer, ByVal IntEngParentFormID As Integer, ByVal intEngTaxFormTypeID As Integer)
            ' Passes the eleven values through in the same order, then Nothing.
            Me.GetPrimaryFaxFormFields_2011Async(strGuid, intFaxFormID, intEngFaxFormID, intEngTaxFormID, intEngagementID, intEngagementTypeID, intTaxyear, intTaxSoftwareId, IntEngParentFaxFormID, IntEngParentFormID, intEngTaxFormTypeID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes eleven values plus userState.
        ''' </summary>
        Public Overloads Sub GetPrimaryFaxFormFields_2011Async(ByVal strGuid As String, ByVal intFaxFormID As Integer, ByVal intEngFaxFormID As Integer, ByVal intEngTaxFormID As Integer, ByVal intEngagementID As Integer, ByVal intEngagementTypeID As Integer, ByVal intTaxyear As Integer, ByVal intTaxSoftwareId As Integer, ByVal IntEngParentFaxFormID As Integer, ByVal IntEngParentFormID As Integer, ByVal intEngTaxFormTypeID As Integer, ByVal userState As Object)
            ' Creates the callback only once per client.
            If (Me.GetPrimaryFaxFormFields_2011OperationCompleted Is Nothing) Then
                ' Binds to the handler that raises GetPrimaryFaxFormFields_2011Completed.
                Me.GetPrimaryFaxFormFields_2011OperationCompleted = AddressOf Me.OnGetPrimaryFaxFormFields_2011OperationCompleted
            End If
            ' The third copy of the eleven-value list; it must stay in step with the other two.
            Me.InvokeAsync("GetPrimaryFaxFormFields_2011", New Object() {strGuid, intFaxFormID, intEngFaxFormID, intEngTaxFormID, intEngagementID, intEngagementTypeID, intTaxyear, intTaxSoftwareId, IntEngParentFaxFormID, IntEngParentFormID, intEngTaxFormTypeID}, Me.GetPrimaryFaxFormFields_2011OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when GetPrimaryFaxFormFields_2011Async completes.
        ''' </summary>
        Private Sub OnGetPrimaryFaxFormFields_2011OperationCompleted(ByVal arg As Object)
            ' With no subscriber, the result is discarded.
            If (Not (Me.GetPrimaryFaxFormFields_2011CompletedEvent) Is Nothing) Then
                ' Recovers the completion args from the Object parameter.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the outcome unchanged.
                RaiseEvent GetPrimaryFaxFormFields_2011Completed(Me, New GetPrimaryFaxFormFields_2011CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Two arguments in, base64 bytes out. This is a separate operation from
        ''' GetPrimaryFaxFormFields_2011 on the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/GetTaxFormFields_2011", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTaxFormFields_2011(ByVal strGuid As String, ByVal intEngagementID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Two values are sent. The bytes are decoded from base64 before the cast.
            Dim results() As Object = Me.Invoke("GetTaxFormFields_2011", New Object() {strGuid, intEngagementID})
            ' A Nothing result passes through as Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Takes two values plus callback and asyncState.
        ''' </summary>
        Public Function BeginGetTaxFormFields_2011(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same name and order as GetTaxFormFields_2011. Returns at once.
            Return Me.BeginInvoke("GetTaxFormFields_2011", New Object() {strGuid, intEngagementID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the decoded bytes from index 0.
        ''' </summary>
        Public Function EndGetTaxFormFields_2011(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Waits for the reply and throws any fault.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same cast as the blocking form.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetTaxFormFields_2011Async(ByVal strGuid As String, ByVal intEngagementID As Integer)
            ' Passes both values through.
            Me.GetTaxFormFields_2011Async(strGuid, intEngagementID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes two values plus userState.
        ''' </summary>
        Public Overloads Sub GetTaxFormFields_2011Async(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal userState As Object)
            ' Builds the callback only on first use.
            If (Me.GetTaxFormFields_2011OperationCompleted Is Nothing) Then
                ' Binds to the handler that raises GetTaxFormFields_2011Completed.
                Me.GetTaxFormFields_2011OperationCompleted = AddressOf Me.OnGetTaxFormFields_2011OperationCompleted
            End If
            ' Same values as the blocking call. Returns before the reply.
            Me.InvokeAsync("GetTaxFormFields_2011", New Object() {strGuid, intEngagementID}, Me.GetTaxFormFields_2011OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when GetTaxFormFields_2011Async completes.
        ''' </summary>
        Private Sub OnGetTaxFormFields_2011OperationCompleted(ByVal arg As Object)
            ' Nothing is raised without a subscriber.
            If (Not (Me.GetTaxFormFields_2011CompletedEvent) Is Nothing) Then
                ' Recovers the completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the outcome unchanged.
                RaiseEvent GetTaxFormFields_2011Completed(Me, New GetTaxFormFields_2011CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The tax software parameter is named intTaxSoftware, not intTaxSoftwareID as elsewhere.
        ''' The element sent carries this exact name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/GetAllCFAIdentifiers_2011", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAllCFAIdentifiers_2011(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementTypeID As Integer, ByVal intTaxYear As Integer, ByVal intTaxSoftware As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Five values: the GUID and four Integers. Engagement type, tax year and tax software
            ' are all Integers, so their order must match the parameter list.
            Dim results() As Object = Me.Invoke("GetAllCFAIdentifiers_2011", New Object() {strGuid, intEngagementID, intEngagementTypeID, intTaxYear, intTaxSoftware})
            ' A Nothing result passes through as Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Takes five values plus callback and asyncState, and returns at once.
        ''' </summary>
        Public Function BeginGetAllCFAIdentifiers_2011(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementTypeID As Integer, ByVal intTaxYear As Integer, ByVal intTaxSoftware As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same name and order as GetAllCFAIdentifiers_2011.
            Return Me.BeginInvoke("GetAllCFAIdentifiers_2011", New Object() {strGuid, intEngagementID, intEngagementTypeID, intTaxYear, intTaxSoftware}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the decoded bytes from index 0.
        ''' </summary>
        Public Function EndGetAllCFAIdentifiers_2011(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Blocks until the reply arrives and throws any fault.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same cast as the blocking form.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetAllCFAIdentifiers_2011Async(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementTypeID As Integer, ByVal intTaxYear As Integer, ByVal intTaxSoftware As Integer)
            ' Passes the five values through.
            Me.GetAllCFAIdentifiers_2011Async(strGuid, intEngagementID, intEngagementTypeID, intTaxYear, intTaxSoftware, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes five values plus userState.
        ''' </summary>
        Public Overloads Sub GetAllCFAIdentifiers_2011Async(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementTypeID As Integer, ByVal intTaxYear As Integer, ByVal intTaxSoftware As Integer, ByVal userState As Object)
            ' Creates the callback lazily.
            If (Me.GetAllCFAIdentifiers_2011OperationCompleted Is Nothing) Then
                ' Binds to the handler that raises GetAllCFAIdentifiers_2011Completed.
                Me.GetAllCFAIdentifiers_2011OperationCompleted = AddressOf Me.OnGetAllCFAIdentifiers_2011OperationCompleted
            End If
            ' Same values as the blocking call. Returns before the reply.
            Me.InvokeAsync("GetAllCFAIdentifiers_2011", New Object() {strGuid, intEngagementID, intEngagementTypeID, intTaxYear, intTaxSoftware}, Me.GetAllCFAIdentifiers_2011OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when GetAllCFAIdentifiers_2011Async completes.
        ''' </summary>
        Private Sub OnGetAllCFAIdentifiers_2011OperationCompleted(ByVal arg As Object)
            ' With no subscriber, the result is discarded.
            If (Not (Me.GetAllCFAIdentifiers_2011CompletedEvent) Is Nothing) Then
                ' Recovers the completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the outcome unchanged.
                RaiseEvent GetAllCFAIdentifiers_2011Completed(Me, New GetAllCFAIdentifiers_2011CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the already-associated forms for an engagement as base64 bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/GetAlreadyAssociatedForm_2011", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAlreadyAssociatedForm_2011(ByVal strGuid As String, ByVal intEngagementID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Two values are sent. The bytes are decoded from base64 before the cast.
            Dim results() As Object = Me.Invoke("GetAlreadyAssociatedForm_2011", New Object() {strGuid, intEngagementID})
            ' A Nothing result passes through as Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Takes two values plus callback and asyncState.
        ''' </summary>
        Public Function BeginGetAlreadyAssociatedForm_2011(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same name and order as GetAlreadyAssociatedForm_2011. Returns at once.
            Return Me.BeginInvoke("GetAlreadyAssociatedForm_2011", New Object() {strGuid, intEngagementID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the decoded bytes from index 0.
        ''' </summary>
        Public Function EndGetAlreadyAssociatedForm_2011(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Waits for the reply and throws any fault.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same cast as the blocking form.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetAlreadyAssociatedForm_2011Async(ByVal strGuid As String, ByVal intEngagementID As Integer)
            ' Passes both values through.
            Me.GetAlreadyAssociatedForm_2011Async(strGuid, intEngagementID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes two values plus userState.
        ''' </summary>
        Public Overloads Sub GetAlreadyAssociatedForm_2011Async(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal userState As Object)
            ' Builds the callback only on first use.
            If (Me.GetAlreadyAssociatedForm_2011OperationCompleted Is Nothing) Then
                ' Binds to the handler that raises GetAlreadyAssociatedForm_2011Completed.
                Me.GetAlreadyAssociatedForm_2011OperationCompleted = AddressOf Me.OnGetAlreadyAssociatedForm_2011OperationCompleted
            End If
            ' Same values as the blocking call. Returns before the reply.
            Me.InvokeAsync("GetAlreadyAssociatedForm_2011", New Object() {strGuid, intEngagementID}, Me.GetAlreadyAssociatedForm_2011OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when GetAlreadyAssociatedForm_2011Async completes.
        ''' </summary>
        Private Sub OnGetAlreadyAssociatedForm_2011OperationCompleted(ByVal arg As Object)
            ' Nothing is raised without a subscriber.
            If (Not (Me.GetAlreadyAssociatedForm_2011CompletedEvent) Is Nothing) Then
                ' Recovers the completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the outcome unchanged.
                RaiseEvent GetAlreadyAssociatedForm_2011Completed(Me, New GetAlreadyAssociatedForm_2011CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends an opaque byte array b and returns an Integer. CType turns a Nothing result into
        ''' 0.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/AddUpdateNewForm_2011", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddUpdateNewForm_2011(ByVal strGuid As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal b() As Byte) As Integer
            ' b is sent as base64 text. The client makes no copy or check of its contents.
            Dim results() As Object = Me.Invoke("AddUpdateNewForm_2011", New Object() {strGuid, b})
            ' Converts index 0 to Integer; Nothing becomes 0.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Takes the GUID and byte array plus callback and asyncState. The base64 rule on the
        ''' blocking method applies here too.
        ''' </summary>
        Public Function BeginAddUpdateNewForm_2011(ByVal strGuid As String, ByVal b() As Byte, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Returns at once. The array is read when the request is written.
            Return Me.BeginInvoke("AddUpdateNewForm_2011", New Object() {strGuid, b}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the Integer from index 0.
        ''' </summary>
        Public Function EndAddUpdateNewForm_2011(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Blocks until the reply arrives and throws any fault.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A Nothing result gives 0.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub AddUpdateNewForm_2011Async(ByVal strGuid As String, ByVal b() As Byte)
            ' Passes the GUID and array through unchanged.
            Me.AddUpdateNewForm_2011Async(strGuid, b, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes the GUID, the byte array and a userState.
        ''' </summary>
        Public Overloads Sub AddUpdateNewForm_2011Async(ByVal strGuid As String, ByVal b() As Byte, ByVal userState As Object)
            ' Creates the callback only once per client.
            If (Me.AddUpdateNewForm_2011OperationCompleted Is Nothing) Then
                ' Binds to the handler that raises AddUpdateNewForm_2011Completed.
                Me.AddUpdateNewForm_2011OperationCompleted = AddressOf Me.OnAddUpdateNewForm_2011OperationCompleted
            End If
            ' Same two values as the blocking call. Returns before the reply.
            Me.InvokeAsync("AddUpdateNewForm_2011", New Object() {strGuid, b}, Me.AddUpdateNewForm_2011OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when AddUpdateNewForm_2011Async completes.
        ''' </summary>
        Private Sub OnAddUpdateNewForm_2011OperationCompleted(ByVal arg As Object)
            ' With no subscriber, the Integer result is discarded.
            If (Not (Me.AddUpdateNewForm_2011CompletedEvent) Is Nothing) Then
                ' Recovers the completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Integer stays boxed at index 0 of the Results array.
                RaiseEvent AddUpdateNewForm_2011Completed(Me, New AddUpdateNewForm_2011CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Bytes in and bytes out, plus BlnSkipWizard. Both byte arrays use base64 on the wire; the
        ''' attribute on the return type handles decoding.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/UpdateParentAssociationItem_2011", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateParentAssociationItem_2011(ByVal strGuid As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal b() As Byte, ByVal BlnSkipWizard As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Three values: GUID string, byte array and Boolean, in that order.
            Dim results() As Object = Me.Invoke("UpdateParentAssociationItem_2011", New Object() {strGuid, b, BlnSkipWizard})
            ' A Nothing result passes through as Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Takes the three values plus callback and asyncState. Both byte arrays use base64 because
        ''' the blocking method carries the attributes.
        ''' </summary>
        Public Function BeginUpdateParentAssociationItem_2011(ByVal strGuid As String, ByVal b() As Byte, ByVal BlnSkipWizard As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same three values, in the same order, as the blocking call.
            Return Me.BeginInvoke("UpdateParentAssociationItem_2011", New Object() {strGuid, b, BlnSkipWizard}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the decoded bytes from index 0.
        ''' </summary>
        Public Function EndUpdateParentAssociationItem_2011(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Waits for the reply and throws any fault.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same cast as the blocking form.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub UpdateParentAssociationItem_2011Async(ByVal strGuid As String, ByVal b() As Byte, ByVal BlnSkipWizard As Boolean)
            ' Passes the GUID, the array and the flag through unchanged.
            Me.UpdateParentAssociationItem_2011Async(strGuid, b, BlnSkipWizard, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes three values plus userState.
        ''' </summary>
        Public Overloads Sub UpdateParentAssociationItem_2011Async(ByVal strGuid As String, ByVal b() As Byte, ByVal BlnSkipWizard As Boolean, ByVal userState As Object)
            ' Builds the callback lazily.
            If (Me.UpdateParentAssociationItem_2011OperationCompleted Is Nothing) Then
                ' Binds to the handler that raises UpdateParentAssociationItem_2011Completed.
                Me.UpdateParentAssociationItem_2011OperationCompleted = AddressOf Me.OnUpdateParentAssociationItem_2011OperationCompleted
            End If
            ' Same three values as the blocking call. Returns before the reply.
            Me.InvokeAsync("UpdateParentAssociationItem_2011", New Object() {strGuid, b, BlnSkipWizard}, Me.UpdateParentAssociationItem_2011OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when UpdateParentAssociationItem_2011Async completes.
        ''' </summary>
        Private Sub OnUpdateParentAssociationItem_2011OperationCompleted(ByVal arg As Object)
            ' Nothing is raised without a subscriber.
            If (Not (Me.UpdateParentAssociationItem_2011CompletedEvent) Is Nothing) Then
                ' Recovers the completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the outcome unchanged.
                RaiseEvent UpdateParentAssociationItem_2011Completed(Me, New UpdateParentAssociationItem_2011CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the self-parent fax form for an engagement as base64 bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/GetSelfParentFaxForm_2011", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSelfParentFaxForm_2011(ByVal strGuid As String, ByVal intEngagementID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Two values are sent. The bytes are decoded from base64 before the cast.
            Dim results() As Object = Me.Invoke("GetSelfParentFaxForm_2011", New Object() {strGuid, intEngagementID})
            ' A Nothing result passes through as Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Takes two values plus callback and asyncState.
        ''' </summary>
        Public Function BeginGetSelfParentFaxForm_2011(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same name and order as GetSelfParentFaxForm_2011. Returns at once.
            Return Me.BeginInvoke("GetSelfParentFaxForm_2011", New Object() {strGuid, intEngagementID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the decoded bytes from index 0.
        ''' </summary>
        Public Function EndGetSelfParentFaxForm_2011(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Blocks until the reply arrives and throws any fault.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same cast as the blocking form.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetSelfParentFaxForm_2011Async(ByVal strGuid As String, ByVal intEngagementID As Integer)
            ' Passes both values through.
            Me.GetSelfParentFaxForm_2011Async(strGuid, intEngagementID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes two values plus userState.
        ''' </summary>
        Public Overloads Sub GetSelfParentFaxForm_2011Async(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal userState As Object)
            ' Creates the callback only on first use.
            If (Me.GetSelfParentFaxForm_2011OperationCompleted Is Nothing) Then
                ' Binds to the handler that raises GetSelfParentFaxForm_2011Completed.
                Me.GetSelfParentFaxForm_2011OperationCompleted = AddressOf Me.OnGetSelfParentFaxForm_2011OperationCompleted
            End If
            ' Same values as the blocking call. Returns before the reply.
            Me.InvokeAsync("GetSelfParentFaxForm_2011", New Object() {strGuid, intEngagementID}, Me.GetSelfParentFaxForm_2011OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when GetSelfParentFaxForm_2011Async completes.
        ''' </summary>
        Private Sub OnGetSelfParentFaxForm_2011OperationCompleted(ByVal arg As Object)
            ' With no subscriber, the result is discarded.
            If (Not (Me.GetSelfParentFaxForm_2011CompletedEvent) Is Nothing) Then
                ' Recovers the completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the outcome unchanged.
                RaiseEvent GetSelfParentFaxForm_2011Completed(Me, New GetSelfParentFaxForm_2011CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Five arguments; strFormTypeDWPCode is the only string after the GUID. Returns base64
        ''' bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/EvaluateUnAssociatedMapping", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EvaluateUnAssociatedMapping(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementFormId As Integer, ByVal strFormTypeDWPCode As String, ByVal intMoveToFormID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' intEngagementFormId and intMoveToFormID are both Integers on either side of the
            ' string. Swapping them compiles and goes unnoticed here.
            Dim results() As Object = Me.Invoke("EvaluateUnAssociatedMapping", New Object() {strGuid, intEngagementID, intEngagementFormId, strFormTypeDWPCode, intMoveToFormID})
            ' A Nothing result passes through as Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Takes the five values plus callback and asyncState, and returns at once.
        ''' </summary>
        Public Function BeginEvaluateUnAssociatedMapping(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementFormId As Integer, ByVal strFormTypeDWPCode As String, ByVal intMoveToFormID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same order as the blocking call; the string stays fourth, between the two form IDs.
            Return Me.BeginInvoke("EvaluateUnAssociatedMapping", New Object() {strGuid, intEngagementID, intEngagementFormId, strFormTypeDWPCode, intMoveToFormID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the decoded bytes from index 0.
        ''' </summary>
        Public Function EndEvaluateUnAssociatedMapping(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Waits for the reply and throws any fault.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same cast as the blocking form.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub EvaluateUnAssociatedMappingAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementFormId As Integer, ByVal strFormTypeDWPCode As String, ByVal intMoveToFormID As Integer)
            ' Passes the five values through unchanged.
            Me.EvaluateUnAssociatedMappingAsync(strGuid, intEngagementID, intEngagementFormId, strFormTypeDWPCode, intMoveToFormID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes five values plus userState.
        ''' </summary>
        Public Overloads Sub EvaluateUnAssociatedMappingAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementFormId As Integer, ByVal strFormTypeDWPCode As String, ByVal intMoveToFormID As Integer, ByVal userState As Object)
            ' Builds the callback only when it is still Nothing.
            If (Me.EvaluateUnAssociatedMappingOperationCompleted Is Nothing) Then
                ' Binds to the handler that raises EvaluateUnAssociatedMappingCompleted.
                Me.EvaluateUnAssociatedMappingOperationCompleted = AddressOf Me.OnEvaluateUnAssociatedMappingOperationCompleted
            End If
            ' Same five values as the blocking call. Returns before the reply.
            Me.InvokeAsync("EvaluateUnAssociatedMapping", New Object() {strGuid, intEngagementID, intEngagementFormId, strFormTypeDWPCode, intMoveToFormID}, Me.EvaluateUnAssociatedMappingOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when EvaluateUnAssociatedMappingAsync completes.
        ''' </summary>
        Private Sub OnEvaluateUnAssociatedMappingOperationCompleted(ByVal arg As Object)
            ' Nothing is raised without a subscriber.
            If (Not (Me.EvaluateUnAssociatedMappingCompletedEvent) Is Nothing) Then
                ' Recovers the completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the outcome unchanged.
                RaiseEvent EvaluateUnAssociatedMappingCompleted(Me, New EvaluateUnAssociatedMappingCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Two arguments in, base64 bytes out. The client does not decode the bytes further.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/GetData", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetData(ByVal strGuid As String, ByVal intEngagementID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Sends the GUID and the engagement ID. Invoke throws on a fault before the cast runs.
            Dim results() As Object = Me.Invoke("GetData", New Object() {strGuid, intEngagementID})
            ' A Nothing result passes through as Nothing; a caller must check before reading
            ' Length.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Takes two values plus callback and asyncState.
        ''' </summary>
        Public Function BeginGetData(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same name and order as GetData. Returns at once.
            Return Me.BeginInvoke("GetData", New Object() {strGuid, intEngagementID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the decoded bytes from index 0.
        ''' </summary>
        Public Function EndGetData(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Blocks until the reply arrives and throws any fault.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same cast as the blocking form.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetDataAsync(ByVal strGuid As String, ByVal intEngagementID As Integer)
            ' Passes both values through.
            Me.GetDataAsync(strGuid, intEngagementID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes two values plus userState.
        ''' </summary>
        Public Overloads Sub GetDataAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal userState As Object)
            ' Creates the callback lazily.
            If (Me.GetDataOperationCompleted Is Nothing) Then
                ' Binds to the handler that raises GetDataCompleted.
                Me.GetDataOperationCompleted = AddressOf Me.OnGetDataOperationCompleted
            End If
            ' Same values as the blocking call. Returns before the reply.
            Me.InvokeAsync("GetData", New Object() {strGuid, intEngagementID}, Me.GetDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when GetDataAsync completes.
        ''' </summary>
        Private Sub OnGetDataOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the result is discarded.
            If (Not (Me.GetDataCompletedEvent) Is Nothing) Then
                ' Recovers the completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the outcome unchanged.
                RaiseEvent GetDataCompleted(Me, New GetDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends an opaque byte array and gets bytes back. UpdateCorrectedItem,
        ''' UpdateParentAssociationItem, UpdateProformaAssociationItem,
        ''' UpdateTaxParentAssociationItem, UpdateSupercededItem and UpdateDuplicateItem share this
        ''' exact signature, so only the operation name string decides which one runs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/UpdateVerifiedItem", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateVerifiedItem(ByVal strGuid As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal b() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The operation name must match the SOAP action name on the attribute above. A
            ' mismatch sends the request to a different operation or to none.
            Dim results() As Object = Me.Invoke("UpdateVerifiedItem", New Object() {strGuid, b})
            ' The returned bytes are decoded from base64. A Nothing result passes through as
            ' Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Takes the GUID and byte array plus callback and asyncState, and returns at once.
        ''' </summary>
        Public Function BeginUpdateVerifiedItem(ByVal strGuid As String, ByVal b() As Byte, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The name string alone picks UpdateVerifiedItem out of the update operations that
            ' share this shape.
            Return Me.BeginInvoke("UpdateVerifiedItem", New Object() {strGuid, b}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the decoded bytes from index 0.
        ''' </summary>
        Public Function EndUpdateVerifiedItem(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Waits for the reply and throws any fault.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same cast as the blocking form.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub UpdateVerifiedItemAsync(ByVal strGuid As String, ByVal b() As Byte)
            ' Passes the GUID and array through.
            Me.UpdateVerifiedItemAsync(strGuid, b, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes the GUID, the array and userState.
        ''' </summary>
        Public Overloads Sub UpdateVerifiedItemAsync(ByVal strGuid As String, ByVal b() As Byte, ByVal userState As Object)
            ' Builds the callback only on first use.
            If (Me.UpdateVerifiedItemOperationCompleted Is Nothing) Then
                ' Binds to the handler that raises UpdateVerifiedItemCompleted, not to any other
                ' update operation's handler.
                Me.UpdateVerifiedItemOperationCompleted = AddressOf Me.OnUpdateVerifiedItemOperationCompleted
            End If
            ' Same two values as the blocking call. Returns before the reply.
            Me.InvokeAsync("UpdateVerifiedItem", New Object() {strGuid, b}, Me.UpdateVerifiedItemOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when UpdateVerifiedItemAsync completes.
        ''' </summary>
        Private Sub OnUpdateVerifiedItemOperationCompleted(ByVal arg As Object)
            ' Nothing is raised without a subscriber.
            If (Not (Me.UpdateVerifiedItemCompletedEvent) Is Nothing) Then
                ' Recovers the completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the outcome unchanged.
                RaiseEvent UpdateVerifiedItemCompleted(Me, New UpdateVerifiedItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same signature as UpdateVerifiedItem; only the operation name differs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/UpdateCorrectedItem", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateCorrectedItem(ByVal strGuid As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal b() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The name string is the only thing that tells this request apart from
            ' UpdateVerifiedItem's.
            Dim results() As Object = Me.Invoke("UpdateCorrectedItem", New Object() {strGuid, b})
            ' A Nothing result passes through as Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Takes the GUID and byte array plus callback and asyncState.
        ''' </summary>
        Public Function BeginUpdateCorrectedItem(ByVal strGuid As String, ByVal b() As Byte, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same name and order as UpdateCorrectedItem. Returns at once.
            Return Me.BeginInvoke("UpdateCorrectedItem", New Object() {strGuid, b}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the decoded bytes from index 0.
        ''' </summary>
        Public Function EndUpdateCorrectedItem(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Blocks until the reply arrives and throws any fault.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same cast as the blocking form.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub UpdateCorrectedItemAsync(ByVal strGuid As String, ByVal b() As Byte)
            ' Passes both values through.
            Me.UpdateCorrectedItemAsync(strGuid, b, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes the GUID, the array and userState.
        ''' </summary>
        Public Overloads Sub UpdateCorrectedItemAsync(ByVal strGuid As String, ByVal b() As Byte, ByVal userState As Object)
            ' Creates the callback lazily.
            If (Me.UpdateCorrectedItemOperationCompleted Is Nothing) Then
                ' Binds to the handler that raises UpdateCorrectedItemCompleted.
                Me.UpdateCorrectedItemOperationCompleted = AddressOf Me.OnUpdateCorrectedItemOperationCompleted
            End If
            ' Same two values as the blocking call. Returns before the reply.
            Me.InvokeAsync("UpdateCorrectedItem", New Object() {strGuid, b}, Me.UpdateCorrectedItemOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when UpdateCorrectedItemAsync completes.
        ''' </summary>
        Private Sub OnUpdateCorrectedItemOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the result is discarded.
            If (Not (Me.UpdateCorrectedItemCompletedEvent) Is Nothing) Then
                ' Recovers the completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the outcome unchanged.
                RaiseEvent UpdateCorrectedItemCompleted(Me, New UpdateCorrectedItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns an Integer; a result of Nothing reads as 0 through CType.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/CheckSteps", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckSteps(ByVal strGuid As String, ByVal intEngagementID As Integer) As Integer
            ' Sends the GUID and the engagement ID. Invoke throws on a fault before the conversion
            ' below.
            Dim results() As Object = Me.Invoke("CheckSteps", New Object() {strGuid, intEngagementID})
            ' Converts index 0 to Integer, so a caller cannot tell a Nothing result from a real 0.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Takes two values plus callback and asyncState.
        ''' </summary>
        Public Function BeginCheckSteps(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same name and order as CheckSteps. Returns at once.
            Return Me.BeginInvoke("CheckSteps", New Object() {strGuid, intEngagementID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the Integer from index 0.
        ''' </summary>
        Public Function EndCheckSteps(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Waits for the reply and throws any fault.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A Nothing result gives 0, as in the blocking form.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub CheckStepsAsync(ByVal strGuid As String, ByVal intEngagementID As Integer)
            ' Passes both values through.
            Me.CheckStepsAsync(strGuid, intEngagementID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes two values plus userState.
        ''' </summary>
        Public Overloads Sub CheckStepsAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal userState As Object)
            ' Builds the callback only on first use.
            If (Me.CheckStepsOperationCompleted Is Nothing) Then
                ' Binds to the handler that raises CheckStepsCompleted.
                Me.CheckStepsOperationCompleted = AddressOf Me.OnCheckStepsOperationCompleted
            End If
            ' Same values as the blocking call. Returns before the reply.
            Me.InvokeAsync("CheckSteps", New Object() {strGuid, intEngagementID}, Me.CheckStepsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when CheckStepsAsync completes.
        ''' </summary>
        Private Sub OnCheckStepsOperationCompleted(ByVal arg As Object)
            ' Nothing is raised without a subscriber.
            If (Not (Me.CheckStepsCompletedEvent) Is Nothing) Then
                ' Recovers the completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Integer stays boxed in the Results array.
                RaiseEvent CheckStepsCompleted(Me, New CheckStepsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Four arguments, against eleven for GetPrimaryFaxFormFields_2011. The two are separate
        ''' operations on the service, and a change to one does not carry over to the other.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/GetPrimaryFaxFormFields", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPrimaryFaxFormFields(ByVal strGuid As String, ByVal intFaxFormID As Integer, ByVal intEngFaxFormID As Integer, ByVal intEngagementID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Four values: the GUID, then the fax form, the engagement fax form and the engagement
            ' IDs. The three Integers can be swapped without a compile error.
            Dim results() As Object = Me.Invoke("GetPrimaryFaxFormFields", New Object() {strGuid, intFaxFormID, intEngFaxFormID, intEngagementID})
            ' A Nothing result passes through as Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Takes four values plus callback and asyncState, and returns at once.
        ''' </summary>
        Public Function BeginGetPrimaryFaxFormFields(ByVal strGuid As String, ByVal intFaxFormID As Integer, ByVal intEngFaxFormID As Integer, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same name and order as GetPrimaryFaxFormFields, not the eleven-value list of the
            ' _2011 form.
            Return Me.BeginInvoke("GetPrimaryFaxFormFields", New Object() {strGuid, intFaxFormID, intEngFaxFormID, intEngagementID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the decoded bytes from index 0.
        ''' </summary>
        Public Function EndGetPrimaryFaxFormFields(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Blocks until the reply arrives and throws any fault.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same cast as the blocking form.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetPrimaryFaxFormFieldsAsync(ByVal strGuid As String, ByVal intFaxFormID As Integer, ByVal intEngFaxFormID As Integer, ByVal intEngagementID As Integer)
            ' Passes the four values through.
            Me.GetPrimaryFaxFormFieldsAsync(strGuid, intFaxFormID, intEngFaxFormID, intEngagementID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes four values plus userState.
        ''' </summary>
        Public Overloads Sub GetPrimaryFaxFormFieldsAsync(ByVal strGuid As String, ByVal intFaxFormID As Integer, ByVal intEngFaxFormID As Integer, ByVal intEngagementID As Integer, ByVal userState As Object)
            ' Creates the callback lazily.
            If (Me.GetPrimaryFaxFormFieldsOperationCompleted Is Nothing) Then
                ' Binds to the handler that raises GetPrimaryFaxFormFieldsCompleted.
                Me.GetPrimaryFaxFormFieldsOperationCompleted = AddressOf Me.OnGetPrimaryFaxFormFieldsOperationCompleted
            End If
            ' Same four values as the blocking call. Returns before the reply.
            Me.InvokeAsync("GetPrimaryFaxFormFields", New Object() {strGuid, intFaxFormID, intEngFaxFormID, intEngagementID}, Me.GetPrimaryFaxFormFieldsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when GetPrimaryFaxFormFieldsAsync completes.
        ''' </summary>
        Private Sub OnGetPrimaryFaxFormFieldsOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the result is discarded.
            If (Not (Me.GetPrimaryFaxFormFieldsCompletedEvent) Is Nothing) Then
                ' Recovers the completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the outcome unchanged.
                RaiseEvent GetPrimaryFaxFormFieldsCompleted(Me, New GetPrimaryFaxFormFieldsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Bytes in and bytes out, without the BlnSkipWizard flag that
        ''' UpdateParentAssociationItem_2011 takes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/UpdateParentAssociationItem", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateParentAssociationItem(ByVal strGuid As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal b() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Sends only the GUID and the array; there is no skip flag here.
            Dim results() As Object = Me.Invoke("UpdateParentAssociationItem", New Object() {strGuid, b})
            ' A Nothing result passes through as Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Takes the GUID and array plus callback and asyncState.
        ''' </summary>
        Public Function BeginUpdateParentAssociationItem(ByVal strGuid As String, ByVal b() As Byte, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same name and order as UpdateParentAssociationItem. Returns at once.
            Return Me.BeginInvoke("UpdateParentAssociationItem", New Object() {strGuid, b}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the decoded bytes from index 0.
        ''' </summary>
        Public Function EndUpdateParentAssociationItem(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Waits for the reply and throws any fault.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same cast as the blocking form.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub UpdateParentAssociationItemAsync(ByVal strGuid As String, ByVal b() As Byte)
            ' Passes both values through.
            Me.UpdateParentAssociationItemAsync(strGuid, b, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes the GUID, the array and userState.
        ''' </summary>
        Public Overloads Sub UpdateParentAssociationItemAsync(ByVal strGuid As String, ByVal b() As Byte, ByVal userState As Object)
            ' Builds the callback only on first use.
            If (Me.UpdateParentAssociationItemOperationCompleted Is Nothing) Then
                ' Binds to the handler that raises UpdateParentAssociationItemCompleted, separate
                ' from the _2011 handler.
                Me.UpdateParentAssociationItemOperationCompleted = AddressOf Me.OnUpdateParentAssociationItemOperationCompleted
            End If
            ' Same two values as the blocking call. Returns before the reply.
            Me.InvokeAsync("UpdateParentAssociationItem", New Object() {strGuid, b}, Me.UpdateParentAssociationItemOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when UpdateParentAssociationItemAsync completes.
        ''' </summary>
        Private Sub OnUpdateParentAssociationItemOperationCompleted(ByVal arg As Object)
            ' Nothing is raised without a subscriber.
            If (Not (Me.UpdateParentAssociationItemCompletedEvent) Is Nothing) Then
                ' Recovers the completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the outcome unchanged.
                RaiseEvent UpdateParentAssociationItemCompleted(Me, New UpdateParentAssociationItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same signature as UpdateVerifiedItem; the operation name string selects the service
        ''' operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/UpdateProformaAssociationItem", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateProformaAssociationItem(ByVal strGuid As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal b() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The GUID and array go to the UpdateProformaAssociationItem operation, chosen by this
            ' name string.
            Dim results() As Object = Me.Invoke("UpdateProformaAssociationItem", New Object() {strGuid, b})
            ' A Nothing result passes through as Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Takes the GUID and array plus callback and asyncState.
        ''' </summary>
        Public Function BeginUpdateProformaAssociationItem(ByVal strGuid As String, ByVal b() As Byte, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same name and order as the blocking call. Returns at once.
            Return Me.BeginInvoke("UpdateProformaAssociationItem", New Object() {strGuid, b}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the decoded bytes from index 0.
        ''' </summary>
        Public Function EndUpdateProformaAssociationItem(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Blocks until the reply arrives and throws any fault.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same cast as the blocking form.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub UpdateProformaAssociationItemAsync(ByVal strGuid As String, ByVal b() As Byte)
            ' Passes both values through.
            Me.UpdateProformaAssociationItemAsync(strGuid, b, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes the GUID, the array and userState.
        ''' </summary>
        Public Overloads Sub UpdateProformaAssociationItemAsync(ByVal strGuid As String, ByVal b() As Byte, ByVal userState As Object)
            ' Creates the callback lazily.
            If (Me.UpdateProformaAssociationItemOperationCompleted Is Nothing) Then
                ' Binds to the handler that raises UpdateProformaAssociationItemCompleted.
                Me.UpdateProformaAssociationItemOperationCompleted = AddressOf Me.OnUpdateProformaAssociationItemOperationCompleted
            End If
            ' Same two values as the blocking call. Returns before the reply.
            Me.InvokeAsync("UpdateProformaAssociationItem", New Object() {strGuid, b}, Me.UpdateProformaAssociationItemOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when UpdateProformaAssociationItemAsync completes.
        ''' </summary>
        Private Sub OnUpdateProformaAssociationItemOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the result is discarded.
            If (Not (Me.UpdateProformaAssociationItemCompletedEvent) Is Nothing) Then
                ' Recovers the completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the outcome unchanged.
                RaiseEvent UpdateProformaAssociationItemCompleted(Me, New UpdateProformaAssociationItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same signature as UpdateVerifiedItem; the operation name string selects the service
        ''' operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/UpdateTaxParentAssociationItem", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateTaxParentAssociationItem(ByVal strGuid As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal b() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The GUID and array go to UpdateTaxParentAssociationItem, chosen by this name string.
            Dim results() As Object = Me.Invoke("UpdateTaxParentAssociationItem", New Object() {strGuid, b})
            ' A Nothing result passes through as Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Takes the GUID and array plus callback and asyncState.
        ''' </summary>
        Public Function BeginUpdateTaxParentAssociationItem(ByVal strGuid As String, ByVal b() As Byte, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same name and order as the blocking call. Returns at once.
            Return Me.BeginInvoke("UpdateTaxParentAssociationItem", New Object() {strGuid, b}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the decoded bytes from index 0.
        ''' </summary>
        Public Function EndUpdateTaxParentAssociationItem(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Waits for the reply and throws any fault.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same cast as the blocking form.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub UpdateTaxParentAssociationItemAsync(ByVal strGuid As String, ByVal b() As Byte)
            ' Passes both values through.
            Me.UpdateTaxParentAssociationItemAsync(strGuid, b, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes the GUID, the array and userState.
        ''' </summary>
        Public Overloads Sub UpdateTaxParentAssociationItemAsync(ByVal strGuid As String, ByVal b() As Byte, ByVal userState As Object)
            ' Builds the callback only on first use.
            If (Me.UpdateTaxParentAssociationItemOperationCompleted Is Nothing) Then
                ' Binds to the handler that raises UpdateTaxParentAssociationItemCompleted.
                Me.UpdateTaxParentAssociationItemOperationCompleted = AddressOf Me.OnUpdateTaxParentAssociationItemOperationCompleted
            End If
            ' Same two values as the blocking call. Returns before the reply.
            Me.InvokeAsync("UpdateTaxParentAssociationItem", New Object() {strGuid, b}, Me.UpdateTaxParentAssociationItemOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when UpdateTaxParentAssociationItemAsync completes.
        ''' </summary>
        Private Sub OnUpdateTaxParentAssociationItemOperationCompleted(ByVal arg As Object)
            ' Nothing is raised without a subscriber.
            If (Not (Me.UpdateTaxParentAssociationItemCompletedEvent) Is Nothing) Then
                ' Recovers the completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the outcome unchanged.
                RaiseEvent UpdateTaxParentAssociationItemCompleted(Me, New UpdateTaxParentAssociationItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The name is spelled UpdateSupercededItem. It must stay spelled this way in the
        ''' attribute, in the name string and on the service, or requests will not match.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/UpdateSupercededItem", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateSupercededItem(ByVal strGuid As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal b() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The name string keeps the same spelling as the method and the SOAP action.
            Dim results() As Object = Me.Invoke("UpdateSupercededItem", New Object() {strGuid, b})
            ' A Nothing result passes through as Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Takes the GUID and array plus callback and asyncState.
        ''' </summary>
        Public Function BeginUpdateSupercededItem(ByVal strGuid As String, ByVal b() As Byte, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Uses the same spelling of the name string as the blocking call. Returns at once.
            Return Me.BeginInvoke("UpdateSupercededItem", New Object() {strGuid, b}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the decoded bytes from index 0.
        ''' </summary>
        Public Function EndUpdateSupercededItem(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Blocks until the reply arrives and throws any fault.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same cast as the blocking form.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub UpdateSupercededItemAsync(ByVal strGuid As String, ByVal b() As Byte)
            ' Passes both values through.
            Me.UpdateSupercededItemAsync(strGuid, b, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes the GUID, the array and userState.
        ''' </summary>
        Public Overloads Sub UpdateSupercededItemAsync(ByVal strGuid As String, ByVal b() As Byte, ByVal userState As Object)
            ' Creates the callback lazily.
            If (Me.UpdateSupercededItemOperationCompleted Is Nothing) Then
                ' Binds to the handler that raises UpdateSupercededItemCompleted.
                Me.UpdateSupercededItemOperationCompleted = AddressOf Me.OnUpdateSupercededItemOperationCompleted
            End If
            ' Same spelling and values as the blocking call. Returns before the reply.
            Me.InvokeAsync("UpdateSupercededItem", New Object() {strGuid, b}, Me.UpdateSupercededItemOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when UpdateSupercededItemAsync completes.
        ''' </summary>
        Private Sub OnUpdateSupercededItemOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the result is discarded.
            If (Not (Me.UpdateSupercededItemCompletedEvent) Is Nothing) Then
                ' Recovers the completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the outcome unchanged.
                RaiseEvent UpdateSupercededItemCompleted(Me, New UpdateSupercededItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same signature as UpdateVerifiedItem; the operation name string selects the service
        ''' operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/UpdateDuplicateItem", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateDuplicateItem(ByVal strGuid As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal b() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The GUID and array go to UpdateDuplicateItem, chosen by this name string.
            Dim results() As Object = Me.Invoke("UpdateDuplicateItem", New Object() {strGuid, b})
            ' A Nothing result passes through as Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Takes the GUID and array plus callback and asyncState.
        ''' </summary>
        Public Function BeginUpdateDuplicateItem(ByVal strGuid As String, ByVal b() As Byte, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same name and order as the blocking call. Returns at once.
            Return Me.BeginInvoke("UpdateDuplicateItem", New Object() {strGuid, b}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the decoded bytes from index 0.
        ''' </summary>
        Public Function EndUpdateDuplicateItem(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Waits for the reply and throws any fault.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same cast as the blocking form.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub UpdateDuplicateItemAsync(ByVal strGuid As String, ByVal b() As Byte)
            ' Passes both values through.
            Me.UpdateDuplicateItemAsync(strGuid, b, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes the GUID, the array and userState.
        ''' </summary>
        Public Overloads Sub UpdateDuplicateItemAsync(ByVal strGuid As String, ByVal b() As Byte, ByVal userState As Object)
            ' Builds the callback only on first use.
            If (Me.UpdateDuplicateItemOperationCompleted Is Nothing) Then
                ' Binds to the handler that raises UpdateDuplicateItemCompleted.
                Me.UpdateDuplicateItemOperationCompleted = AddressOf Me.OnUpdateDuplicateItemOperationCompleted
            End If
            ' Same two values as the blocking call. Returns before the reply.
            Me.InvokeAsync("UpdateDuplicateItem", New Object() {strGuid, b}, Me.UpdateDuplicateItemOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when UpdateDuplicateItemAsync completes.
        ''' </summary>
        Private Sub OnUpdateDuplicateItemOperationCompleted(ByVal arg As Object)
            ' Nothing is raised without a subscriber.
            If (Not (Me.UpdateDuplicateItemCompletedEvent) Is Nothing) Then
                ' Recovers the completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the outcome unchanged.
                RaiseEvent UpdateDuplicateItemCompleted(Me, New UpdateDuplicateItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the form edit data for one engagement form as base64 bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/GetEngFormEdit", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetEngFormEdit(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngFormID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Three values: the GUID, the engagement ID and the engagement form ID, in that order.
            ' The two Integers can be swapped without a compile error.
            Dim results() As Object = Me.Invoke("GetEngFormEdit", New Object() {strGuid, intEngagementID, intEngFormID})
            ' A Nothing result passes through as Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Takes three values plus callback and asyncState.
        ''' </summary>
        Public Function BeginGetEngFormEdit(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngFormID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same name and order as GetEngFormEdit. Returns at once.
            Return Me.BeginInvoke("GetEngFormEdit", New Object() {strGuid, intEngagementID, intEngFormID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the decoded bytes from index 0.
        ''' </summary>
        Public Function EndGetEngFormEdit(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Blocks until the reply arrives and throws any fault.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same cast as the blocking form.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetEngFormEditAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngFormID As Integer)
            ' Passes the three values through.
            Me.GetEngFormEditAsync(strGuid, intEngagementID, intEngFormID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes three values plus userState.
        ''' </summary>
        Public Overloads Sub GetEngFormEditAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngFormID As Integer, ByVal userState As Object)
            ' Creates the callback lazily.
            If (Me.GetEngFormEditOperationCompleted Is Nothing) Then
                ' Binds to the handler that raises GetEngFormEditCompleted.
                Me.GetEngFormEditOperationCompleted = AddressOf Me.OnGetEngFormEditOperationCompleted
            End If
            ' Same three values as the blocking call. Returns before the reply.
            Me.InvokeAsync("GetEngFormEdit", New Object() {strGuid, intEngagementID, intEngFormID}, Me.GetEngFormEditOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when GetEngFormEditAsync completes.
        ''' </summary>
        Private Sub OnGetEngFormEditOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the result is discarded.
            If (Not (Me.GetEngFormEditCompletedEvent) Is Nothing) Then
                ' Recovers the completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the outcome unchanged.
                RaiseEvent GetEngFormEditCompleted(Me, New GetEngFormEditCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a form name and a data string along with the IDs and user, and returns a String.
        ''' strData is sent as one string; the client does not inspect its format.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/UpdateEngFormEdit", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateEngFormEdit(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementFormID As Integer, ByVal strFormName As String, ByVal strData As String, ByVal intUserID As Integer) As String
            ' Six values. strFormName and strData are adjacent strings, so swapping them compiles
            ' and is sent unchanged.
            Dim results() As Object = Me.Invoke("UpdateEngFormEdit", New Object() {strGuid, intEngagementID, intEngagementFormID, strFormName, strData, intUserID})
            ' A Nothing result passes through as Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Takes the six values plus callback and asyncState, and returns at once.
        ''' </summary>
        Public Function BeginUpdateEngFormEdit(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementFormID As Integer, ByVal strFormName As String, ByVal strData As String, ByVal intUserID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same order as the blocking call; strFormName stays before strData.
            Return Me.BeginInvoke("UpdateEngFormEdit", New Object() {strGuid, intEngagementID, intEngagementFormID, strFormName, strData, intUserID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the String result from index 0.
        ''' </summary>
        Public Function EndUpdateEngFormEdit(ByVal asyncResult As System.IAsyncResult) As String
            ' Waits for the reply and throws any fault.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same cast as the blocking form.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub UpdateEngFormEditAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementFormID As Integer, ByVal strFormName As String, ByVal strData As String, ByVal intUserID As Integer)
            ' Passes the six values through unchanged.
            Me.UpdateEngFormEditAsync(strGuid, intEngagementID, intEngagementFormID, strFormName, strData, intUserID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes six values plus userState.
        ''' </summary>
        Public Overloads Sub UpdateEngFormEditAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementFormID As Integer, ByVal strFormName As String, ByVal strData As String, ByVal intUserID As Integer, ByVal userState As Object)
            ' Builds the callback only on first use.
            If (Me.UpdateEngFormEditOperationCompleted Is Nothing) Then
                ' Binds to the handler that raises UpdateEngFormEditCompleted.
                Me.UpdateEngFormEditOperationCompleted = AddressOf Me.OnUpdateEngFormEditOperationCompleted
            End If
            ' Same six values as the blocking call. Returns before the reply.
            Me.InvokeAsync("UpdateEngFormEdit", New Object() {strGuid, intEngagementID, intEngagementFormID, strFormName, strData, intUserID}, Me.UpdateEngFormEditOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when UpdateEngFormEditAsync completes.
        ''' </summary>
        Private Sub OnUpdateEngFormEditOperationCompleted(ByVal arg As Object)
            ' Nothing is raised without a subscriber.
            If (Not (Me.UpdateEngFormEditCompletedEvent) Is Nothing) Then
                ' Recovers the completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The String result stays at index 0 of the Results array.
                RaiseEvent UpdateEngFormEditCompleted(Me, New UpdateEngFormEditCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns tax software forms for an engagement and form type as base64 bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/GetTaxSoftwareForms", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTaxSoftwareForms(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intFormTypeID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Three values: the GUID, the engagement ID and the form type ID. The two Integers can
            ' be swapped without a compile error.
            Dim results() As Object = Me.Invoke("GetTaxSoftwareForms", New Object() {strGuid, intEngagementID, intFormTypeID})
            ' A Nothing result passes through as Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Takes three values plus callback and asyncState.
        ''' </summary>
        Public Function BeginGetTaxSoftwareForms(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intFormTypeID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same name and order as GetTaxSoftwareForms. Returns at once.
            Return Me.BeginInvoke("GetTaxSoftwareForms", New Object() {strGuid, intEngagementID, intFormTypeID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the decoded bytes from index 0.
        ''' </summary>
        Public Function EndGetTaxSoftwareForms(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Blocks until the reply arrives and throws any fault.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same cast as the blocking form.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetTaxSoftwareFormsAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intFormTypeID As Integer)
            ' Passes the three values through.
            Me.GetTaxSoftwareFormsAsync(strGuid, intEngagementID, intFormTypeID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes three values plus userState.
        ''' </summary>
        Public Overloads Sub GetTaxSoftwareFormsAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intFormTypeID As Integer, ByVal userState As Object)
            ' Creates the callback lazily.
            If (Me.GetTaxSoftwareFormsOperationCompleted Is Nothing) Then
                ' Binds to the handler that raises GetTaxSoftwareFormsCompleted.
                Me.GetTaxSoftwareFormsOperationCompleted = AddressOf Me.OnGetTaxSoftwareFormsOperationCompleted
            End If
            ' Same three values as the blocking call. Returns before the reply.
            Me.InvokeAsync("GetTaxSoftwareForms", New Object() {strGuid, intEngagementID, intFormTypeID}, Me.GetTaxSoftwareFormsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when GetTaxSoftwareFormsAsync completes.
        ''' </summary>
        Private Sub OnGetTaxSoftwareFormsOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the result is discarded.
            If (Not (Me.GetTaxSoftwareFormsCompletedEvent) Is Nothing) Then
                ' Recovers the completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the outcome unchanged.
                RaiseEvent GetTaxSoftwareFormsCompleted(Me, New GetTaxSoftwareFormsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Five arguments: the GUID, then four Integer IDs. A swapped pair compiles and goes
        ''' unnoticed here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/GetEngFormAdd", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetEngFormAdd(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intParentFormID As Integer, ByVal intFormTypeID As Integer, ByVal intTaxFormID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Values in the order GUID, engagement, parent form, form type, tax form.
            ' UpdateEngFormAdd takes the same four IDs in the same order at the head of its list.
            Dim results() As Object = Me.Invoke("GetEngFormAdd", New Object() {strGuid, intEngagementID, intParentFormID, intFormTypeID, intTaxFormID})
            ' A Nothing result passes through as Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Takes five values plus callback and asyncState, and returns at once.
        ''' </summary>
        Public Function BeginGetEngFormAdd(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intParentFormID As Integer, ByVal intFormTypeID As Integer, ByVal intTaxFormID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same name and order as GetEngFormAdd.
            Return Me.BeginInvoke("GetEngFormAdd", New Object() {strGuid, intEngagementID, intParentFormID, intFormTypeID, intTaxFormID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the decoded bytes from index 0.
        ''' </summary>
        Public Function EndGetEngFormAdd(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Waits for the reply and throws any fault.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same cast as the blocking form.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetEngFormAddAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intParentFormID As Integer, ByVal intFormTypeID As Integer, ByVal intTaxFormID As Integer)
            ' Passes the five values through.
            Me.GetEngFormAddAsync(strGuid, intEngagementID, intParentFormID, intFormTypeID, intTaxFormID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes five values plus userState.
        ''' </summary>
        Public Overloads Sub GetEngFormAddAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intParentFormID As Integer, ByVal intFormTypeID As Integer, ByVal intTaxFormID As Integer, ByVal userState As Object)
            ' Builds the callback only on first use.
            If (Me.GetEngFormAddOperationCompleted Is Nothing) Then
                ' Binds to the handler that raises GetEngFormAddCompleted.
                Me.GetEngFormAddOperationCompleted = AddressOf Me.OnGetEngFormAddOperationCompleted
            End If
            ' Same five values as the blocking call. Returns before the reply.
            Me.InvokeAsync("GetEngFormAdd", New Object() {strGuid, intEngagementID, intParentFormID, intFormTypeID, intTaxFormID}, Me.GetEngFormAddOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when GetEngFormAddAsync completes.
        ''' </summary>
        Private Sub OnGetEngFormAddOperationCompleted(ByVal arg As Object)
            ' Nothing is raised without a subscriber.
            If (Not (Me.GetEngFormAddCompletedEvent) Is Nothing) Then
                ' Recovers the completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the outcome unchanged.
                RaiseEvent GetEngFormAddCompleted(Me, New GetEngFormAddCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Nineteen arguments: the GUID, eight Integers, then ten Strings. Values are matched to
        ''' parameters by position, and neither the Integers nor the Strings can be told apart by
        ''' type, so any reordering must be made in the attribute-bearing method, the Begin method
        ''' and the Async methods together. Returns a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/UpdateEngFormAdd", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateEngFormAdd(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intParentFormID As Integer, ByVal intFormTypeID As Integer, ByVal intTaxFormID As Integer, ByVal intTaxSoftwareID As Integer, ByVal intUserID As Integer, ByVal intMaxTreeID As Integer, ByVal intParentTreeID As Integer, ByVal strFormIDentifierDesc As String, ByVal strFormIDentifierVal As String, ByVal strIdentifierFormFieldID As String, ByVal strIdenGroupFieldID As String, ByVal strIdenProformadDataID As String, ByVal strArrMandatoryFieldDesc As String, ByVal strArrMandatoryFieldVal As String, ByVal strArrMandatoryFormFieldID As String, ByVal strArrGroupFieldID As String, ByVal strArrMandatoryProformadDataID As String) As System.Data.DataSet
            ' Indices 0 through 18. Index 9 is strFormIDentifierDesc, the first of the ten
            ' strings.
            Dim results() As Object = Me.Invoke("UpdateEngFormAdd", New Object() {strGuid, intEngagementID, intParentFormID, intFormTypeID, intTaxFormID, intTaxSoftwareID, intUserID, intMaxTreeID, intParentTreeID, strFormIDentifierDesc, strFormIDentifierVal, strIdentifierFormFieldID, strIdenGroupFieldID, strIdenProformadDataID, strArrMandatoryFieldDesc, strArrMandatoryFieldVal, strArrMandatoryFormFieldID, strArrGroupFieldID, strArrMandatoryProformadDataID})
            ' A Nothing first result passes through this cast as Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Takes the nineteen values plus callback and asyncState, twenty-one parameters in all,
        ''' and returns at once.
        ''' </summary>
        Public Function BeginUpdateEngFormAdd(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intParentFormID As Integer, ByVal intFormTypeID As Integer, ByVal intTaxFormID As Integer, ByVal intTaxSoftwareID As Integer, ByVal intUserID As Integer, ByVal intMaxTreeID As Integer, ByVal intParentTreeID As Integer, ByVal strFormIDentifierDesc As String, ByVal strFormIDentifierVal As String, ByVal strIdentifierFormFieldID As String, ByVal strIdenGroupFieldID As String, ByVal strIdenProformadDataID As String, ByVal strArrMandatoryFieldDesc As String, ByVal strArrMandatoryFieldVal As String, ByVal strArrMandatoryFormFieldID As String, ByVal strArrGroupFieldID As String, ByVal strArrMandatoryProformadDataID As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The same nineteen values in the same order as the blocking call.
            Return Me.BeginInvoke("UpdateEngFormAdd", New Object() {strGuid, intEngagementID, intParentFormID, intFormTypeID, intTaxFormID, intTaxSoftwareID, intUserID, intMaxTreeID, intParentTreeID, strFormIDentifierDesc, strFormIDentifierVal, strIdentifierFormFieldID, strIdenGroupFieldID, strIdenProformadDataID, strArrMandatoryFieldDesc, strArrMandatoryFieldVal, strArrMandatoryFormFieldID, strArrGroupFieldID, strArrMandatoryProformadDataID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the DataSet from index 0, in the same way as the blocking form.
        ''' </summary>
        Public Function EndUpdateEngFormAdd(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Blocks until the reply arrives and throws any fault.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A Nothing result passes through as Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' The overload without userState. It has nineteen parameters, and the one below has
        ''' twenty.
        ''' </summary>
        Public Overloads Sub UpdateEngFormAddAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intParentFormID As Integer, ByVal intFormTypeID As Integer, ByVal intTaxFormID As Integer, ByVal intTaxSoftwareID As Integer, ByVal intUserID As Integer, ByVal intMaxTreeID As Integer, ByVal intParentTreeID As Integer, ByVal strFormIDentifierDesc As String, ByVal strFormIDentifierVal As String, ByVal strIdentifierFormFieldID As String, ByVal strIdenGroupFieldID As String, ByVal strIdenProformadDataID As String, ByVal strArrMandatoryFieldDesc As String, ByVal strArrMandatoryFieldVal As String, ByVal strArrMandatoryFormFieldID As String, ByVal strArrGroupFieldID As String, ByVal strArrMandatoryProformadDataID As String)
            ' Passes all nineteen values through and adds Nothing as userState, making twenty.
            Me.UpdateEngFormAddAsync(strGuid, intEngagementID, intParentFormID, intFormTypeID, intTaxFormID, intTaxSoftwareID, intUserID, intMaxTreeID, intParentTreeID, strFormIDentifierDesc, strFormIDentifierVal, strIdentifierFormFieldID, strIdenGroupFieldID, strIdenProformadDataID, strArrMandatoryFieldDesc, strArrMandatoryFieldVal, strArrMandatoryFormFieldID, strArrGroupFieldID, strArrMandatoryProformadDataID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes the nineteen values plus userState. The strings follow the Integers in the same
        ''' order as the blocking method.
        ''' </summary>
        Public Overloads Sub UpdateEngFormAddAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intParentFormID As Integer, ByVal intFormTypeID As Integer, ByVal intTaxFormID As Integer, ByVal intTaxSoftwareID As Integer, ByVal intUserID As Integer, ByVal intMaxTreeID As Integer, ByVal intParentTreeID As Integer, ByVal strFormIDentifierDesc As String, ByVal strFormIDentifierVal As String, ByVal strIdentifierFormFieldID As String, ByVal strIdenGroupFieldID As String, ByVal strIdenProformadDataID As String, ByVal strArrMandatoryFieldDesc As String, ByVal strArrMandatoryFieldVal As String, ByVal strArrMandatoryFormFieldID As String, ByVal strArrGroupFieldID As String, ByVal strArrMandatoryProformadDataID As String, ByVal userState As Object)
            ' Creates the callback only once per client.
            If (Me.UpdateEngFormAddOperationCompleted Is Nothing) Then
                ' Binds to the handler that raises UpdateEngFormAddCompleted.
                Me.UpdateEngFormAddOperationCompleted = AddressOf Me.OnUpdateEngFormAddOperationCompleted
            End If
            ' The third copy of the nineteen-value list; it must stay in step with the other two.
            Me.InvokeAsync("UpdateEngFormAdd", New Object() {strGuid, intEngagementID, intParentFormID, intFormTypeID, intTaxFormID, intTaxSoftwareID, intUserID, intMaxTreeID, intParentTreeID, strFormIDentifierDesc, strFormIDentifierVal, strIdentifierFormFieldID, strIdenGroupFieldID, strIdenProformadDataID, strArrMandatoryFieldDesc, strArrMandatoryFieldVal, strArrMandatoryFormFieldID, strArrGroupFieldID, strArrMandatoryProformadDataID}, Me.UpdateEngFormAddOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when UpdateEngFormAddAsync completes.
        ''' </summary>
        Private Sub OnUpdateEngFormAddOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the DataSet result is discarded.
            If (Not (Me.UpdateEngFormAddCompletedEvent) Is Nothing) Then
                ' Recovers the completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The DataSet stays at index 0 of the Results array.
                RaiseEvent UpdateEngFormAddCompleted(Me, New UpdateEngFormAddCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Deletes one engagement form and returns a String. A Nothing result passes through the
        ''' cast.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/DeleteEngForm", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteEngForm(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementFormID As Integer) As String
            ' Three values: the GUID, the engagement ID and the engagement form ID. Invoke throws
            ' on a fault before the cast.
            Dim results() As Object = Me.Invoke("DeleteEngForm", New Object() {strGuid, intEngagementID, intEngagementFormID})
            ' A Nothing result passes through as Nothing; a non-String result throws here.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Takes three values plus callback and asyncState.
        ''' </summary>
        Public Function BeginDeleteEngForm(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementFormID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same name and order as DeleteEngForm. Returns at once.
            Return Me.BeginInvoke("DeleteEngForm", New Object() {strGuid, intEngagementID, intEngagementFormID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the String result from index 0.
        ''' </summary>
        Public Function EndDeleteEngForm(ByVal asyncResult As System.IAsyncResult) As String
            ' Waits for the reply and throws any fault.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same cast as the blocking form.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub DeleteEngFormAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementFormID As Integer)
            ' Passes the three values through.
            Me.DeleteEngFormAsync(strGuid, intEngagementID, intEngagementFormID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes three values plus userState.
        ''' </summary>
        Public Overloads Sub DeleteEngFormAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementFormID As Integer, ByVal userState As Object)
            ' Builds the callback only on first use.
            If (Me.DeleteEngFormOperationCompleted Is Nothing) Then
                ' Binds to the handler that raises DeleteEngFormCompleted.
                Me.DeleteEngFormOperationCompleted = AddressOf Me.OnDeleteEngFormOperationCompleted
            End If
            ' Same three values as the blocking call. Returns before the reply.
            Me.InvokeAsync("DeleteEngForm", New Object() {strGuid, intEngagementID, intEngagementFormID}, Me.DeleteEngFormOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when DeleteEngFormAsync completes.
        ''' </summary>
        Private Sub OnDeleteEngFormOperationCompleted(ByVal arg As Object)
            ' Nothing is raised without a subscriber.
            If (Not (Me.DeleteEngFormCompletedEvent) Is Nothing) Then
                ' Recovers the completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The String result stays at index 0 of the Results array.
                RaiseEvent DeleteEngFormCompleted(Me, New DeleteEngFormCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' StrDiagnostic is sent as a string. The client applies no conversion or check before
        ''' sending.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/UpdateVerificationOption", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateVerificationOption(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal StrDiagnostic As String) As String
            ' Three values: the GUID, the engagement ID and StrDiagnostic, in that order.
            Dim results() As Object = Me.Invoke("UpdateVerificationOption", New Object() {strGuid, intEngagementID, StrDiagnostic})
            ' A Nothing result passes through as Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Takes three values plus callback and asyncState.
        ''' </summary>
        Public Function BeginUpdateVerificationOption(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal StrDiagnostic As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same name and order as UpdateVerificationOption. Returns at once.
            Return Me.BeginInvoke("UpdateVerificationOption", New Object() {strGuid, intEngagementID, StrDiagnostic}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the String result from index 0.
        ''' </summary>
        Public Function EndUpdateVerificationOption(ByVal asyncResult As System.IAsyncResult) As String
            ' Blocks until the reply arrives and throws any fault.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same cast as the blocking form.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub UpdateVerificationOptionAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal StrDiagnostic As String)
            ' Passes the three values through.
            Me.UpdateVerificationOptionAsync(strGuid, intEngagementID, StrDiagnostic, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes three values plus userState.
        ''' </summary>
        Public Overloads Sub UpdateVerificationOptionAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal StrDiagnostic As String, ByVal userState As Object)
            ' Creates the callback lazily.
            If (Me.UpdateVerificationOptionOperationCompleted Is Nothing) Then
                ' Binds to the handler that raises UpdateVerificationOptionCompleted.
                Me.UpdateVerificationOptionOperationCompleted = AddressOf Me.OnUpdateVerificationOptionOperationCompleted
            End If
            ' Same three values as the blocking call. Returns before the reply.
            Me.InvokeAsync("UpdateVerificationOption", New Object() {strGuid, intEngagementID, StrDiagnostic}, Me.UpdateVerificationOptionOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when UpdateVerificationOptionAsync completes.
        ''' </summary>
        Private Sub OnUpdateVerificationOptionOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the result is discarded.
            If (Not (Me.UpdateVerificationOptionCompletedEvent) Is Nothing) Then
                ' Recovers the completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the outcome unchanged.
                RaiseEvent UpdateVerificationOptionCompleted(Me, New UpdateVerificationOptionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the current engagement status as a String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MinoVik_1._0/VerificationWizard/GetCurrentEngagementStatus", RequestNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", ResponseNamespace:="http://tempuri.org/MinoVik_1._0/VerificationWizard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCurrentEngagementStatus(ByVal strGuid As String, ByVal intEngagementID As Integer) As String
            ' Sends the GUID and the engagement ID. Invoke throws on a fault before the cast.
            Dim results() As Object = Me.Invoke("GetCurrentEngagementStatus", New Object() {strGuid, intEngagementID})
            ' A Nothing result passes through as Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Takes two values plus callback and asyncState.
        ''' </summary>
        Public Function BeginGetCurrentEngagementStatus(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same name and order as GetCurrentEngagementStatus. Returns at once.
            Return Me.BeginInvoke("GetCurrentEngagementStatus", New Object() {strGuid, intEngagementID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the String result from index 0.
        ''' </summary>
        Public Function EndGetCurrentEngagementStatus(ByVal asyncResult As System.IAsyncResult) As String
            ' Waits for the reply and throws any fault.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same cast as the blocking form.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetCurrentEngagementStatusAsync(ByVal strGuid As String, ByVal intEngagementID As Integer)
            ' Passes both values through.
            Me.GetCurrentEngagementStatusAsync(strGuid, intEngagementID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes two values plus userState.
        ''' </summary>
        Public Overloads Sub GetCurrentEngagementStatusAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal userState As Object)
            ' Builds the callback only on first use.
            If (Me.GetCurrentEngagementStatusOperationCompleted Is Nothing) Then
                ' Binds to the handler that raises GetCurrentEngagementStatusCompleted.
                Me.GetCurrentEngagementStatusOperationCompleted = AddressOf Me.OnGetCurrentEngagementStatusOperationCompleted
            End If
            ' Same values as the blocking call. Returns before the reply.
            Me.InvokeAsync("GetCurrentEngagementStatus", New Object() {strGuid, intEngagementID}, Me.GetCurrentEngagementStatusOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when GetCurrentEngagementStatusAsync completes.
        ''' </summary>
        Private Sub OnGetCurrentEngagementStatusOperationCompleted(ByVal arg As Object)
            ' Nothing is raised without a subscriber.
            If (Not (Me.GetCurrentEngagementStatusCompletedEvent) Is Nothing) Then
                ' Recovers the completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the outcome unchanged.
                RaiseEvent GetCurrentEngagementStatusCompleted(Me, New GetCurrentEngagementStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base method only to expose it on this type. It cancels a call started
        ''' through an Async method with the same userState; calls made through Begin/End or the
        ''' blocking methods are not tracked by userState, so this cannot reach them.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Hands userState to the base class, which matches it against the calls started
            ' through the Async methods of this client.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether a URL counts as local for the credential rule. It returns True only for
        ''' the host localhost, in any letter case, on a port of 1024 or more. The constructor and
        ''' the Url setter both depend on it.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal serviceUrl As String) As Boolean
            ' A Nothing URL returns False before System.Uri is built.
            If ((serviceUrl Is Nothing)  _
                        OrElse (serviceUrl Is String.Empty)) Then
                ' A URL that is Nothing counts as not local. When the current base URL is unset,
                ' this keeps the Url setter from switching credentials off.
                Return false
            End If
            ' System.Uri throws UriFormatException for a relative or malformed string, so such a
            ' URL makes this check throw instead of returning False.
            Dim wsUri As System.Uri = New System.Uri(serviceUrl)
            ' Port is the URL's explicit port or its scheme default: 80 for http, 443 for https.
            ' Both defaults are below 1024, so only a localhost URL with an explicit high port
            ' passes.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            ' Every other URL is treated as not local, including localhost on port 80 or 443,
            ' localhost on port 1023, and any other host name.
            Return false
        End Function
    End Class
    

    ''' <summary>
    ''' Callback signature used when ModifyPage finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub ModifyPageCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    ''' <summary>
    ''' Callback signature used when GenerateDiagnostics finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GenerateDiagnosticsCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    ''' <summary>
    ''' Callback signature used when SaveDuplicateData_New finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub SaveDuplicateData_NewCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
End Namespace
