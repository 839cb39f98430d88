' Wraps remote SOAP operations of one web service as client-side calls on a partial proxy class
' built on SoapHttpClientProtocol. Each operation comes in several shapes that send the same
' request: a blocking call through Invoke, a Begin/End pair through BeginInvoke and EndInvoke, and
' Async overloads that call InvokeAsync and report back through a Completed event. The Async
' overloads share one cached callback field per operation, which a private handler turns into
' typed event arguments. An End method must receive the IAsyncResult returned by its matching
' Begin method. UpdateReSubmitData is exposed here only as a blocking call.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace development
    
    Partial Public Class SPDatabaseService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' The first argument is sent as the SOAPAction header. Literal use with Wrapped style
        ''' means the body is one element named after the operation, in the request namespace,
        ''' holding one child element per parameter in declared order; the response is unwrapped the
        ''' same way from the response namespace.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/UpdateReferenceFormID", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateReferenceFormID(ByVal StrGuid As String, ByVal IntEngID As Integer, ByVal IntEngagementFormId1 As Integer, ByVal IntEngagementFormId2 As Integer) As Object
            ' Invoke finds this method by the name string through reflection to read its attribute
            ' and parameter names, so the string must match the method name exactly. The array
            ' must list the arguments in parameter order. The call blocks until the reply arrives,
            ' and a SOAP fault is thrown as a SoapException.
            Dim results() As Object = Me.Invoke("UpdateReferenceFormID", New Object() {StrGuid, IntEngID, IntEngagementFormId1, IntEngagementFormId2})
            ' Index 0 holds the operation's return value. Converting to Object changes nothing, so
            ' whatever the serializer built for the untyped return element is passed through,
            ' including Nothing.
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' Sends the same request without blocking. The callback fires when the reply arrives, and
        ''' asyncState can be read back from the IAsyncResult's AsyncState property.
        ''' </summary>
        Public Function BeginUpdateReferenceFormID(ByVal StrGuid As String, ByVal IntEngID As Integer, ByVal IntEngagementFormId1 As Integer, ByVal IntEngagementFormId2 As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("UpdateReferenceFormID", New Object() {StrGuid, IntEngID, IntEngagementFormId1, IntEngagementFormId2}, callback, asyncState)
        End Function
        
        Public Function EndUpdateReferenceFormID(ByVal asyncResult As System.IAsyncResult) As Object
            ' EndInvoke waits if the request has not finished yet, and it rethrows any fault or
            ' transport error from the call. Call it once, with the handle from
            ' BeginUpdateReferenceFormID.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState, so a Completed handler cannot tell calls made through this
        ''' overload apart by UserState.
        ''' </summary>
        Public Overloads Sub UpdateReferenceFormIDAsync(ByVal StrGuid As String, ByVal IntEngID As Integer, ByVal IntEngagementFormId1 As Integer, ByVal IntEngagementFormId2 As Integer)
            Me.UpdateReferenceFormIDAsync(StrGuid, IntEngID, IntEngagementFormId1, IntEngagementFormId2, Nothing)
        End Sub
        
        Public Overloads Sub UpdateReferenceFormIDAsync(ByVal StrGuid As String, ByVal IntEngID As Integer, ByVal IntEngagementFormId1 As Integer, ByVal IntEngagementFormId2 As Integer, ByVal userState As Object)
            ' Creates the callback delegate on first use and caches it in the field, so every
            ' later call, including overlapping ones, reuses the same delegate.
            If (Me.UpdateReferenceFormIDOperationCompleted Is Nothing) Then
                Me.UpdateReferenceFormIDOperationCompleted = AddressOf Me.OnUpdateReferenceFormIDOperationCompleted
            End If
            ' InvokeAsync captures the caller's synchronization context and posts completion to
            ' it, so a handler started from a UI thread runs back on that thread.
            Me.InvokeAsync("UpdateReferenceFormID", New Object() {StrGuid, IntEngID, IntEngagementFormId1, IntEngagementFormId2}, Me.UpdateReferenceFormIDOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the base class's completion data and forwards it to
        ''' UpdateReferenceFormIDCompleted.
        ''' </summary>
        Private Sub OnUpdateReferenceFormIDOperationCompleted(ByVal arg As Object)
            ' Reads the event's hidden backing field. When no handler is attached, no event
            ' arguments are built. The check runs at completion time, so a handler attached while
            ' the call is in flight still gets the result.
            If (Not (Me.UpdateReferenceFormIDCompletedEvent) Is Nothing) Then
                ' The base class always passes an InvokeCompletedEventArgs here, so the cast
                ' matches what InvokeAsync supplies.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the raw results array, the error, the cancel flag and the user state,
                ' so handlers can tell failed calls apart from successful ones.
                RaiseEvent UpdateReferenceFormIDCompleted(Me, New UpdateReferenceFormIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Uses the same Literal and Wrapped binding as the other operations, so the parameter
        ''' names below become the XML element names and must match the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetProfxDefaultOptions", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProfxDefaultOptions(ByVal sessionid As String, ByVal intDomainID As Integer, ByVal intTaxYear As Integer) As System.Data.DataSet
            ' The session string, domain id and tax year go out in this order. The DataSet is
            ' rebuilt from the XML reply.
            Dim results() As Object = Me.Invoke("GetProfxDefaultOptions", New Object() {sessionid, intDomainID, intTaxYear})
            ' CType leaves a Nothing reply as Nothing and throws InvalidCastException if the
            ' element deserialized to another type.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' The request body matches GetProfxDefaultOptions. Pair this call with
        ''' EndGetProfxDefaultOptions.
        ''' </summary>
        Public Function BeginGetProfxDefaultOptions(ByVal sessionid As String, ByVal intDomainID As Integer, ByVal intTaxYear As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetProfxDefaultOptions", New Object() {sessionid, intDomainID, intTaxYear}, callback, asyncState)
        End Function
        
        Public Function EndGetProfxDefaultOptions(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Any error from the request is thrown here, not in the Begin call.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Passes no user state, so overlapping calls made this way all report UserState as
        ''' Nothing.
        ''' </summary>
        Public Overloads Sub GetProfxDefaultOptionsAsync(ByVal sessionid As String, ByVal intDomainID As Integer, ByVal intTaxYear As Integer)
            Me.GetProfxDefaultOptionsAsync(sessionid, intDomainID, intTaxYear, Nothing)
        End Sub
        
        Public Overloads Sub GetProfxDefaultOptionsAsync(ByVal sessionid As String, ByVal intDomainID As Integer, ByVal intTaxYear As Integer, ByVal userState As Object)
            ' The completion delegate is created lazily and cached, as in the other Async
            ' overloads.
            If (Me.GetProfxDefaultOptionsOperationCompleted Is Nothing) Then
                Me.GetProfxDefaultOptionsOperationCompleted = AddressOf Me.OnGetProfxDefaultOptionsOperationCompleted
            End If
            ' Returns at once. The result arrives only through GetProfxDefaultOptionsCompleted,
            ' and only if a handler is attached when the call finishes.
            Me.InvokeAsync("GetProfxDefaultOptions", New Object() {sessionid, intDomainID, intTaxYear}, Me.GetProfxDefaultOptionsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProfxDefaultOptionsOperationCompleted(ByVal arg As Object)
            ' Skips building event arguments when nothing is listening.
            If (Not (Me.GetProfxDefaultOptionsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed arguments wrap the results array, so index 0 of it is the DataSet.
                RaiseEvent GetProfxDefaultOptionsCompleted(Me, New GetProfxDefaultOptionsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' SaveSignOff carries twelve parameters, and each parameter name becomes a child element
        ''' of the wrapped request, so renaming a parameter changes what the service receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/SaveSignOff", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveSignOff(ByVal strGuid As String, ByVal intEngid As Integer, ByVal strPageID As String, ByVal strLevelName As String, ByVal strLastLevel As String, ByVal intSignOffID As Integer, ByVal strSignOffName As String, ByVal dtCreatedOn As Date, ByVal blnSaveUpdate As Boolean, ByVal blnRemoveSignOff As Boolean, ByVal blnUpdateAll As Boolean, ByVal blnFromSerCenter As String) As Boolean
            ' The twelve values must stay in signature order. dtCreatedOn is serialized as an XML
            ' dateTime. blnFromSerCenter is typed String, so it travels as text rather than as a
            ' boolean element.
            Dim results() As Object = Me.Invoke("SaveSignOff", New Object() {strGuid, intEngid, strPageID, strLevelName, strLastLevel, intSignOffID, strSignOffName, dtCreatedOn, blnSaveUpdate, blnRemoveSignOff, blnUpdateAll, blnFromSerCenter})
            ' CType turns a Nothing first element into False, so a False here does not separate an
            ' empty reply from a real False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Takes the same twelve values plus the callback and state. Keep the array in step with
        ''' SaveSignOff and SaveSignOffAsync.
        ''' </summary>
        Public Function BeginSaveSignOff(ByVal strGuid As String, ByVal intEngid As Integer, ByVal strPageID As String, ByVal strLevelName As String, ByVal strLastLevel As String, ByVal intSignOffID As Integer, ByVal strSignOffName As String, ByVal dtCreatedOn As Date, ByVal blnSaveUpdate As Boolean, ByVal blnRemoveSignOff As Boolean, ByVal blnUpdateAll As Boolean, ByVal blnFromSerCenter As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SaveSignOff", New Object() {strGuid, intEngid, strPageID, strLevelName, strLastLevel, intSignOffID, strSignOffName, dtCreatedOn, blnSaveUpdate, blnRemoveSignOff, blnUpdateAll, blnFromSerCenter}, callback, asyncState)
        End Function
        
        Public Function EndSaveSignOff(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Finishes the call started by BeginSaveSignOff and rethrows its error, if any.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Passes no user state and leaves completion to the next overload.
        ''' </summary>
        Public Overloads Sub SaveSignOffAsync(ByVal strGuid As String, ByVal intEngid As Integer, ByVal strPageID As String, ByVal strLevelName As String, ByVal strLastLevel As String, ByVal intSignOffID As Integer, ByVal strSignOffName As String, ByVal dtCreatedOn As Date, ByVal blnSaveUpdate As Boolean, ByVal blnRemoveSignOff As Boolean, ByVal blnUpdateAll As Boolean, ByVal blnFromSerCenter As String)
            Me.SaveSignOffAsync(strGuid, intEngid, strPageID, strLevelName, strLastLevel, intSignOffID, strSignOffName, dtCreatedOn, blnSaveUpdate, blnRemoveSignOff, blnUpdateAll, blnFromSerCenter, Nothing)
        End Sub
        
        ''' <summary>
        ''' Builds the same twelve-element array as the blocking call, so a change to the parameter
        ''' list must be made in all of these methods alike.
        ''' </summary>
        Public Overloads Sub SaveSignOffAsync(ByVal strGuid As String, ByVal intEngid As Integer, ByVal strPageID As String, ByVal strLevelName As String, ByVal strLastLevel As String, ByVal intSignOffID As Integer, ByVal strSignOffName As String, ByVal dtCreatedOn As Date, ByVal blnSaveUpdate As Boolean, ByVal blnRemoveSignOff As Boolean, ByVal blnUpdateAll As Boolean, ByVal blnFromSerCenter As String, ByVal userState As Object)
            ' Caches the completion delegate on first use.
            If (Me.SaveSignOffOperationCompleted Is Nothing) Then
                Me.SaveSignOffOperationCompleted = AddressOf Me.OnSaveSignOffOperationCompleted
            End If
            ' Returns before the request is sent and answered. The Boolean result reaches callers
            ' only through SaveSignOffCompleted.
            Me.InvokeAsync("SaveSignOff", New Object() {strGuid, intEngid, strPageID, strLevelName, strLastLevel, intSignOffID, strSignOffName, dtCreatedOn, blnSaveUpdate, blnRemoveSignOff, blnUpdateAll, blnFromSerCenter}, Me.SaveSignOffOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveSignOffOperationCompleted(ByVal arg As Object)
            ' Does nothing when no handler is attached, and the Boolean result is then dropped.
            If (Not (Me.SaveSignOffCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The results array index 0 holds the Boolean result, beside the error and cancel
                ' state.
                RaiseEvent SaveSignOffCompleted(Me, New SaveSignOffCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' PopulateSignOffHistory takes its page id as an Integer, while SaveSignOff sends the page
        ''' id as a String. Each type is serialized as declared.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/PopulateSignOffHistory", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PopulateSignOffHistory(ByVal strGuid As String, ByVal intEngid As Integer, ByVal intPageID As Integer, ByVal strLevelName As String) As System.Data.DataSet
            ' The four values go out in order: session string, engagement id, page id and level
            ' name.
            Dim results() As Object = Me.Invoke("PopulateSignOffHistory", New Object() {strGuid, intEngid, intPageID, strLevelName})
            ' Returns Nothing unchanged and throws if the reply is not a DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' The non-blocking form of PopulateSignOffHistory. The state object is returned on the
        ''' IAsyncResult.
        ''' </summary>
        Public Function BeginPopulateSignOffHistory(ByVal strGuid As String, ByVal intEngid As Integer, ByVal intPageID As Integer, ByVal strLevelName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("PopulateSignOffHistory", New Object() {strGuid, intEngid, intPageID, strLevelName}, callback, asyncState)
        End Function
        
        Public Function EndPopulateSignOffHistory(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Blocks until the call ends if it is still running, then casts index 0 to DataSet.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Leaves UserState as Nothing for the Completed handler.
        ''' </summary>
        Public Overloads Sub PopulateSignOffHistoryAsync(ByVal strGuid As String, ByVal intEngid As Integer, ByVal intPageID As Integer, ByVal strLevelName As String)
            Me.PopulateSignOffHistoryAsync(strGuid, intEngid, intPageID, strLevelName, Nothing)
        End Sub
        
        ''' <summary>
        ''' Shares the cached-delegate pattern, so the field is set at most once per proxy instance.
        ''' </summary>
        Public Overloads Sub PopulateSignOffHistoryAsync(ByVal strGuid As String, ByVal intEngid As Integer, ByVal intPageID As Integer, ByVal strLevelName As String, ByVal userState As Object)
            If (Me.PopulateSignOffHistoryOperationCompleted Is Nothing) Then
                Me.PopulateSignOffHistoryOperationCompleted = AddressOf Me.OnPopulateSignOffHistoryOperationCompleted
            End If
            ' Completion is posted back to the caller's synchronization context.
            Me.InvokeAsync("PopulateSignOffHistory", New Object() {strGuid, intEngid, intPageID, strLevelName}, Me.PopulateSignOffHistoryOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises PopulateSignOffHistoryCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OnPopulateSignOffHistoryOperationCompleted(ByVal arg As Object)
            If (Not (Me.PopulateSignOffHistoryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers should check the error before reading the DataSet from the results.
                RaiseEvent PopulateSignOffHistoryCompleted(Me, New PopulateSignOffHistoryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The return is an Integer read from the first element of the wrapped response.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/RenameSheetNameInPages", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RenameSheetNameInPages(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementPageID As Integer, ByVal strNewExcelSheetName As String, ByVal strExcelFileName As String) As Integer
            ' Five values in order: session string, engagement id, engagement page id, new sheet
            ' name and file name.
            Dim results() As Object = Me.Invoke("RenameSheetNameInPages", New Object() {strGuid, intEngagementID, intEngagementPageID, strNewExcelSheetName, strExcelFileName})
            ' CType turns a Nothing first element into 0, so 0 can mean either an empty reply or a
            ' real zero.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Sends the rename request without blocking. Finish it with EndRenameSheetNameInPages.
        ''' </summary>
        Public Function BeginRenameSheetNameInPages(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementPageID As Integer, ByVal strNewExcelSheetName As String, ByVal strExcelFileName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("RenameSheetNameInPages", New Object() {strGuid, intEngagementID, intEngagementPageID, strNewExcelSheetName, strExcelFileName}, callback, asyncState)
        End Function
        
        Public Function EndRenameSheetNameInPages(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Rethrows any SOAP fault from the rename, then converts index 0 to Integer.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub RenameSheetNameInPagesAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementPageID As Integer, ByVal strNewExcelSheetName As String, ByVal strExcelFileName As String)
            Me.RenameSheetNameInPagesAsync(strGuid, intEngagementID, intEngagementPageID, strNewExcelSheetName, strExcelFileName, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same five-value array as the blocking call, plus the caller's state.
        ''' </summary>
        Public Overloads Sub RenameSheetNameInPagesAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementPageID As Integer, ByVal strNewExcelSheetName As String, ByVal strExcelFileName As String, ByVal userState As Object)
            ' The completion delegate is built once and reused.
            If (Me.RenameSheetNameInPagesOperationCompleted Is Nothing) Then
                Me.RenameSheetNameInPagesOperationCompleted = AddressOf Me.OnRenameSheetNameInPagesOperationCompleted
            End If
            ' The Integer result reaches callers only through RenameSheetNameInPagesCompleted.
            Me.InvokeAsync("RenameSheetNameInPages", New Object() {strGuid, intEngagementID, intEngagementPageID, strNewExcelSheetName, strExcelFileName}, Me.RenameSheetNameInPagesOperationCompleted, userState)
        End Sub
        
        Private Sub OnRenameSheetNameInPagesOperationCompleted(ByVal arg As Object)
            ' With no handler attached, the result is discarded.
            If (Not (Me.RenameSheetNameInPagesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the results array, error, cancel flag and state in the typed event
                ' arguments.
                RaiseEvent RenameSheetNameInPagesCompleted(Me, New RenameSheetNameInPagesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends only two values, a session string and a domain id, and reads back a Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/LaunchAppByNewMethod", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LaunchAppByNewMethod(ByVal strGUID As String, ByVal intDomainID As Integer) As Boolean
            ' The name string must stay identical to the method name for Invoke's reflection
            ' lookup to find the SOAP attribute.
            Dim results() As Object = Me.Invoke("LaunchAppByNewMethod", New Object() {strGUID, intDomainID})
            ' Nothing would convert to False here.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Begins the two-argument call. The matching End call returns the Boolean.
        ''' </summary>
        Public Function BeginLaunchAppByNewMethod(ByVal strGUID As String, ByVal intDomainID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("LaunchAppByNewMethod", New Object() {strGUID, intDomainID}, callback, asyncState)
        End Function
        
        Public Function EndLaunchAppByNewMethod(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Waits for and returns the Boolean, and throws any fault from the call.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Uses no user state.
        ''' </summary>
        Public Overloads Sub LaunchAppByNewMethodAsync(ByVal strGUID As String, ByVal intDomainID As Integer)
            Me.LaunchAppByNewMethodAsync(strGUID, intDomainID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Adds a user state that comes back unchanged in the Completed event.
        ''' </summary>
        Public Overloads Sub LaunchAppByNewMethodAsync(ByVal strGUID As String, ByVal intDomainID As Integer, ByVal userState As Object)
            ' The cached delegate means the private handler below is bound only once.
            If (Me.LaunchAppByNewMethodOperationCompleted Is Nothing) Then
                Me.LaunchAppByNewMethodOperationCompleted = AddressOf Me.OnLaunchAppByNewMethodOperationCompleted
            End If
            ' The request runs in the background, and its completion is marshalled to the calling
            ' context.
            Me.InvokeAsync("LaunchAppByNewMethod", New Object() {strGUID, intDomainID}, Me.LaunchAppByNewMethodOperationCompleted, userState)
        End Sub
        
        Private Sub OnLaunchAppByNewMethodOperationCompleted(ByVal arg As Object)
            ' Skips the work when nobody subscribes.
            If (Not (Me.LaunchAppByNewMethodCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers receive the Boolean inside the results array together with any error.
                RaiseEvent LaunchAppByNewMethodCompleted(Me, New LaunchAppByNewMethodCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' SPDomainDefaultInputOption and SPDefaultInputOption take identical parameter lists and
        ''' return types. Only the operation name and SOAPAction differ, so mixing up the strings
        ''' calls the other operation without any compile-time error.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/SPDomainDefaultInputOption", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SPDomainDefaultInputOption(ByVal strGUID As String, ByVal intDomainID As Integer, ByVal intEngagementTypeId As Integer, ByVal intTaxSoftwareId As Integer, ByVal intTaxYear As Integer) As System.Data.DataSet
            ' Five values in order: session string, domain id, engagement type id, tax software id
            ' and tax year.
            Dim results() As Object = Me.Invoke("SPDomainDefaultInputOption", New Object() {strGUID, intDomainID, intEngagementTypeId, intTaxSoftwareId, intTaxYear})
            ' Nothing passes through. Any other non-DataSet value throws InvalidCastException.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Non-blocking form. Its array must mirror the blocking call's.
        ''' </summary>
        Public Function BeginSPDomainDefaultInputOption(ByVal strGUID As String, ByVal intDomainID As Integer, ByVal intEngagementTypeId As Integer, ByVal intTaxSoftwareId As Integer, ByVal intTaxYear As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SPDomainDefaultInputOption", New Object() {strGUID, intDomainID, intEngagementTypeId, intTaxSoftwareId, intTaxYear}, callback, asyncState)
        End Function
        
        Public Function EndSPDomainDefaultInputOption(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Completes the request begun by BeginSPDomainDefaultInputOption.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub SPDomainDefaultInputOptionAsync(ByVal strGUID As String, ByVal intDomainID As Integer, ByVal intEngagementTypeId As Integer, ByVal intTaxSoftwareId As Integer, ByVal intTaxYear As Integer)
            Me.SPDomainDefaultInputOptionAsync(strGUID, intDomainID, intEngagementTypeId, intTaxSoftwareId, intTaxYear, Nothing)
        End Sub
        
        ''' <summary>
        ''' Accepts the caller's state for matching the reply in the Completed handler.
        ''' </summary>
        Public Overloads Sub SPDomainDefaultInputOptionAsync(ByVal strGUID As String, ByVal intDomainID As Integer, ByVal intEngagementTypeId As Integer, ByVal intTaxSoftwareId As Integer, ByVal intTaxYear As Integer, ByVal userState As Object)
            ' The delegate field is filled on the first Async call and kept.
            If (Me.SPDomainDefaultInputOptionOperationCompleted Is Nothing) Then
                Me.SPDomainDefaultInputOptionOperationCompleted = AddressOf Me.OnSPDomainDefaultInputOptionOperationCompleted
            End If
            ' The DataSet arrives later through SPDomainDefaultInputOptionCompleted.
            Me.InvokeAsync("SPDomainDefaultInputOption", New Object() {strGUID, intDomainID, intEngagementTypeId, intTaxSoftwareId, intTaxYear}, Me.SPDomainDefaultInputOptionOperationCompleted, userState)
        End Sub
        
        Private Sub OnSPDomainDefaultInputOptionOperationCompleted(ByVal arg As Object)
            ' No event arguments are built unless a handler is attached.
            If (Not (Me.SPDomainDefaultInputOptionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The results array index 0 holds the DataSet.
                RaiseEvent SPDomainDefaultInputOptionCompleted(Me, New SPDomainDefaultInputOptionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Binding and parameters match SPDomainDefaultInputOption. The service tells the two apart
        ''' only by the operation element name and SOAPAction.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/SPDefaultInputOption", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SPDefaultInputOption(ByVal strGUID As String, ByVal intDomainID As Integer, ByVal intEngagementTypeId As Integer, ByVal intTaxSoftwareId As Integer, ByVal intTaxYear As Integer) As System.Data.DataSet
            ' The name string here must read SPDefaultInputOption for reflection to reach this
            ' method's attribute.
            Dim results() As Object = Me.Invoke("SPDefaultInputOption", New Object() {strGUID, intDomainID, intEngagementTypeId, intTaxSoftwareId, intTaxYear})
            ' Casts index 0 to DataSet. Nothing is returned as Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Pair with EndSPDefaultInputOption, not the similarly named domain variant.
        ''' </summary>
        Public Function BeginSPDefaultInputOption(ByVal strGUID As String, ByVal intDomainID As Integer, ByVal intEngagementTypeId As Integer, ByVal intTaxSoftwareId As Integer, ByVal intTaxYear As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SPDefaultInputOption", New Object() {strGUID, intDomainID, intEngagementTypeId, intTaxSoftwareId, intTaxYear}, callback, asyncState)
        End Function
        
        Public Function EndSPDefaultInputOption(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Rethrows errors from the request, then reads index 0.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' No user state is passed.
        ''' </summary>
        Public Overloads Sub SPDefaultInputOptionAsync(ByVal strGUID As String, ByVal intDomainID As Integer, ByVal intEngagementTypeId As Integer, ByVal intTaxSoftwareId As Integer, ByVal intTaxYear As Integer)
            Me.SPDefaultInputOptionAsync(strGUID, intDomainID, intEngagementTypeId, intTaxSoftwareId, intTaxYear, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same five arguments plus the state object.
        ''' </summary>
        Public Overloads Sub SPDefaultInputOptionAsync(ByVal strGUID As String, ByVal intDomainID As Integer, ByVal intEngagementTypeId As Integer, ByVal intTaxSoftwareId As Integer, ByVal intTaxYear As Integer, ByVal userState As Object)
            ' Lazily creates and caches the completion delegate.
            If (Me.SPDefaultInputOptionOperationCompleted Is Nothing) Then
                Me.SPDefaultInputOptionOperationCompleted = AddressOf Me.OnSPDefaultInputOptionOperationCompleted
            End If
            ' Results come back only through SPDefaultInputOptionCompleted.
            Me.InvokeAsync("SPDefaultInputOption", New Object() {strGUID, intDomainID, intEngagementTypeId, intTaxSoftwareId, intTaxYear}, Me.SPDefaultInputOptionOperationCompleted, userState)
        End Sub
        
        Private Sub OnSPDefaultInputOptionOperationCompleted(ByVal arg As Object)
            ' Does nothing when there are no subscribers.
            If (Not (Me.SPDefaultInputOptionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the results, error, cancel flag and state to the typed arguments.
                RaiseEvent SPDefaultInputOptionCompleted(Me, New SPDefaultInputOptionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends five integer-or-string values and reads back an Integer, using the same Literal,
        ''' Wrapped binding.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/UpdateReSubmitData", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateReSubmitData(ByVal StrGuid As String, ByVal IntEngagementId As Integer, ByVal IntDiffExist As Integer, ByVal IntEditedBy As Integer, ByVal IntReSubmitID As Integer) As Integer
            ' Order: session string, engagement id, difference flag value, editor id and resubmit
            ' id. The call blocks until the reply arrives.
            Dim results() As Object = Me.Invoke("UpdateReSubmitData", New Object() {StrGuid, IntEngagementId, IntDiffExist, IntEditedBy, IntReSubmitID})
            ' A Nothing first element becomes 0 through CType.
            Return CType(results(0),Integer)
        End Function
        
    End Class
    
End Namespace
