Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace development
    
    Partial Public Class SPDatabaseService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Passing Nothing as userState means this call cannot later be picked out by a state
        ''' object, for example to cancel it.
        ''' </summary>
        Public Overloads Sub WSAddNewFormSave_1Async(ByVal strguid As String, ByVal intEngagementID As Integer, ByVal intuserId As Integer, ByVal intTaxSoftwareID As Integer, ByVal intAssociatedID As Integer, ByVal strFormIdentifierDescription As String, ByVal strFormIdentifierValue As String, ByVal strFormIdentifierFormFieldID As String, ByVal strFormIdenGroupFieldID As String, ByVal strIdenProformadDataID As String, ByVal strMandatoryFieldDesc As String, ByVal strMandatoryFieldValue As String, ByVal strMandatoryFormFieldID As String, ByVal strMandatoryGroupFieldID As String, ByVal strManProformadDataID As String, ByVal strEngPageID As String, ByVal intObjtype As Integer, ByVal intTaxFormID As Integer, ByVal intMaxTreeId As Integer, ByVal intParentTreeId As Integer)
            ' This overload adds nothing of its own. It forwards all twenty form-save arguments in
            ' their declared order, plus Nothing, so every add-form save started here goes through
            ' the single completion path that the full overload sets up.
            Me.WSAddNewFormSave_1Async(strguid, intEngagementID, intuserId, intTaxSoftwareID, intAssociatedID, strFormIdentifierDescription, strFormIdentifierValue, strFormIdentifierFormFieldID, strFormIdenGroupFieldID, strIdenProformadDataID, strMandatoryFieldDesc, strMandatoryFieldValue, strMandatoryFormFieldID, strMandatoryGroupFieldID, strManProformadDataID, strEngPageID, intObjtype, intTaxFormID, intMaxTreeId, intParentTreeId, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState identifies this call among outstanding ones and comes back in the completion
        ''' event args. InvokeAsync rejects a userState that a still-pending call holds, so pass a
        ''' distinct object for each concurrent call, or Nothing.
        ''' </summary>
        Public Overloads Sub WSAddNewFormSave_1Async(ByVal strguid As String, ByVal intEngagementID As Integer, ByVal intuserId As Integer, ByVal intTaxSoftwareID As Integer, ByVal intAssociatedID As Integer, ByVal strFormIdentifierDescription As String, ByVal strFormIdentifierValue As String, ByVal strFormIdentifierFormFieldID As String, ByVal strFormIdenGroupFieldID As String, ByVal strIdenProformadDataID As String, ByVal strMandatoryFieldDesc As String, ByVal strMandatoryFieldValue As String, ByVal strMandatoryFormFieldID As String, ByVal strMandatoryGroupFieldID As String, ByVal strManProformadDataID As String, ByVal strEngPageID As String, ByVal intObjtype As Integer, ByVal intTaxFormID As Integer, ByVal intMaxTreeId As Integer, ByVal intParentTreeId As Integer, ByVal userState As Object)
            ' The check makes the delegate get built once per proxy instance on first use, not
            ' once per call.
            If (Me.WSAddNewFormSave_1OperationCompleted Is Nothing) Then
                ' AddressOf builds a SendOrPostCallback bound to this proxy instance. No code here
                ' clears the field once it is stored, so later add-form saves on the same proxy
                ' reuse the same delegate.
                Me.WSAddNewFormSave_1OperationCompleted = AddressOf Me.OnWSAddNewFormSave_1OperationCompleted
            End If
            ' The argument order follows the declared parameters of WSAddNewFormSave_1, the same
            ' rule as the synchronous calls. Any signature change must be made in both places
            ' together.
            Me.InvokeAsync("WSAddNewFormSave_1", New Object() {strguid, intEngagementID, intuserId, intTaxSoftwareID, intAssociatedID, strFormIdentifierDescription, strFormIdentifierValue, strFormIdentifierFormFieldID, strFormIdenGroupFieldID, strIdenProformadDataID, strMandatoryFieldDesc, strMandatoryFieldValue, strMandatoryFormFieldID, strMandatoryGroupFieldID, strManProformadDataID, strEngPageID, intObjtype, intTaxFormID, intMaxTreeId, intParentTreeId}, Me.WSAddNewFormSave_1OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' This runs through the AsyncOperation captured when InvokeAsync was called. When the call
        ''' starts on a Windows Forms UI thread, the event is raised back on that thread, so
        ''' handlers may touch controls directly.
        ''' </summary>
        Private Sub OnWSAddNewFormSave_1OperationCompleted(ByVal arg As Object)
            ' With no handler attached, the result is dropped unobserved, and so is any error from
            ' the call.
            If (Not (Me.WSAddNewFormSave_1CompletedEvent) Is Nothing) Then
                ' arg is the InvokeCompletedEventArgs posted by the base class. Error carries a
                ' transport or SOAP failure, and Cancelled is set when the call was cancelled
                ' through its userState.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' UserState is copied from the base class args so a handler can match this
                ' completion to the call that started it. Results is handed over whole, so any
                ' cast to the operation's reply type happens inside the event args class and not
                ' here.
                RaiseEvent WSAddNewFormSave_1Completed(Me, New WSAddNewFormSave_1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The action URI, namespaces, Literal use and Wrapped style must match the server's
        ''' service description exactly. With Wrapped, each parameter is sent as a child element
        ''' named after the parameter, so renaming a parameter here changes the XML on the wire.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/WSEditNewFormSave_1", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WSEditNewFormSave_1(ByVal strguid As String, ByVal intEngagementID As Integer, ByVal intuserId As Integer, ByVal intTaxSoftwareID As Integer, ByVal intTreeID As Integer, ByVal intFormID As Integer, ByVal strFormIdentifierFormFieldID As String, ByVal strFormIdenGroupFieldID As String, ByVal strIdenProformadDataID As String, ByVal strFormIdentifierDescription As String, ByVal strFormIdentifierValue As String, ByVal strEngFormIdentifierFormFieldID As String, ByVal strMandatoryFormFieldID As String, ByVal strMandatoryGroupFieldID As String, ByVal strManProformadDataID As String, ByVal strMandatoryFieldDesc As String, ByVal strMandatoryFieldValue As String, ByVal strEngFormMandatoryFormFieldID As String, ByVal intTaxFormID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The array must list the arguments in the same order as the parameters this operation
            ' declares, because the base class pairs them by position. Reordering them sends
            ' values under the wrong element names without any compile error.
            Dim results() As Object = Me.Invoke("WSEditNewFormSave_1", New Object() {strguid, intEngagementID, intuserId, intTaxSoftwareID, intTreeID, intFormID, strFormIdentifierFormFieldID, strFormIdenGroupFieldID, strIdenProformadDataID, strFormIdentifierDescription, strFormIdentifierValue, strEngFormIdentifierFormFieldID, strMandatoryFormFieldID, strMandatoryGroupFieldID, strManProformadDataID, strMandatoryFieldDesc, strMandatoryFieldValue, strEngFormMandatoryFormFieldID, intTaxFormID})
            ' The base64Binary reply is decoded to bytes. A nil or missing element yields Nothing,
            ' so callers must handle Nothing as well as a zero-length array.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Pair this with EndWSEditNewFormSave_1 on the returned IAsyncResult. The callback runs on
        ''' a worker thread, not the UI thread, so marshal to the form before touching controls.
        ''' </summary>
        Public Function BeginWSEditNewFormSave_1(ByVal strguid As String, ByVal intEngagementID As Integer, ByVal intuserId As Integer, ByVal intTaxSoftwareID As Integer, ByVal intTreeID As Integer, ByVal intFormID As Integer, ByVal strFormIdentifierFormFieldID As String, ByVal strFormIdenGroupFieldID As String, ByVal strIdenProformadDataID As String, ByVal strFormIdentifierDescription As String, ByVal strFormIdentifierValue As String, ByVal strEngFormIdentifierFormFieldID As String, ByVal strMandatoryFormFieldID As String, ByVal strMandatoryGroupFieldID As String, ByVal strManProformadDataID As String, ByVal strMandatoryFieldDesc As String, ByVal strMandatoryFieldValue As String, ByVal strEngFormMandatoryFormFieldID As String, ByVal intTaxFormID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' BeginInvoke returns as soon as the request starts. asyncState comes back unchanged
            ' as the AsyncState of the returned IAsyncResult, so the callback can get the caller's
            ' context back without shared fields.
            Return Me.BeginInvoke("WSEditNewFormSave_1", New Object() {strguid, intEngagementID, intuserId, intTaxSoftwareID, intTreeID, intFormID, strFormIdentifierFormFieldID, strFormIdenGroupFieldID, strIdenProformadDataID, strFormIdentifierDescription, strFormIdentifierValue, strEngFormIdentifierFormFieldID, strMandatoryFormFieldID, strMandatoryGroupFieldID, strManProformadDataID, strMandatoryFieldDesc, strMandatoryFieldValue, strEngFormMandatoryFormFieldID, intTaxFormID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Failures of the call, including SOAP faults, are thrown here rather than in the Begin
        ''' call. Only an IAsyncResult from the matching Begin call on this proxy is valid.
        ''' </summary>
        Public Function EndWSEditNewFormSave_1(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' EndInvoke waits for completion if the call is still running, so calling it early
            ' blocks the caller.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' results holds only the return value at index 0, because WSEditNewFormSave_1 declares
            ' no ByRef parameters whose values would follow it.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' This convenience overload is for callers that never need to tell concurrent edit saves
        ''' apart.
        ''' </summary>
        Public Overloads Sub WSEditNewFormSave_1Async(ByVal strguid As String, ByVal intEngagementID As Integer, ByVal intuserId As Integer, ByVal intTaxSoftwareID As Integer, ByVal intTreeID As Integer, ByVal intFormID As Integer, ByVal strFormIdentifierFormFieldID As String, ByVal strFormIdenGroupFieldID As String, ByVal strIdenProformadDataID As String, ByVal strFormIdentifierDescription As String, ByVal strFormIdentifierValue As String, ByVal strEngFormIdentifierFormFieldID As String, ByVal strMandatoryFormFieldID As String, ByVal strMandatoryGroupFieldID As String, ByVal strManProformadDataID As String, ByVal strMandatoryFieldDesc As String, ByVal strMandatoryFieldValue As String, ByVal strEngFormMandatoryFormFieldID As String, ByVal intTaxFormID As Integer)
            ' All nineteen edit values are forwarded in the order the full overload declares them,
            ' followed by Nothing for userState.
            Me.WSEditNewFormSave_1Async(strguid, intEngagementID, intuserId, intTaxSoftwareID, intTreeID, intFormID, strFormIdentifierFormFieldID, strFormIdenGroupFieldID, strIdenProformadDataID, strFormIdentifierDescription, strFormIdentifierValue, strEngFormIdentifierFormFieldID, strMandatoryFormFieldID, strMandatoryGroupFieldID, strManProformadDataID, strMandatoryFieldDesc, strMandatoryFieldValue, strEngFormMandatoryFormFieldID, intTaxFormID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Works the same as the add variant. The tree and form ids identify the existing entry
        ''' being edited, and intTaxFormID is sent last.
        ''' </summary>
        Public Overloads Sub WSEditNewFormSave_1Async(ByVal strguid As String, ByVal intEngagementID As Integer, ByVal intuserId As Integer, ByVal intTaxSoftwareID As Integer, ByVal intTreeID As Integer, ByVal intFormID As Integer, ByVal strFormIdentifierFormFieldID As String, ByVal strFormIdenGroupFieldID As String, ByVal strIdenProformadDataID As String, ByVal strFormIdentifierDescription As String, ByVal strFormIdentifierValue As String, ByVal strEngFormIdentifierFormFieldID As String, ByVal strMandatoryFormFieldID As String, ByVal strMandatoryGroupFieldID As String, ByVal strManProformadDataID As String, ByVal strMandatoryFieldDesc As String, ByVal strMandatoryFieldValue As String, ByVal strEngFormMandatoryFormFieldID As String, ByVal intTaxFormID As Integer, ByVal userState As Object)
            ' The edit operation has its own delegate field, separate from the add operation's.
            ' The two kinds of save therefore raise separate events, even when both run on one
            ' proxy.
            If (Me.WSEditNewFormSave_1OperationCompleted Is Nothing) Then
                ' Because the delegate is bound to this instance, it keeps routing edit-save
                ' completions to OnWSEditNewFormSave_1OperationCompleted for the life of the
                ' proxy.
                Me.WSEditNewFormSave_1OperationCompleted = AddressOf Me.OnWSEditNewFormSave_1OperationCompleted
            End If
            ' This array is the third copy of the edit argument list, after WSEditNewFormSave_1
            ' and BeginWSEditNewFormSave_1, and the copies are kept in step by hand. Change all
            ' three together, or the async path sends different elements from the synchronous one.
            Me.InvokeAsync("WSEditNewFormSave_1", New Object() {strguid, intEngagementID, intuserId, intTaxSoftwareID, intTreeID, intFormID, strFormIdentifierFormFieldID, strFormIdenGroupFieldID, strIdenProformadDataID, strFormIdentifierDescription, strFormIdentifierValue, strEngFormIdentifierFormFieldID, strMandatoryFormFieldID, strMandatoryGroupFieldID, strManProformadDataID, strMandatoryFieldDesc, strMandatoryFieldValue, strEngFormMandatoryFormFieldID, intTaxFormID}, Me.WSEditNewFormSave_1OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' This receives the completion for every WSEditNewFormSave_1Async call on this proxy,
        ''' whether the call succeeded, failed or was cancelled. The event args carry which of these
        ''' happened.
        ''' </summary>
        Private Sub OnWSEditNewFormSave_1OperationCompleted(ByVal arg As Object)
            ' In Visual Basic, Not binds more loosely than Is. This line therefore tests that the
            ' hidden event backing field WSEditNewFormSave_1CompletedEvent is not Nothing, which
            ' means at least one handler is attached.
            If (Not (Me.WSEditNewFormSave_1CompletedEvent) Is Nothing) Then
                ' CType is a direct cast of the object the base class posts. The handler is
                ' private and is reached only through the delegate registered in the Async
                ' overload, so arg has a single source.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The sender is this proxy, so one handler can serve several proxy instances and
                ' still tell them apart.
                RaiseEvent WSEditNewFormSave_1Completed(Me, New WSEditNewFormSave_1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This operation spells its first parameter strGuid, while others use strguid. Each
        ''' spelling is a separate wire element name, so do not unify them.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetTaxSoftwareForms", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTaxSoftwareForms(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intFormTypeID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Like every synchronous operation here, this blocks the calling thread for the whole
            ' round trip. On the UI thread the form stops responding until the reply or a timeout.
            Dim results() As Object = Me.Invoke("GetTaxSoftwareForms", New Object() {strGuid, intEngagementID, intFormTypeID})
            ' As with the other byte-returning operations, a nil reply comes back as Nothing
            ' rather than an empty array.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' The Begin call sends the same three values as GetTaxSoftwareForms. The first is still
        ''' spelled strGuid, so its element name matches the operation.
        ''' </summary>
        Public Function BeginGetTaxSoftwareForms(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intFormTypeID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Nothing is cast here. The reply is read only when EndGetTaxSoftwareForms is called
            ' with the returned IAsyncResult.
            Return Me.BeginInvoke("GetTaxSoftwareForms", New Object() {strGuid, intEngagementID, intFormTypeID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Match each Begin call with one End call on the same proxy, so that the result, and any
        ''' error it carries, is observed.
        ''' </summary>
        Public Function EndGetTaxSoftwareForms(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' If the call failed, EndInvoke throws here instead of returning, so results is
            ' reached only on success.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' This returns what GetTaxSoftwareForms would return for the same arguments, including
            ' Nothing for a nil reply.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' This short overload is for one-off form list requests where the caller needs no state
        ''' object back in the completed event.
        ''' </summary>
        Public Overloads Sub GetTaxSoftwareFormsAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intFormTypeID As Integer)
            Me.GetTaxSoftwareFormsAsync(strGuid, intEngagementID, intFormTypeID, Nothing)
        End Sub
        
        ''' <summary>
        ''' In the full overload, userState is stored with the pending call and handed back through
        ''' GetTaxSoftwareFormsCompletedEventArgs when the reply arrives.
        ''' </summary>
        Public Overloads Sub GetTaxSoftwareFormsAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intFormTypeID As Integer, ByVal userState As Object)
            ' The first async request on this proxy creates the GetTaxSoftwareForms completion
            ' delegate. Later calls find it already set and skip this branch.
            If (Me.GetTaxSoftwareFormsOperationCompleted Is Nothing) Then
                Me.GetTaxSoftwareFormsOperationCompleted = AddressOf Me.OnGetTaxSoftwareFormsOperationCompleted
            End If
            ' The three values follow the synchronous call's order: strGuid first, then the
            ' engagement id, then the form type id.
            Me.InvokeAsync("GetTaxSoftwareForms", New Object() {strGuid, intEngagementID, intFormTypeID}, Me.GetTaxSoftwareFormsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' This runs once per GetTaxSoftwareFormsAsync call, on the context captured when that call
        ''' was made.
        ''' </summary>
        Private Sub OnGetTaxSoftwareFormsOperationCompleted(ByVal arg As Object)
            ' As in the other handlers, Not applies to the whole Is test, so the branch runs only
            ' when GetTaxSoftwareFormsCompleted has a subscriber.
            If (Not (Me.GetTaxSoftwareFormsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are passed on as received, so a handler must check them
                ' before it uses the reply bytes.
                RaiseEvent GetTaxSoftwareFormsCompleted(Me, New GetTaxSoftwareFormsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Parameter names, including the casing of intParentFormId, are the wire element names and
        ''' must stay as they are.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetData", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetData(ByVal strguid As String, ByVal intEngagementID As Integer, ByVal intFormTypeID As Integer, ByVal intEngagementFormID As Integer, ByVal intTaxFormID As Integer, ByVal intParentFormId As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Six values are sent in declaration order. Swapping two of the Integer ids still
            ' compiles but queries the wrong form.
            Dim results() As Object = Me.Invoke("GetData", New Object() {strguid, intEngagementID, intFormTypeID, intEngagementFormID, intTaxFormID, intParentFormId})
            ' Like the other byte replies, this cast leaves a nil reply as Nothing and does not
            ' turn it into an empty array.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' The Begin form takes the same six ids in the same order, followed by the callback and
        ''' state object that every Begin method here appends.
        ''' </summary>
        Public Function BeginGetData(ByVal strguid As String, ByVal intEngagementID As Integer, ByVal intFormTypeID As Integer, ByVal intEngagementFormID As Integer, ByVal intTaxFormID As Integer, ByVal intParentFormId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' This array duplicates the one in GetData. Reordering one and not the other makes the
            ' two paths query different forms while both still compile.
            Return Me.BeginInvoke("GetData", New Object() {strguid, intEngagementID, intFormTypeID, intEngagementFormID, intTaxFormID, intParentFormId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Use the IAsyncResult returned by BeginGetData. The result is cast to Byte() exactly as
        ''' in GetData.
        ''' </summary>
        Public Function EndGetData(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' A failed GetData round trip is thrown from this call, so the cast on the next line
            ' runs only on success.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' This default overload starts GetData with no state object.
        ''' </summary>
        Public Overloads Sub GetDataAsync(ByVal strguid As String, ByVal intEngagementID As Integer, ByVal intFormTypeID As Integer, ByVal intEngagementFormID As Integer, ByVal intTaxFormID As Integer, ByVal intParentFormId As Integer)
            Me.GetDataAsync(strguid, intEngagementID, intFormTypeID, intEngagementFormID, intTaxFormID, intParentFormId, Nothing)
        End Sub
        
        ''' <summary>
        ''' The base class tracks pending calls per proxy by their userState object. That object
        ''' must therefore differ from the one held by any other pending call on this proxy,
        ''' whichever operation that call belongs to.
        ''' </summary>
        Public Overloads Sub GetDataAsync(ByVal strguid As String, ByVal intEngagementID As Integer, ByVal intFormTypeID As Integer, ByVal intEngagementFormID As Integer, ByVal intTaxFormID As Integer, ByVal intParentFormId As Integer, ByVal userState As Object)
            ' The GetData completion delegate is created here once per proxy and kept for later
            ' calls.
            If (Me.GetDataOperationCompleted Is Nothing) Then
                Me.GetDataOperationCompleted = AddressOf Me.OnGetDataOperationCompleted
            End If
            ' The six values go out in the order GetData declares them. This is the only place
            ' where the event-based path builds that list.
            Me.InvokeAsync("GetData", New Object() {strguid, intEngagementID, intFormTypeID, intEngagementFormID, intTaxFormID, intParentFormId}, Me.GetDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' This turns the base class's completion callback into the typed GetDataCompleted event.
        ''' </summary>
        Private Sub OnGetDataOperationCompleted(ByVal arg As Object)
            ' With no handler attached, no event args are built and the reply is discarded.
            If (Not (Me.GetDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' GetDataCompletedEventArgs receives Results as the raw object array, with the
                ' Byte() reply at index 0.
                RaiseEvent GetDataCompleted(Me, New GetDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' intTaxYear goes out as a plain xsd int, with no range check on this side.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetParentAttachmentCode", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetParentAttachmentCode(ByVal strguid As String, ByVal intFormFieldID As Integer, ByVal intParentFormTypeId As Integer, ByVal intEngTypeID As Integer, ByVal intTaxSoftwareID As Integer, ByVal intTaxYear As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The ids travel in declared order. Since most are Integers, a swap compiles silently
            ' and returns the wrong code.
            Dim results() As Object = Me.Invoke("GetParentAttachmentCode", New Object() {strguid, intFormFieldID, intParentFormTypeId, intEngTypeID, intTaxSoftwareID, intTaxYear})
            ' results(0) is the only value in the reply. The cast leaves a nil reply as Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' In this Begin form of GetParentAttachmentCode, the six lookup values come in the same
        ''' order, followed by callback and asyncState.
        ''' </summary>
        Public Function BeginGetParentAttachmentCode(ByVal strguid As String, ByVal intFormFieldID As Integer, ByVal intParentFormTypeId As Integer, ByVal intEngTypeID As Integer, ByVal intTaxSoftwareID As Integer, ByVal intTaxYear As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' intTaxYear is sent last here, as in the synchronous call.
            Return Me.BeginInvoke("GetParentAttachmentCode", New Object() {strguid, intFormFieldID, intParentFormTypeId, intEngTypeID, intTaxSoftwareID, intTaxYear}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Any failure of the lookup, including a SOAP fault, is thrown from here and not from the
        ''' Begin call.
        ''' </summary>
        Public Function EndGetParentAttachmentCode(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' The first result is cast to Byte(), the same type that GetParentAttachmentCode
            ' returns.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' This overload needs no state object and passes Nothing on.
        ''' </summary>
        Public Overloads Sub GetParentAttachmentCodeAsync(ByVal strguid As String, ByVal intFormFieldID As Integer, ByVal intParentFormTypeId As Integer, ByVal intEngTypeID As Integer, ByVal intTaxSoftwareID As Integer, ByVal intTaxYear As Integer)
            Me.GetParentAttachmentCodeAsync(strguid, intFormFieldID, intParentFormTypeId, intEngTypeID, intTaxSoftwareID, intTaxYear, Nothing)
        End Sub
        
        ''' <summary>
        ''' This is the full async overload for the attachment code lookup, and the same userState
        ''' rule applies as for the add-form overloads.
        ''' </summary>
        Public Overloads Sub GetParentAttachmentCodeAsync(ByVal strguid As String, ByVal intFormFieldID As Integer, ByVal intParentFormTypeId As Integer, ByVal intEngTypeID As Integer, ByVal intTaxSoftwareID As Integer, ByVal intTaxYear As Integer, ByVal userState As Object)
            ' The delegate field is checked and set on the caller's thread before InvokeAsync
            ' starts the request, so it is already in place when the completion is posted.
            If (Me.GetParentAttachmentCodeOperationCompleted Is Nothing) Then
                Me.GetParentAttachmentCodeOperationCompleted = AddressOf Me.OnGetParentAttachmentCodeOperationCompleted
            End If
            ' The argument order here matches GetParentAttachmentCode and
            ' BeginGetParentAttachmentCode.
            Me.InvokeAsync("GetParentAttachmentCode", New Object() {strguid, intFormFieldID, intParentFormTypeId, intEngTypeID, intTaxSoftwareID, intTaxYear}, Me.GetParentAttachmentCodeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' This is the completion handler for GetParentAttachmentCodeAsync.
        ''' </summary>
        Private Sub OnGetParentAttachmentCodeOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetParentAttachmentCodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event args are created only when a handler exists, so a proxy with no
                ' subscriber does no work per completion beyond the test above.
                RaiseEvent GetParentAttachmentCodeCompleted(Me, New GetParentAttachmentCodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Only the engagement and engagement form ids select the fields; no form type is sent for
        ''' this operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetEngFormNonRefFields", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetEngFormNonRefFields(ByVal strguid As String, ByVal intEngagementID As Integer, ByVal intEngagementFormID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Only three values are sent. The engagement id comes before the engagement form id,
            ' and because both are Integers, swapping them would still compile.
            Dim results() As Object = Me.Invoke("GetEngFormNonRefFields", New Object() {strguid, intEngagementID, intEngagementFormID})
            ' A nil reply comes back as Nothing, as with the other byte results.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' This Begin form sends the same three values, in the same order, as
        ''' GetEngFormNonRefFields.
        ''' </summary>
        Public Function BeginGetEngFormNonRefFields(ByVal strguid As String, ByVal intEngagementID As Integer, ByVal intEngagementFormID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetEngFormNonRefFields", New Object() {strguid, intEngagementID, intEngagementFormID}, callback, asyncState)
        End Function
        
        Public Function EndGetEngFormNonRefFields(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' If the call failed, EndInvoke throws and no Nothing is returned in its place.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' The decoded bytes are returned once the call has completed.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' This starts the request with no state object.
        ''' </summary>
        Public Overloads Sub GetEngFormNonRefFieldsAsync(ByVal strguid As String, ByVal intEngagementID As Integer, ByVal intEngagementFormID As Integer)
            Me.GetEngFormNonRefFieldsAsync(strguid, intEngagementID, intEngagementFormID, Nothing)
        End Sub
        
        ''' <summary>
        ''' With a distinct userState for each call, a handler can match each reply when several
        ''' engagement forms are requested at once.
        ''' </summary>
        Public Overloads Sub GetEngFormNonRefFieldsAsync(ByVal strguid As String, ByVal intEngagementID As Integer, ByVal intEngagementFormID As Integer, ByVal userState As Object)
            ' The completion delegate for this operation is set lazily, once per proxy.
            If (Me.GetEngFormNonRefFieldsOperationCompleted Is Nothing) Then
                Me.GetEngFormNonRefFieldsOperationCompleted = AddressOf Me.OnGetEngFormNonRefFieldsOperationCompleted
            End If
            ' The values are sent in the same order as in the synchronous call.
            Me.InvokeAsync("GetEngFormNonRefFields", New Object() {strguid, intEngagementID, intEngagementFormID}, Me.GetEngFormNonRefFieldsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetEngFormNonRefFieldsOperationCompleted(ByVal arg As Object)
            ' This uses the same handler-present test as the other completion methods.
            If (Not (Me.GetEngFormNonRefFieldsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The base class's results, error, cancel flag and state are passed through
                ' unchanged.
                RaiseEvent GetEngFormNonRefFieldsCompleted(Me, New GetEngFormNonRefFieldsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' lngagementid keeps this exact spelling because it is the element name the server
        ''' expects. Correcting it would send an element the service does not bind to the engagement
        ''' id.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/StartExport", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function StartExport(ByVal strGuid As String, ByVal lngagementid As Integer, ByVal strFileName As String, ByVal intGoSystemExport As Integer) As Object
            ' The four values are sent as strGuid, lngagementid, strFileName and
            ' intGoSystemExport. The element names come from these parameter spellings, and the
            ' array supplies the values by position.
            Dim results() As Object = Me.Invoke("StartExport", New Object() {strGuid, lngagementid, strFileName, intGoSystemExport})
            ' results(0) is passed back uncast, and may be Nothing.
            Return results(0)
        End Function
        
        ''' <summary>
        ''' This Begin form of StartExport takes the same four values.
        ''' </summary>
        Public Function BeginStartExport(ByVal strGuid As String, ByVal lngagementid As Integer, ByVal strFileName As String, ByVal intGoSystemExport As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The reply is not read until EndStartExport is called.
            Return Me.BeginInvoke("StartExport", New Object() {strGuid, lngagementid, strFileName, intGoSystemExport}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' This returns Object and not a typed value, so the caller decides how to read it.
        ''' </summary>
        Public Function EndStartExport(ByVal asyncResult As System.IAsyncResult) As Object
            ' If the call failed, EndInvoke throws here before results is assigned.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' This is the same uncast Object as the synchronous StartExport, and callers need the
            ' same type check.
            Return results(0)
        End Function
        
        ''' <summary>
        ''' This overload needs no state object and passes Nothing on.
        ''' </summary>
        Public Overloads Sub StartExportAsync(ByVal strGuid As String, ByVal lngagementid As Integer, ByVal strFileName As String, ByVal intGoSystemExport As Integer)
            Me.StartExportAsync(strGuid, lngagementid, strFileName, intGoSystemExport, Nothing)
        End Sub
        
        ''' <summary>
        ''' The same userState rule applies as for the other Async overloads: a distinct object for
        ''' each concurrent call, or Nothing.
        ''' </summary>
        Public Overloads Sub StartExportAsync(ByVal strGuid As String, ByVal lngagementid As Integer, ByVal strFileName As String, ByVal intGoSystemExport As Integer, ByVal userState As Object)
            ' The StartExport delegate is created once per proxy and reused by later export
            ' starts.
            If (Me.StartExportOperationCompleted Is Nothing) Then
                Me.StartExportOperationCompleted = AddressOf Me.OnStartExportOperationCompleted
            End If
            ' This array must match StartExport's. Only the position of each value matters here,
            ' because the element names come from the declared parameters of StartExport.
            Me.InvokeAsync("StartExport", New Object() {strGuid, lngagementid, strFileName, intGoSystemExport}, Me.StartExportOperationCompleted, userState)
        End Sub
        
        Private Sub OnStartExportOperationCompleted(ByVal arg As Object)
            ' The event is raised only when a handler is attached to StartExportCompleted.
            If (Not (Me.StartExportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is passed on raw, and the type of its first element depends on what the
                ' serializer built for the Object reply.
                RaiseEvent StartExportCompleted(Me, New StartExportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The reply is a string array. An empty or nil reply gives a zero-length array or Nothing,
        ''' so test both before indexing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/ImportTRComplete", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ImportTRComplete(ByVal strGuid As String, ByVal intEngagementId As Integer) As String()
            ' Only the session guid and the engagement id are sent, in that order.
            Dim results() As Object = Me.Invoke("ImportTRComplete", New Object() {strGuid, intEngagementId})
            ' The cast fails only if the reply element is bound to something other than a string
            ' array. A nil reply still yields Nothing.
            Return CType(results(0),String())
        End Function
        
        ''' <summary>
        ''' This Begin form of ImportTRComplete sends the same two values.
        ''' </summary>
        Public Function BeginImportTRComplete(ByVal strGuid As String, ByVal intEngagementId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ImportTRComplete", New Object() {strGuid, intEngagementId}, callback, asyncState)
        End Function
        
        Public Function EndImportTRComplete(ByVal asyncResult As System.IAsyncResult) As String()
            ' If the import call failed, EndInvoke throws here.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same result handling as ImportTRComplete. Call this only with the IAsyncResult from
            ' BeginImportTRComplete.
            Return CType(results(0),String())
        End Function
        
        ''' <summary>
        ''' This overload needs no state object and passes Nothing on.
        ''' </summary>
        Public Overloads Sub ImportTRCompleteAsync(ByVal strGuid As String, ByVal intEngagementId As Integer)
            Me.ImportTRCompleteAsync(strGuid, intEngagementId, Nothing)
        End Sub
        
        Public Overloads Sub ImportTRCompleteAsync(ByVal strGuid As String, ByVal intEngagementId As Integer, ByVal userState As Object)
            ' The completion delegate is built once and reused for later import calls on this
            ' proxy.
            If (Me.ImportTRCompleteOperationCompleted Is Nothing) Then
                Me.ImportTRCompleteOperationCompleted = AddressOf Me.OnImportTRCompleteOperationCompleted
            End If
            ' Only the session guid and engagement id are sent, in that order.
            Me.InvokeAsync("ImportTRComplete", New Object() {strGuid, intEngagementId}, Me.ImportTRCompleteOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' This is the completion handler for ImportTRCompleteAsync and runs once per call.
        ''' </summary>
        Private Sub OnImportTRCompleteOperationCompleted(ByVal arg As Object)
            If (Not (Me.ImportTRCompleteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The String() reply sits inside Results, so a handler must check Error before
                ' reading it.
                RaiseEvent ImportTRCompleteCompleted(Me, New ImportTRCompleteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The SOAP action and the request and response namespaces follow the same pattern as every
        ''' other operation on this proxy. Only the trailing operation name differs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/TransferAxFile", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TransferAxFile(ByVal strGuid As String, ByVal strFileName As String, ByVal intEngagementId As Integer) As Integer
            ' Three values go out: the session guid, the file name and the engagement id, in that
            ' order.
            Dim results() As Object = Me.Invoke("TransferAxFile", New Object() {strGuid, strFileName, intEngagementId})
            ' Under Option Strict Off, this converts an Object to Integer at run time. If
            ' results(0) were Nothing, it would give 0, so a zero result could not be told apart
            ' from an absent one.
            Return CType(results(0),Integer)
        End Function

        ''' <summary>
        ''' This Begin form of TransferAxFile sends the same three values.
        ''' </summary>
        Public Function BeginTransferAxFile(ByVal strGuid As String, ByVal strFileName As String, ByVal intEngagementId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("TransferAxFile", New Object() {strGuid, strFileName, intEngagementId}, callback, asyncState)
        End Function

        ''' <summary>
        ''' The return type is Integer, so callers need no Nothing check, unlike with the array and
        ''' string replies here.
        ''' </summary>
        Public Function EndTransferAxFile(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' This uses the same conversion as TransferAxFile, with the same 0-for-Nothing
            ' outcome.
            Return CType(results(0),Integer)
        End Function

        ''' <summary>
        ''' This overload needs no state object and passes Nothing on.
        ''' </summary>
        Public Overloads Sub TransferAxFileAsync(ByVal strGuid As String, ByVal strFileName As String, ByVal intEngagementId As Integer)
            Me.TransferAxFileAsync(strGuid, strFileName, intEngagementId, Nothing)
        End Sub

        Public Overloads Sub TransferAxFileAsync(ByVal strGuid As String, ByVal strFileName As String, ByVal intEngagementId As Integer, ByVal userState As Object)
            ' The TransferAxFile completion delegate is built once per proxy.
            If (Me.TransferAxFileOperationCompleted Is Nothing) Then
                Me.TransferAxFileOperationCompleted = AddressOf Me.OnTransferAxFileOperationCompleted
            End If
            ' The array follows TransferAxFile's order: guid, file name, engagement id.
            Me.InvokeAsync("TransferAxFile", New Object() {strGuid, strFileName, intEngagementId}, Me.TransferAxFileOperationCompleted, userState)
        End Sub

        Private Sub OnTransferAxFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.TransferAxFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Integer result sits in Results as a boxed value at index 0.
                RaiseEvent TransferAxFileCompleted(Me, New TransferAxFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' GetFile replies with a String, not with base64 bytes like XmlGetFile.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetFile", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFile(ByVal strGuid As String, ByVal strFilename As String, ByVal intEngagementId As Integer) As String
            ' strFilename has a lower-case n here, unlike strFileName in TransferAxFile. The
            ' parameter name is the element name, so the spelling stays as it is.
            Dim results() As Object = Me.Invoke("GetFile", New Object() {strGuid, strFilename, intEngagementId})
            ' A nil reply gives Nothing, which is not the same as an empty string, so callers
            ' should allow for both.
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' This Begin form of GetFile sends the same three values.
        ''' </summary>
        Public Function BeginGetFile(ByVal strGuid As String, ByVal strFilename As String, ByVal intEngagementId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetFile", New Object() {strGuid, strFilename, intEngagementId}, callback, asyncState)
        End Function

        Public Function EndGetFile(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' This uses the same String cast as GetFile, so it can also return Nothing.
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' This overload needs no state object and passes Nothing on.
        ''' </summary>
        Public Overloads Sub GetFileAsync(ByVal strGuid As String, ByVal strFilename As String, ByVal intEngagementId As Integer)
            Me.GetFileAsync(strGuid, strFilename, intEngagementId, Nothing)
        End Sub

        Public Overloads Sub GetFileAsync(ByVal strGuid As String, ByVal strFilename As String, ByVal intEngagementId As Integer, ByVal userState As Object)
            ' The GetFile completion delegate is built once per proxy.
            If (Me.GetFileOperationCompleted Is Nothing) Then
                Me.GetFileOperationCompleted = AddressOf Me.OnGetFileOperationCompleted
            End If
            ' The values follow GetFile's declared order.
            Me.InvokeAsync("GetFile", New Object() {strGuid, strFilename, intEngagementId}, Me.GetFileOperationCompleted, userState)
        End Sub

        Private Sub OnGetFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The String reply is carried in Results at index 0.
                RaiseEvent GetFileCompleted(Me, New GetFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The reply is declared base64Binary, so the file content arrives as bytes rather than as
        ''' text.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/XmlGetFile", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function XmlGetFile(ByVal strGuid As String, ByVal strFileName As String, ByVal intEngId As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' In this operation the engagement id's element name is intEngId, so the parameter
            ' keeps that spelling.
            Dim results() As Object = Me.Invoke("XmlGetFile", New Object() {strGuid, strFileName, intEngId})
            ' A nil reply stays Nothing after this cast.
            Return CType(results(0),Byte())
        End Function

        ''' <summary>
        ''' This Begin form of XmlGetFile sends the same three values.
        ''' </summary>
        Public Function BeginXmlGetFile(ByVal strGuid As String, ByVal strFileName As String, ByVal intEngId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("XmlGetFile", New Object() {strGuid, strFileName, intEngId}, callback, asyncState)
        End Function

        Public Function EndXmlGetFile(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' This uses the same Byte() cast as XmlGetFile.
            Return CType(results(0),Byte())
        End Function

        ''' <summary>
        ''' This overload needs no state object and passes Nothing on.
        ''' </summary>
        Public Overloads Sub XmlGetFileAsync(ByVal strGuid As String, ByVal strFileName As String, ByVal intEngId As Integer)
            Me.XmlGetFileAsync(strGuid, strFileName, intEngId, Nothing)
        End Sub

        Public Overloads Sub XmlGetFileAsync(ByVal strGuid As String, ByVal strFileName As String, ByVal intEngId As Integer, ByVal userState As Object)
            ' The XmlGetFile completion delegate is built once per proxy.
            If (Me.XmlGetFileOperationCompleted Is Nothing) Then
                Me.XmlGetFileOperationCompleted = AddressOf Me.OnXmlGetFileOperationCompleted
            End If
            ' The values follow XmlGetFile's declared order, with intEngId last.
            Me.InvokeAsync("XmlGetFile", New Object() {strGuid, strFileName, intEngId}, Me.XmlGetFileOperationCompleted, userState)
        End Sub

        Private Sub OnXmlGetFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.XmlGetFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled must be checked by the handler before it reads the bytes.
                RaiseEvent XmlGetFileCompleted(Me, New XmlGetFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' GetUltraAllFile returns a jagged array: an array of Object arrays, each of which is a
        ''' separate array and may have its own length.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetUltraAllFile", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUltraAllFile(ByVal strGuid As String, ByVal strFileName As String, ByVal intEngId As Integer) As Object()()
            ' The request carries the same three values as XmlGetFile, in the same order.
            Dim results() As Object = Me.Invoke("GetUltraAllFile", New Object() {strGuid, strFileName, intEngId})
            ' The cast to Object()() fails at run time if the serializer builds anything else for
            ' the reply. A nil reply stays Nothing, and the runtime types of the inner elements
            ' depend on the reply.
            Return CType(results(0),Object()())
        End Function

        ''' <summary>
        ''' This Begin form of GetUltraAllFile sends the same three values.
        ''' </summary>
        Public Function BeginGetUltraAllFile(ByVal strGuid As String, ByVal strFileName As String, ByVal intEngId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetUltraAllFile", New Object() {strGuid, strFileName, intEngId}, callback, asyncState)
        End Function

        Public Function EndGetUltraAllFile(ByVal asyncResult As System.IAsyncResult) As Object()()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' This uses the same jagged-array cast as GetUltraAllFile.
            Return CType(results(0),Object()())
        End Function

        ''' <summary>
        ''' This overload needs no state object and passes Nothing on.
        ''' </summary>
        Public Overloads Sub GetUltraAllFileAsync(ByVal strGuid As String, ByVal strFileName As String, ByVal intEngId As Integer)
            Me.GetUltraAllFileAsync(strGuid, strFileName, intEngId, Nothing)
        End Sub

        Public Overloads Sub GetUltraAllFileAsync(ByVal strGuid As String, ByVal strFileName As String, ByVal intEngId As Integer, ByVal userState As Object)
            ' The GetUltraAllFile completion delegate is built once per proxy.
            If (Me.GetUltraAllFileOperationCompleted Is Nothing) Then
                Me.GetUltraAllFileOperationCompleted = AddressOf Me.OnGetUltraAllFileOperationCompleted
            End If
            ' The values follow GetUltraAllFile's declared order.
            Me.InvokeAsync("GetUltraAllFile", New Object() {strGuid, strFileName, intEngId}, Me.GetUltraAllFileOperationCompleted, userState)
        End Sub

        Private Sub OnGetUltraAllFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUltraAllFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The jagged array sits unconverted in Results at index 0.
                RaiseEvent GetUltraAllFileCompleted(Me, New GetUltraAllFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The reply is a System.Data.DataSet, which the serializer rebuilds on the client as a new
        ''' DataSet for each call.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetPathofExport", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPathofExport(ByVal strGuid As String, ByVal intTaxsoftwareId As Integer, ByVal intDomainid As Integer, ByVal intTaxYear As Integer) As System.Data.DataSet
            ' Four values are sent: the session guid, the tax software id, the domain id and the
            ' tax year. The last three are all Integers, so their order is checked only at run
            ' time by the service.
            Dim results() As Object = Me.Invoke("GetPathofExport", New Object() {strGuid, intTaxsoftwareId, intDomainid, intTaxYear})
            ' A nil reply gives Nothing rather than an empty DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function

        ''' <summary>
        ''' This Begin form of GetPathofExport sends the same four values.
        ''' </summary>
        Public Function BeginGetPathofExport(ByVal strGuid As String, ByVal intTaxsoftwareId As Integer, ByVal intDomainid As Integer, ByVal intTaxYear As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetPathofExport", New Object() {strGuid, intTaxsoftwareId, intDomainid, intTaxYear}, callback, asyncState)
        End Function

        Public Function EndGetPathofExport(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' This uses the same DataSet cast as GetPathofExport.
            Return CType(results(0),System.Data.DataSet)
        End Function

        ''' <summary>
        ''' This overload needs no state object and passes Nothing on.
        ''' </summary>
        Public Overloads Sub GetPathofExportAsync(ByVal strGuid As String, ByVal intTaxsoftwareId As Integer, ByVal intDomainid As Integer, ByVal intTaxYear As Integer)
            Me.GetPathofExportAsync(strGuid, intTaxsoftwareId, intDomainid, intTaxYear, Nothing)
        End Sub

        Public Overloads Sub GetPathofExportAsync(ByVal strGuid As String, ByVal intTaxsoftwareId As Integer, ByVal intDomainid As Integer, ByVal intTaxYear As Integer, ByVal userState As Object)
            ' The GetPathofExport completion delegate is built once per proxy.
            If (Me.GetPathofExportOperationCompleted Is Nothing) Then
                Me.GetPathofExportOperationCompleted = AddressOf Me.OnGetPathofExportOperationCompleted
            End If
            ' The values follow GetPathofExport's declared order.
            Me.InvokeAsync("GetPathofExport", New Object() {strGuid, intTaxsoftwareId, intDomainid, intTaxYear}, Me.GetPathofExportOperationCompleted, userState)
        End Sub

        Private Sub OnGetPathofExportOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPathofExportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The DataSet reply is carried in Results at index 0.
                RaiseEvent GetPathofExportCompleted(Me, New GetPathofExportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' GetExportFilePaths sends the same first four values as GetPathofExport, followed by
        ''' intToFrom.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetExportFilePaths", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetExportFilePaths(ByVal strGuid As String, ByVal intTaxsoftwareID As Integer, ByVal intDomainId As Integer, ByVal intTaxYear As Integer, ByVal intToFrom As Integer) As System.Data.DataSet
            ' intToFrom is sent fifth as a plain Integer, with no check on this side.
            Dim results() As Object = Me.Invoke("GetExportFilePaths", New Object() {strGuid, intTaxsoftwareID, intDomainId, intTaxYear, intToFrom})
            ' A nil reply gives Nothing rather than an empty DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function

        ''' <summary>
        ''' This Begin form takes the same five values, followed by callback and asyncState.
        ''' </summary>
        Public Function BeginGetExportFilePaths(ByVal strGuid As String, ByVal intTaxsoftwareID As Integer, ByVal intDomainId As Integer, ByVal intTaxYear As Integer, ByVal intToFrom As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetExportFilePaths", New Object() {strGuid, intTaxsoftwareID, intDomainId, intTaxYear, intToFrom}, callback, asyncState)
        End Function

        Public Function EndGetExportFilePaths(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' This uses the same DataSet cast as GetExportFilePaths.
            Return CType(results(0),System.Data.DataSet)
        End Function

        ''' <summary>
        ''' This overload needs no state object and passes Nothing on.
        ''' </summary>
        Public Overloads Sub GetExportFilePathsAsync(ByVal strGuid As String, ByVal intTaxsoftwareID As Integer, ByVal intDomainId As Integer, ByVal intTaxYear As Integer, ByVal intToFrom As Integer)
            Me.GetExportFilePathsAsync(strGuid, intTaxsoftwareID, intDomainId, intTaxYear, intToFrom, Nothing)
        End Sub

        Public Overloads Sub GetExportFilePathsAsync(ByVal strGuid As String, ByVal intTaxsoftwareID As Integer, ByVal intDomainId As Integer, ByVal intTaxYear As Integer, ByVal intToFrom As Integer, ByVal userState As Object)
            ' The GetExportFilePaths completion delegate is built once per proxy.
            If (Me.GetExportFilePathsOperationCompleted Is Nothing) Then
                Me.GetExportFilePathsOperationCompleted = AddressOf Me.OnGetExportFilePathsOperationCompleted
            End If
            ' The values follow GetExportFilePaths' declared order.
            Me.InvokeAsync("GetExportFilePaths", New Object() {strGuid, intTaxsoftwareID, intDomainId, intTaxYear, intToFrom}, Me.GetExportFilePathsOperationCompleted, userState)
        End Sub

        Private Sub OnGetExportFilePathsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetExportFilePathsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is passed raw, with the DataSet at index 0.
                RaiseEvent GetExportFilePathsCompleted(Me, New GetExportFilePathsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' blnCheckValidExport_Pro replies with a Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/blnCheckValidExport_Pro", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function blnCheckValidExport_Pro(ByVal strGuid As String, ByVal EngID As Integer) As Boolean
            ' In this operation the engagement id's element name is EngID, so the parameter keeps
            ' that spelling.
            Dim results() As Object = Me.Invoke("blnCheckValidExport_Pro", New Object() {strGuid, EngID})
            ' Under Option Strict Off, a Nothing result would convert to False, so False covers
            ' both a negative answer and an absent one.
            Return CType(results(0),Boolean)
        End Function

        ''' <summary>
        ''' This Begin form sends the same two values.
        ''' </summary>
        Public Function BeginblnCheckValidExport_Pro(ByVal strGuid As String, ByVal EngID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("blnCheckValidExport_Pro", New Object() {strGuid, EngID}, callback, asyncState)
        End Function

        Public Function EndblnCheckValidExport_Pro(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' This uses the same Boolean conversion as blnCheckValidExport_Pro.
            Return CType(results(0),Boolean)
        End Function

        ''' <summary>
        ''' This overload needs no state object and passes Nothing on.
        ''' </summary>
        Public Overloads Sub blnCheckValidExport_ProAsync(ByVal strGuid As String, ByVal EngID As Integer)
            Me.blnCheckValidExport_ProAsync(strGuid, EngID, Nothing)
        End Sub

        Public Overloads Sub blnCheckValidExport_ProAsync(ByVal strGuid As String, ByVal EngID As Integer, ByVal userState As Object)
            ' The completion delegate for this check is built once per proxy.
            If (Me.blnCheckValidExport_ProOperationCompleted Is Nothing) Then
                Me.blnCheckValidExport_ProOperationCompleted = AddressOf Me.OnblnCheckValidExport_ProOperationCompleted
            End If
            ' The session guid comes first and EngID second.
            Me.InvokeAsync("blnCheckValidExport_Pro", New Object() {strGuid, EngID}, Me.blnCheckValidExport_ProOperationCompleted, userState)
        End Sub

        Private Sub OnblnCheckValidExport_ProOperationCompleted(ByVal arg As Object)
            If (Not (Me.blnCheckValidExport_ProCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Boolean reply sits in Results as a boxed value at index 0.
                RaiseEvent blnCheckValidExport_ProCompleted(Me, New blnCheckValidExport_ProCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' GetLacFile takes the engagement id as the String strEngID, so it goes out as a text
        ''' element and not as an int.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetLacFile", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLacFile(ByVal strGuid As String, ByVal strFileName As String, ByVal strEngID As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' All three values are Strings, so swapping any two would still compile.
            Dim results() As Object = Me.Invoke("GetLacFile", New Object() {strGuid, strFileName, strEngID})
            ' A nil reply stays Nothing after this cast.
            Return CType(results(0),Byte())
        End Function

        ''' <summary>
        ''' This Begin form of GetLacFile sends the same three strings.
        ''' </summary>
        Public Function BeginGetLacFile(ByVal strGuid As String, ByVal strFileName As String, ByVal strEngID As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetLacFile", New Object() {strGuid, strFileName, strEngID}, callback, asyncState)
        End Function

        Public Function EndGetLacFile(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' This uses the same Byte() cast as GetLacFile.
            Return CType(results(0),Byte())
        End Function

        ''' <summary>
        ''' This overload needs no state object and passes Nothing on.
        ''' </summary>
        Public Overloads Sub GetLacFileAsync(ByVal strGuid As String, ByVal strFileName As String, ByVal strEngID As String)
            Me.GetLacFileAsync(strGuid, strFileName, strEngID, Nothing)
        End Sub

        Public Overloads Sub GetLacFileAsync(ByVal strGuid As String, ByVal strFileName As String, ByVal strEngID As String, ByVal userState As Object)
            ' The GetLacFile completion delegate is built once per proxy.
            If (Me.GetLacFileOperationCompleted Is Nothing) Then
                Me.GetLacFileOperationCompleted = AddressOf Me.OnGetLacFileOperationCompleted
            End If
            ' The values follow GetLacFile's declared order.
            Me.InvokeAsync("GetLacFile", New Object() {strGuid, strFileName, strEngID}, Me.GetLacFileOperationCompleted, userState)
        End Sub

        Private Sub OnGetLacFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLacFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLacFileCompleted(Me, New GetLacFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' GetExportSkipData sends only the session guid and the engagement id.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetExportSkipData", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetExportSkipData(ByVal strGuid As String, ByVal intEngagementID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("GetExportSkipData", New Object() {strGuid, intEngagementID})
            ' A nil reply stays Nothing after this cast.
            Return CType(results(0),Byte())
        End Function

        ''' <summary>
        ''' This Begin form sends the same two values.
        ''' </summary>
        Public Function BeginGetExportSkipData(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetExportSkipData", New Object() {strGuid, intEngagementID}, callback, asyncState)
        End Function

        Public Function EndGetExportSkipData(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' This uses the same Byte() cast as GetExportSkipData.
            Return CType(results(0),Byte())
        End Function

        ''' <summary>
        ''' This overload needs no state object and passes Nothing on.
        ''' </summary>
        Public Overloads Sub GetExportSkipDataAsync(ByVal strGuid As String, ByVal intEngagementID As Integer)
            Me.GetExportSkipDataAsync(strGuid, intEngagementID, Nothing)
        End Sub

        Public Overloads Sub GetExportSkipDataAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal userState As Object)
            ' The GetExportSkipData completion delegate is built once per proxy.
            If (Me.GetExportSkipDataOperationCompleted Is Nothing) Then
                Me.GetExportSkipDataOperationCompleted = AddressOf Me.OnGetExportSkipDataOperationCompleted
            End If
            ' The guid comes first and the engagement id second, as in the synchronous call.
            Me.InvokeAsync("GetExportSkipData", New Object() {strGuid, intEngagementID}, Me.GetExportSkipDataOperationCompleted, userState)
        End Sub

        Private Sub OnGetExportSkipDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetExportSkipDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetExportSkipDataCompleted(Me, New GetExportSkipDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' GetControlNumber sends only intEngagementId. No session guid is part of this request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetControlNumber", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetControlNumber(ByVal intEngagementId As Integer) As System.Data.DataSet
            ' The array holds a single value, and the parameter name intEngagementId sets its
            ' element name.
            Dim results() As Object = Me.Invoke("GetControlNumber", New Object() {intEngagementId})
            ' A nil reply gives Nothing rather than an empty DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function

        ''' <summary>
        ''' This Begin form of GetControlNumber takes only the engagement id, followed by callback
        ''' and asyncState.
        ''' </summary>
        Public Function BeginGetControlNumber(ByVal intEngagementId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetControlNumber", New Object() {intEngagementId}, callback, asyncState)
        End Function

        Public Function EndGetControlNumber(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' This uses the same DataSet cast as GetControlNumber.
            Return CType(results(0),System.Data.DataSet)
        End Function

        ''' <summary>
        ''' This overload needs no state object and passes Nothing on.
        ''' </summary>
        Public Overloads Sub GetControlNumberAsync(ByVal intEngagementId As Integer)
            Me.GetControlNumberAsync(intEngagementId, Nothing)
        End Sub

        Public Overloads Sub GetControlNumberAsync(ByVal intEngagementId As Integer, ByVal userState As Object)
            ' The GetControlNumber completion delegate is built once per proxy.
            If (Me.GetControlNumberOperationCompleted Is Nothing) Then
                Me.GetControlNumberOperationCompleted = AddressOf Me.OnGetControlNumberOperationCompleted
            End If
            ' The single engagement id is the whole request.
            Me.InvokeAsync("GetControlNumber", New Object() {intEngagementId}, Me.GetControlNumberOperationCompleted, userState)
        End Sub

        Private Sub OnGetControlNumberOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetControlNumberCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The DataSet reply is carried in Results at index 0, together with the error,
                ' cancel flag and state from the base class.
                RaiseEvent GetControlNumberCompleted(Me, New GetControlNumberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

    End Class
    
End Namespace
