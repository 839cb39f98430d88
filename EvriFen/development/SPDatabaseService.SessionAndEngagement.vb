' Calls a remote SOAP database service from the client side, offering most operations as a
' blocking call, a Begin/End pair and an event-based Async call, all of which send an operation
' name and an ordered argument array through the base SoapHttpClientProtocol. The blocking and End
' forms take the first element of the reply array and cast it to the declared return type. The
' Async form passes a completion delegate to InvokeAsync; the private handler it points at wraps
' the base InvokeCompletedEventArgs in an operation-specific args object and raises the matching
' Completed event. Every Async path shown creates its delegate lazily, so one delegate instance is
' reused across calls. Callers must pair each Begin with an End on the same IAsyncResult, and
' overlapping Async calls need distinct userState values. Option Strict Off allows implicit
' narrowing and late binding, though every conversion here is written out with CType.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace development
    
    Partial Public Class SPDatabaseService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Overloads Sub GetParameter_By_ParameterIDAsync(ByVal parameterID As Integer)
            ' Passing Nothing as userState means two overlapping calls through this short overload
            ' share the same state key, and the base class refuses to start the second while the
            ' first is still pending.
            Me.GetParameter_By_ParameterIDAsync(parameterID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetParameter_By_ParameterIDAsync(ByVal parameterID As Integer, ByVal userState As Object)
            ' The delegate field is filled only on first use, so later calls reuse the same
            ' instance instead of allocating a new one each time.
            If (Me.GetParameter_By_ParameterIDOperationCompleted Is Nothing) Then
                Me.GetParameter_By_ParameterIDOperationCompleted = AddressOf Me.OnGetParameter_By_ParameterIDOperationCompleted
            End If
            ' InvokeAsync returns at once; the reply is delivered later through the stored
            ' delegate on the synchronization context current at this call, for example the UI
            ' thread of a forms client.
            Me.InvokeAsync("GetParameter_By_ParameterID", New Object() {parameterID}, Me.GetParameter_By_ParameterIDOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the asynchronous GetParameter_By_ParameterID call finishes, whether it
        ''' succeeded, failed or was cancelled.
        ''' </summary>
        Private Sub OnGetParameter_By_ParameterIDOperationCompleted(ByVal arg As Object)
            ' With no handler attached the hidden event field is Nothing, so no args object is
            ' built and the result is simply dropped.
            If (Not (Me.GetParameter_By_ParameterIDCompletedEvent) Is Nothing) Then
                ' The base class always passes an InvokeCompletedEventArgs here, so this cast only
                ' narrows the Object parameter.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' When the call failed or was cancelled, Results may be Nothing and the failure
                ' travels in Error and Cancelled, so subscribers must check those before reading a
                ' result.
                RaiseEvent GetParameter_By_ParameterIDCompleted(Me, New GetParameter_By_ParameterIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetFuncMater_Name", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFuncMater_Name(ByVal funcName As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Invoke blocks until the reply arrives and sends the array items in order as the
            ' wrapped request elements, so the array must list the arguments in the same order as
            ' this method's parameters.
            Dim results() As Object = Me.Invoke("GetFuncMater_Name", New Object() {funcName})
            ' The wrapped reply holds the return value first; the byte array comes back already
            ' decoded from its base64 text.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Function BeginGetFuncMater_Name(ByVal funcName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the same call without blocking; the returned IAsyncResult is what
            ' EndGetFuncMater_Name needs to collect the answer.
            Return Me.BeginInvoke("GetFuncMater_Name", New Object() {funcName}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetFuncMater_Name(ByVal asyncResult As System.IAsyncResult) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' EndInvoke waits if the call is still running and rethrows any error it raised, so
            ' failures surface here rather than at the Begin call.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetFuncMater_NameAsync(ByVal funcName As String)
            ' Delegates to the full overload with no userState, so only one such call can be
            ' pending at a time through this overload.
            Me.GetFuncMater_NameAsync(funcName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetFuncMater_NameAsync(ByVal funcName As String, ByVal userState As Object)
            ' Same lazy creation as the other Async methods; the field is tied to this one
            ' operation only.
            If (Me.GetFuncMater_NameOperationCompleted Is Nothing) Then
                Me.GetFuncMater_NameOperationCompleted = AddressOf Me.OnGetFuncMater_NameOperationCompleted
            End If
            ' The userState given here is returned unchanged in the Completed event, letting a
            ' caller tell apart several outstanding GetFuncMater_Name requests.
            Me.InvokeAsync("GetFuncMater_Name", New Object() {funcName}, Me.GetFuncMater_NameOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetFuncMater_NameOperationCompleted(ByVal arg As Object)
            ' Skips building event args when nothing is subscribed to GetFuncMater_NameCompleted.
            If (Not (Me.GetFuncMater_NameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Copies the four parts of the base args into the operation's own args type, which
                ' is what subscribers receive.
                RaiseEvent GetFuncMater_NameCompleted(Me, New GetFuncMater_NameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/PopulateEngDataForPro", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PopulateEngDataForPro(ByVal strGuid As String, ByVal intEngagementId As Integer) As System.Data.DataSet
            ' This operation sends strGuid before intEngagementId, unlike several calls below that
            ' put the engagement id first; the array order has to follow this signature.
            Dim results() As Object = Me.Invoke("PopulateEngDataForPro", New Object() {strGuid, intEngagementId})
            ' The reply is deserialized into a DataSet; a null reply element gives Nothing, which
            ' CType passes through unchanged.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Function BeginPopulateEngDataForPro(ByVal strGuid As String, ByVal intEngagementId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The array here must match the one in PopulateEngDataForPro, since both go to the
            ' same remote operation.
            Return Me.BeginInvoke("PopulateEngDataForPro", New Object() {strGuid, intEngagementId}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndPopulateEngDataForPro(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Returns the same DataSet the blocking form would have returned, once the call
            ' started by BeginPopulateEngDataForPro is done.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub PopulateEngDataForProAsync(ByVal strGuid As String, ByVal intEngagementId As Integer)
            ' Short form of the Async call with no userState.
            Me.PopulateEngDataForProAsync(strGuid, intEngagementId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PopulateEngDataForProAsync(ByVal strGuid As String, ByVal intEngagementId As Integer, ByVal userState As Object)
            ' Reuses one completion delegate for every PopulateEngDataForPro request made on this
            ' instance.
            If (Me.PopulateEngDataForProOperationCompleted Is Nothing) Then
                Me.PopulateEngDataForProOperationCompleted = AddressOf Me.OnPopulateEngDataForProOperationCompleted
            End If
            ' Returns without waiting; the DataSet arrives through PopulateEngDataForProCompleted.
            Me.InvokeAsync("PopulateEngDataForPro", New Object() {strGuid, intEngagementId}, Me.PopulateEngDataForProOperationCompleted, userState)
        End Sub
        
        Private Sub OnPopulateEngDataForProOperationCompleted(ByVal arg As Object)
            ' Only raises the event when at least one handler is attached.
            If (Not (Me.PopulateEngDataForProCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers read the DataSet from these args after checking Error and Cancelled.
                RaiseEvent PopulateEngDataForProCompleted(Me, New PopulateEngDataForProCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/SaveEngagement", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveEngagement(ByVal strguid As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal arrbyteEngagement() As Byte, ByVal blnCustomEngagement As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Both byte arrays travel as base64 text, which grows them by a third: a 3-byte array
            ' is sent as 4 characters, and a 1000-byte array as 1336 characters (334 groups of 4).
            Dim results() As Object = Me.Invoke("SaveEngagement", New Object() {strguid, arrbyteEngagement, blnCustomEngagement})
            ' The returned bytes are decoded from base64 back to a byte array before this cast.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Function BeginSaveEngagement(ByVal strguid As String, ByVal arrbyteEngagement() As Byte, ByVal blnCustomEngagement As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Takes the same three arguments in the same order as SaveEngagement, plus the
            ' callback and state used by the async pattern.
            Return Me.BeginInvoke("SaveEngagement", New Object() {strguid, arrbyteEngagement, blnCustomEngagement}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSaveEngagement(ByVal asyncResult As System.IAsyncResult) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Must receive the IAsyncResult from BeginSaveEngagement; one from another operation
            ' would leave a reply of a different type in results(0).
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub SaveEngagementAsync(ByVal strguid As String, ByVal arrbyteEngagement() As Byte, ByVal blnCustomEngagement As Boolean)
            ' Forwards with a Nothing userState, so overlapping saves through this overload
            ' conflict with each other.
            Me.SaveEngagementAsync(strguid, arrbyteEngagement, blnCustomEngagement, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveEngagementAsync(ByVal strguid As String, ByVal arrbyteEngagement() As Byte, ByVal blnCustomEngagement As Boolean, ByVal userState As Object)
            ' Creates the completion delegate on the first asynchronous save only.
            If (Me.SaveEngagementOperationCompleted Is Nothing) Then
                Me.SaveEngagementOperationCompleted = AddressOf Me.OnSaveEngagementOperationCompleted
            End If
            ' The byte array is referenced by the argument array until the request is serialized,
            ' so changing it before the call completes can change what is sent.
            Me.InvokeAsync("SaveEngagement", New Object() {strguid, arrbyteEngagement, blnCustomEngagement}, Me.SaveEngagementOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveEngagementOperationCompleted(ByVal arg As Object)
            ' Raises SaveEngagementCompleted only when someone listens to it.
            If (Not (Me.SaveEngagementCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The args carry the returned bytes, or an error or cancellation flag instead.
                RaiseEvent SaveEngagementCompleted(Me, New SaveEngagementCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/CheckAuthentication", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckAuthentication(ByVal strGuid As String, ByVal intEngID As Integer, ByVal intDomainId As Integer, ByVal strFromServiceCenter As String, ByVal intUserID As Integer) As Boolean
            ' All five arguments are sent in the order shown; the service answers with a single
            ' boolean element.
            Dim results() As Object = Me.Invoke("CheckAuthentication", New Object() {strGuid, intEngID, intDomainId, strFromServiceCenter, intUserID})
            ' CType turns a Nothing result into False, so an empty reply reads as a failed check
            ' rather than an exception.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginCheckAuthentication(ByVal strGuid As String, ByVal intEngID As Integer, ByVal intDomainId As Integer, ByVal strFromServiceCenter As String, ByVal intUserID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the five-argument check without blocking the caller.
            Return Me.BeginInvoke("CheckAuthentication", New Object() {strGuid, intEngID, intDomainId, strFromServiceCenter, intUserID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndCheckAuthentication(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Rethrows any fault from the remote check; otherwise yields the same boolean as the
            ' blocking form.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckAuthenticationAsync(ByVal strGuid As String, ByVal intEngID As Integer, ByVal intDomainId As Integer, ByVal strFromServiceCenter As String, ByVal intUserID As Integer)
            ' Short overload with a Nothing userState.
            Me.CheckAuthenticationAsync(strGuid, intEngID, intDomainId, strFromServiceCenter, intUserID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckAuthenticationAsync(ByVal strGuid As String, ByVal intEngID As Integer, ByVal intDomainId As Integer, ByVal strFromServiceCenter As String, ByVal intUserID As Integer, ByVal userState As Object)
            ' The handler delegate is shared by all CheckAuthentication async calls on this
            ' instance.
            If (Me.CheckAuthenticationOperationCompleted Is Nothing) Then
                Me.CheckAuthenticationOperationCompleted = AddressOf Me.OnCheckAuthenticationOperationCompleted
            End If
            ' The boolean outcome is delivered later through CheckAuthenticationCompleted, not
            ' returned here.
            Me.InvokeAsync("CheckAuthentication", New Object() {strGuid, intEngID, intDomainId, strFromServiceCenter, intUserID}, Me.CheckAuthenticationOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckAuthenticationOperationCompleted(ByVal arg As Object)
            ' No args object is created unless a handler is attached.
            If (Not (Me.CheckAuthenticationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers should test Error before reading the boolean result, since Results may
                ' be Nothing after a failure.
                RaiseEvent CheckAuthenticationCompleted(Me, New CheckAuthenticationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/IsPortingdone", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsPortingdone(ByVal intEngID As Integer, ByVal strGuid As String) As Integer
            ' The engagement id is an Integer here, whereas GetNewLS and the calls after it send a
            ' Long; the two travel as different XML integer types.
            Dim results() As Object = Me.Invoke("IsPortingdone", New Object() {intEngID, strGuid})
            ' A Nothing reply converts to 0 under CType, which callers cannot tell apart from a
            ' real 0 answer.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginIsPortingdone(ByVal intEngID As Integer, ByVal strGuid As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Arguments go in the order intEngID, strGuid, matching IsPortingdone.
            Return Me.BeginInvoke("IsPortingdone", New Object() {intEngID, strGuid}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndIsPortingdone(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Collects the integer result of the call begun by BeginIsPortingdone.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub IsPortingdoneAsync(ByVal intEngID As Integer, ByVal strGuid As String)
            ' No userState, so only one call through this overload may be pending at a time.
            Me.IsPortingdoneAsync(intEngID, strGuid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub IsPortingdoneAsync(ByVal intEngID As Integer, ByVal strGuid As String, ByVal userState As Object)
            ' Lazily sets the completion delegate for IsPortingdone.
            If (Me.IsPortingdoneOperationCompleted Is Nothing) Then
                Me.IsPortingdoneOperationCompleted = AddressOf Me.OnIsPortingdoneOperationCompleted
            End If
            ' Does not wait; the integer comes back through IsPortingdoneCompleted.
            Me.InvokeAsync("IsPortingdone", New Object() {intEngID, strGuid}, Me.IsPortingdoneOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsPortingdoneOperationCompleted(ByVal arg As Object)
            ' Skips the event when no subscriber is attached.
            If (Not (Me.IsPortingdoneCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the base results so subscribers get an IsPortingdone-specific args object.
                RaiseEvent IsPortingdoneCompleted(Me, New IsPortingdoneCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetNewLS", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetNewLS(ByVal intEngID As Long, ByVal strGuid As String) As Boolean
            ' intEngID is a Long here, so ids above Integer.MaxValue (2147483647) can be passed to
            ' this operation but not to IsPortingdone.
            Dim results() As Object = Me.Invoke("GetNewLS", New Object() {intEngID, strGuid})
            ' As with CheckAuthentication, a Nothing reply becomes False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginGetNewLS(ByVal intEngID As Long, ByVal strGuid As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same argument order as GetNewLS: engagement id first, then strGuid.
            Return Me.BeginInvoke("GetNewLS", New Object() {intEngID, strGuid}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetNewLS(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Rethrows any remote error; otherwise returns the boolean.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetNewLSAsync(ByVal intEngID As Long, ByVal strGuid As String)
            ' Forwards with no userState.
            Me.GetNewLSAsync(intEngID, strGuid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetNewLSAsync(ByVal intEngID As Long, ByVal strGuid As String, ByVal userState As Object)
            ' Creates the GetNewLS completion delegate once and keeps it.
            If (Me.GetNewLSOperationCompleted Is Nothing) Then
                Me.GetNewLSOperationCompleted = AddressOf Me.OnGetNewLSOperationCompleted
            End If
            ' The result is delivered later through GetNewLSCompleted.
            Me.InvokeAsync("GetNewLS", New Object() {intEngID, strGuid}, Me.GetNewLSOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetNewLSOperationCompleted(ByVal arg As Object)
            ' Builds event args only when a handler is attached.
            If (Not (Me.GetNewLSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers read Error and Cancelled first, then the boolean result.
                RaiseEvent GetNewLSCompleted(Me, New GetNewLSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetUltraClient", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUltraClient(ByVal intEngID As Long, ByVal strGuid As String) As String
            ' The reply is a string; an absent or nil element yields Nothing, so callers should
            ' test for Nothing as well as for an empty string.
            Dim results() As Object = Me.Invoke("GetUltraClient", New Object() {intEngID, strGuid})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginGetUltraClient(ByVal intEngID As Long, ByVal strGuid As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts GetUltraClient without blocking; pair it with EndGetUltraClient.
            Return Me.BeginInvoke("GetUltraClient", New Object() {intEngID, strGuid}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetUltraClient(ByVal asyncResult As System.IAsyncResult) As String
            ' Waits for and returns the string from the matching Begin call, rethrowing any remote
            ' fault.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetUltraClientAsync(ByVal intEngID As Long, ByVal strGuid As String)
            ' Short form with a Nothing userState.
            Me.GetUltraClientAsync(intEngID, strGuid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetUltraClientAsync(ByVal intEngID As Long, ByVal strGuid As String, ByVal userState As Object)
            ' Reuses one completion delegate for every GetUltraClient async call.
            If (Me.GetUltraClientOperationCompleted Is Nothing) Then
                Me.GetUltraClientOperationCompleted = AddressOf Me.OnGetUltraClientOperationCompleted
            End If
            ' Returns immediately; the string arrives through GetUltraClientCompleted.
            Me.InvokeAsync("GetUltraClient", New Object() {intEngID, strGuid}, Me.GetUltraClientOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUltraClientOperationCompleted(ByVal arg As Object)
            ' No event is raised when nobody subscribes.
            If (Not (Me.GetUltraClientCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the string result, error and cancellation state on to subscribers.
                RaiseEvent GetUltraClientCompleted(Me, New GetUltraClientCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/IsDRABEVODomain", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsDRABEVODomain(ByVal intEngID As Long, ByVal strGuid As String) As String
            ' Despite the boolean-style name, the declared return type is String, so callers
            ' compare the returned text rather than test a flag.
            Dim results() As Object = Me.Invoke("IsDRABEVODomain", New Object() {intEngID, strGuid})
            ' Nothing passes through CType unchanged for a String result.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginIsDRABEVODomain(ByVal intEngID As Long, ByVal strGuid As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same ordered arguments as the blocking IsDRABEVODomain.
            Return Me.BeginInvoke("IsDRABEVODomain", New Object() {intEngID, strGuid}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndIsDRABEVODomain(ByVal asyncResult As System.IAsyncResult) As String
            ' Returns the string once the call started by BeginIsDRABEVODomain completes.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub IsDRABEVODomainAsync(ByVal intEngID As Long, ByVal strGuid As String)
            ' Forwards with no userState.
            Me.IsDRABEVODomainAsync(intEngID, strGuid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub IsDRABEVODomainAsync(ByVal intEngID As Long, ByVal strGuid As String, ByVal userState As Object)
            ' Lazily creates the IsDRABEVODomain completion delegate.
            If (Me.IsDRABEVODomainOperationCompleted Is Nothing) Then
                Me.IsDRABEVODomainOperationCompleted = AddressOf Me.OnIsDRABEVODomainOperationCompleted
            End If
            ' The result arrives later through IsDRABEVODomainCompleted.
            Me.InvokeAsync("IsDRABEVODomain", New Object() {intEngID, strGuid}, Me.IsDRABEVODomainOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsDRABEVODomainOperationCompleted(ByVal arg As Object)
            ' Skips building event args with no subscriber attached.
            If (Not (Me.IsDRABEVODomainCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers receive the string result or the error and cancellation state.
                RaiseEvent IsDRABEVODomainCompleted(Me, New IsDRABEVODomainCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetUltraZpxValue", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUltraZpxValue(ByVal intEngID As Long, ByVal strGuid As String) As Integer
            ' Takes a Long id but returns an Integer; a Nothing reply would convert to 0.
            Dim results() As Object = Me.Invoke("GetUltraZpxValue", New Object() {intEngID, strGuid})
            ' CType to Integer from Nothing gives 0, the same as a genuine zero.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginGetUltraZpxValue(ByVal intEngID As Long, ByVal strGuid As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Argument order matches GetUltraZpxValue: id, then strGuid.
            Return Me.BeginInvoke("GetUltraZpxValue", New Object() {intEngID, strGuid}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetUltraZpxValue(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Rethrows any remote fault, otherwise returns the integer.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetUltraZpxValueAsync(ByVal intEngID As Long, ByVal strGuid As String)
            ' Short form of the Async call with no userState.
            Me.GetUltraZpxValueAsync(intEngID, strGuid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetUltraZpxValueAsync(ByVal intEngID As Long, ByVal strGuid As String, ByVal userState As Object)
            ' Creates the GetUltraZpxValue completion delegate only on first use.
            If (Me.GetUltraZpxValueOperationCompleted Is Nothing) Then
                Me.GetUltraZpxValueOperationCompleted = AddressOf Me.OnGetUltraZpxValueOperationCompleted
            End If
            ' Does not block; the integer comes back through GetUltraZpxValueCompleted.
            Me.InvokeAsync("GetUltraZpxValue", New Object() {intEngID, strGuid}, Me.GetUltraZpxValueOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUltraZpxValueOperationCompleted(ByVal arg As Object)
            ' Only raises the event when a handler is attached.
            If (Not (Me.GetUltraZpxValueCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the base results in a GetUltraZpxValue-specific args object.
                RaiseEvent GetUltraZpxValueCompleted(Me, New GetUltraZpxValueCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/CheckLockedBy", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckLockedBy(ByVal intEngID As Long, ByVal UserId As Integer, ByVal strGuid As String) As String
            ' Three arguments, sent in the order intEngID, UserId, strGuid; the string reply is
            ' returned as is and may be Nothing.
            Dim results() As Object = Me.Invoke("CheckLockedBy", New Object() {intEngID, UserId, strGuid})
            ' A Nothing reply is passed through unchanged, so callers should check for it before
            ' using the string.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginCheckLockedBy(ByVal intEngID As Long, ByVal UserId As Integer, ByVal strGuid As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Must list the same three arguments, in the same order, as CheckLockedBy.
            Return Me.BeginInvoke("CheckLockedBy", New Object() {intEngID, UserId, strGuid}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndCheckLockedBy(ByVal asyncResult As System.IAsyncResult) As String
            ' Collects the string from the matching BeginCheckLockedBy call and rethrows any
            ' remote fault.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckLockedByAsync(ByVal intEngID As Long, ByVal UserId As Integer, ByVal strGuid As String)
            ' Forwards with a Nothing userState, so overlapping calls through this overload
            ' conflict.
            Me.CheckLockedByAsync(intEngID, UserId, strGuid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckLockedByAsync(ByVal intEngID As Long, ByVal UserId As Integer, ByVal strGuid As String, ByVal userState As Object)
            ' The completion delegate is created once and shared by all CheckLockedBy async calls
            ' on this instance.
            If (Me.CheckLockedByOperationCompleted Is Nothing) Then
                Me.CheckLockedByOperationCompleted = AddressOf Me.OnCheckLockedByOperationCompleted
            End If
            ' Returns at once; the string result is handed back through the stored delegate after
            ' the call completes.
            Me.InvokeAsync("CheckLockedBy", New Object() {intEngID, UserId, strGuid}, Me.CheckLockedByOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
