' Wraps a set of remote SOAP operations so that each can be run as a blocking call, as a Begin/End
' pair, or as an Async call that reports back through a Completed event. Every path packs the
' arguments into an object array in parameter order, passes it with the operation name to the
' inherited protocol methods, and reads the result from the first slot of the returned array. The
' Async path keeps one lazily created completion callback per operation on the instance, and
' raises that operation's event only when a handler is attached. Report and state lookups come
' back as DataSets, the save and state calls return untyped values, and two calls return byte
' arrays sent as base64 text.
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
        Public Overloads Sub GetDataAtReportLoadScreenAsync(ByVal strguid As String)
            ' Passing Nothing as the user state means this call carries no token, so
            ' CancelAsync(userState) cannot single it out, and its Completed event arrives with a
            ' UserState of Nothing.
            Me.GetDataAtReportLoadScreenAsync(strguid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDataAtReportLoadScreenAsync(ByVal strguid As String, ByVal userState As Object)
            ' The completion delegate is created on the first Async call and reused by every later
            ' call of this operation on the same instance, so repeated calls do not allocate a new
            ' callback.
            If (Me.GetDataAtReportLoadScreenOperationCompleted Is Nothing) Then
                Me.GetDataAtReportLoadScreenOperationCompleted = AddressOf Me.OnGetDataAtReportLoadScreenOperationCompleted
            End If
            ' InvokeAsync returns at once. When the reply arrives, the protocol calls the stored
            ' delegate with an InvokeCompletedEventArgs, posted through the async operation
            ' captured here, so in a UI app the handler runs on the thread that started the call.
            Me.InvokeAsync("GetDataAtReportLoadScreen", New Object() {strguid}, Me.GetDataAtReportLoadScreenOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the protocol's generic completion arguments into the event arguments for this
        ''' operation; this is the only place in the file where GetDataAtReportLoadScreenCompleted
        ''' is raised.
        ''' </summary>
        Private Sub OnGetDataAtReportLoadScreenOperationCompleted(ByVal arg As Object)
            ' The name ending in Event is the hidden delegate field Visual Basic creates for the
            ' event. When no handler is attached, this check skips the cast and the allocation, so
            ' the call ends silently and any server error is dropped.
            If (Not (Me.GetDataAtReportLoadScreenCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands its callback an InvokeCompletedEventArgs, so this cast matches
                ' what the protocol supplies through the Object parameter.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error and Cancelled are forwarded unchanged. A handler should check
                ' Error and Cancelled first, because Results holds no server reply when the call
                ' failed or was cancelled.
                RaiseEvent GetDataAtReportLoadScreenCompleted(Me, New GetDataAtReportLoadScreenCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetRatingReport", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRatingReport(ByVal strguid As String, ByVal intTaxYear As Integer, ByVal intCategoryID As Integer) As System.Data.DataSet
            ' Invoke blocks until the reply arrives. It looks up this method's SOAP attribute by
            ' the name string and serializes the values by position under this method's parameter
            ' names inside one wrapper element. For example, GetRatingReport(g, y, 12) sends
            ' strguid=g, intTaxYear=y and intCategoryID=12. A server fault is thrown here as a
            ' SoapException.
            Dim results() As Object = Me.Invoke("GetRatingReport", New Object() {strguid, intTaxYear, intCategoryID})
            ' Slot 0 of the results holds the return value. A reply that deserializes to something
            ' other than a DataSet raises InvalidCastException here, while a Nothing result passes
            ' through the cast as Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Function BeginGetRatingReport(ByVal strguid As String, ByVal intTaxYear As Integer, ByVal intCategoryID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the same request without blocking. The returned IAsyncResult must later be
            ' passed to EndGetRatingReport, and callback, if given, runs once the reply is in.
            Return Me.BeginInvoke("GetRatingReport", New Object() {strguid, intTaxYear, intCategoryID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetRatingReport(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' EndInvoke waits if the reply has not arrived yet and rethrows any error from the
            ' call, so errors on the Begin/End path surface here rather than in
            ' BeginGetRatingReport.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same unpacking as the blocking form: slot 0 is the return value, cast to a DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetRatingReportAsync(ByVal strguid As String, ByVal intTaxYear As Integer, ByVal intCategoryID As Integer)
            ' Forwards with a Nothing user state, as each short Async overload in this class does.
            Me.GetRatingReportAsync(strguid, intTaxYear, intCategoryID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetRatingReportAsync(ByVal strguid As String, ByVal intTaxYear As Integer, ByVal intCategoryID As Integer, ByVal userState As Object)
            ' Checking for Nothing first keeps a single completion delegate per instance for this
            ' operation.
            If (Me.GetRatingReportOperationCompleted Is Nothing) Then
                Me.GetRatingReportOperationCompleted = AddressOf Me.OnGetRatingReportOperationCompleted
            End If
            ' This array must keep the same order as the ones in GetRatingReport and
            ' BeginGetRatingReport, because all three paths serialize by position against the same
            ' parameter list.
            Me.InvokeAsync("GetRatingReport", New Object() {strguid, intTaxYear, intCategoryID}, Me.GetRatingReportOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetRatingReportOperationCompleted(ByVal arg As Object)
            ' Without a subscriber, the reply is discarded, including any Error.
            If (Not (Me.GetRatingReportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event arguments receive the raw results array, whose slot 0 holds the
                ' returned DataSet.
                RaiseEvent GetRatingReportCompleted(Me, New GetRatingReportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetStates", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetStates(ByVal strguid As String, ByVal intEngagementID As Integer) As System.Data.DataSet
            ' Two values are sent, strguid and then intEngagementID, each under its own element
            ' name.
            Dim results() As Object = Me.Invoke("GetStates", New Object() {strguid, intEngagementID})
            ' The DataSet is rebuilt locally from the XML of the reply, so changes a caller makes
            ' to it affect only this copy until they are sent back through a save call.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Function BeginGetStates(ByVal strguid As String, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same array as GetStates; the IAsyncResult it returns ties this request to one later
            ' EndGetStates call.
            Return Me.BeginInvoke("GetStates", New Object() {strguid, intEngagementID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetStates(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Waits for the request started by BeginGetStates and rethrows its error, if any,
            ' before the cast.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetStatesAsync(ByVal strguid As String, ByVal intEngagementID As Integer)
            ' Short form with no user state, so concurrent GetStates calls started this way cannot
            ' be told apart in the Completed handler.
            Me.GetStatesAsync(strguid, intEngagementID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetStatesAsync(ByVal strguid As String, ByVal intEngagementID As Integer, ByVal userState As Object)
            ' Lazy creation of the shared callback, as in the other Async methods.
            If (Me.GetStatesOperationCompleted Is Nothing) Then
                Me.GetStatesOperationCompleted = AddressOf Me.OnGetStatesOperationCompleted
            End If
            ' The userState passed here travels unchanged to the UserState of the Completed event,
            ' so it can identify which request finished.
            Me.InvokeAsync("GetStates", New Object() {strguid, intEngagementID}, Me.GetStatesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetStatesOperationCompleted(ByVal arg As Object)
            ' The reply is raised as an event only when a handler is attached.
            If (Not (Me.GetStatesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Slot 0 of Results holds the DataSet returned by the server.
                RaiseEvent GetStatesCompleted(Me, New GetStatesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/SetStates", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetStates(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal strStates As String) As Object
            ' strStates is sent as a single string, so any list of states must already be joined
            ' by the caller into the form the server reads.
            Dim results() As Object = Me.Invoke("SetStates", New Object() {strGuid, intEngagementID, strStates})
            ' The return is untyped, so callers must cast or test it themselves, and a reply with
            ' no value gives Nothing.
            Return results(0)
        End Function
        
        '''<remarks/>
        Public Function BeginSetStates(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal strStates As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Arguments go in the same order as SetStates, with strGuid, intEngagementID and
            ' strStates filling slots 0 to 2.
            Return Me.BeginInvoke("SetStates", New Object() {strGuid, intEngagementID, strStates}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSetStates(ByVal asyncResult As System.IAsyncResult) As Object
            ' With Option Strict Off, this Object result can be assigned to a typed variable
            ' without an explicit cast; the conversion then happens at run time and fails there if
            ' the types do not match.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return results(0)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SetStatesAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal strStates As String)
            ' Forwards with no user state.
            Me.SetStatesAsync(strGuid, intEngagementID, strStates, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetStatesAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal strStates As String, ByVal userState As Object)
            ' One completion delegate per instance serves every SetStatesAsync call.
            If (Me.SetStatesOperationCompleted Is Nothing) Then
                Me.SetStatesOperationCompleted = AddressOf Me.OnSetStatesOperationCompleted
            End If
            ' The three values follow the parameter order of SetStates, so both paths send the
            ' same elements.
            Me.InvokeAsync("SetStates", New Object() {strGuid, intEngagementID, strStates}, Me.SetStatesOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetStatesOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetStatesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The untyped return value arrives in slot 0 of the forwarded Results.
                RaiseEvent SetStatesCompleted(Me, New SetStatesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/SendForOCR", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendForOCR(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal strEngPageIDForOCR As String, ByVal strEngPageIDNotForOCR As String) As Object
            ' The two page ID strings are sent as separate elements, with strEngPageIDForOCR
            ' before strEngPageIDNotForOCR. Swapping them in this array would send each value
            ' under the other's name without any error.
            Dim results() As Object = Me.Invoke("SendForOCR", New Object() {strGuid, intEngagementID, strEngPageIDForOCR, strEngPageIDNotForOCR})
            ' The result is untyped, as with SetStates.
            Return results(0)
        End Function
        
        '''<remarks/>
        Public Function BeginSendForOCR(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal strEngPageIDForOCR As String, ByVal strEngPageIDNotForOCR As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The array must match SendForOCR slot for slot, because the same serializer is used
            ' on both paths.
            Return Me.BeginInvoke("SendForOCR", New Object() {strGuid, intEngagementID, strEngPageIDForOCR, strEngPageIDNotForOCR}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSendForOCR(ByVal asyncResult As System.IAsyncResult) As Object
            ' Any fault raised by the server for the request started in BeginSendForOCR is thrown
            ' here.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return results(0)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SendForOCRAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal strEngPageIDForOCR As String, ByVal strEngPageIDNotForOCR As String)
            ' The four values pass through unchanged; only the user state is filled in, as
            ' Nothing.
            Me.SendForOCRAsync(strGuid, intEngagementID, strEngPageIDForOCR, strEngPageIDNotForOCR, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendForOCRAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal strEngPageIDForOCR As String, ByVal strEngPageIDNotForOCR As String, ByVal userState As Object)
            ' The callback is created on the first call and then reused.
            If (Me.SendForOCROperationCompleted Is Nothing) Then
                Me.SendForOCROperationCompleted = AddressOf Me.OnSendForOCROperationCompleted
            End If
            ' For example, SendForOCRAsync(g, 7, a, b, s) sends four elements. When the reply
            ' arrives, OnSendForOCROperationCompleted runs with s as its UserState.
            Me.InvokeAsync("SendForOCR", New Object() {strGuid, intEngagementID, strEngPageIDForOCR, strEngPageIDNotForOCR}, Me.SendForOCROperationCompleted, userState)
        End Sub
        
        Private Sub OnSendForOCROperationCompleted(ByVal arg As Object)
            If (Not (Me.SendForOCRCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event fires only when a handler is attached; otherwise the reply and any
                ' Error are lost.
                RaiseEvent SendForOCRCompleted(Me, New SendForOCRCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/RecallWs", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RecallWs(ByVal strguid As String, ByVal intEng As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The return is declared as base64Binary, so the serializer decodes the reply text
            ' back into raw bytes before it reaches results(0).
            Dim results() As Object = Me.Invoke("RecallWs", New Object() {strguid, intEng})
            ' A Nothing reply passes the cast as Nothing, so callers should test for it before
            ' reading its length.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Function BeginRecallWs(ByVal strguid As String, ByVal intEng As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Sends the same two values as RecallWs, strguid and then intEng.
            Return Me.BeginInvoke("RecallWs", New Object() {strguid, intEng}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndRecallWs(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' The decoded byte array is taken from slot 0, as in the blocking form.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub RecallWsAsync(ByVal strguid As String, ByVal intEng As Integer)
            ' Short Async form with no user state.
            Me.RecallWsAsync(strguid, intEng, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RecallWsAsync(ByVal strguid As String, ByVal intEng As Integer, ByVal userState As Object)
            ' Lazy, once-per-instance creation of the RecallWs completion callback.
            If (Me.RecallWsOperationCompleted Is Nothing) Then
                Me.RecallWsOperationCompleted = AddressOf Me.OnRecallWsOperationCompleted
            End If
            ' Starts the call and returns at once; the bytes are delivered through
            ' RecallWsCompleted.
            Me.InvokeAsync("RecallWs", New Object() {strguid, intEng}, Me.RecallWsOperationCompleted, userState)
        End Sub
        
        Private Sub OnRecallWsOperationCompleted(ByVal arg As Object)
            If (Not (Me.RecallWsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results slot 0 holds the already decoded byte array.
                RaiseEvent RecallWsCompleted(Me, New RecallWsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/RecallSave", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RecallSave(ByVal strGuid As String, ByVal strRef As String, ByVal strDeo As String, ByVal intEngagementID As Integer) As Object
            ' Here strRef and strDeo come before intEngagementID, unlike most calls in this class,
            ' where the engagement ID is second. The array follows that order.
            Dim results() As Object = Me.Invoke("RecallSave", New Object() {strGuid, strRef, strDeo, intEngagementID})
            ' The result is untyped and is returned as received.
            Return results(0)
        End Function
        
        '''<remarks/>
        Public Function BeginRecallSave(ByVal strGuid As String, ByVal strRef As String, ByVal strDeo As String, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The argument order must match RecallSave, because both requests are built from the
            ' same parameter list.
            Return Me.BeginInvoke("RecallSave", New Object() {strGuid, strRef, strDeo, intEngagementID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndRecallSave(ByVal asyncResult As System.IAsyncResult) As Object
            ' Errors from the request started by BeginRecallSave are rethrown here.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return results(0)
        End Function
        
        '''<remarks/>
        Public Overloads Sub RecallSaveAsync(ByVal strGuid As String, ByVal strRef As String, ByVal strDeo As String, ByVal intEngagementID As Integer)
            ' Forwards the four values with no user state.
            Me.RecallSaveAsync(strGuid, strRef, strDeo, intEngagementID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RecallSaveAsync(ByVal strGuid As String, ByVal strRef As String, ByVal strDeo As String, ByVal intEngagementID As Integer, ByVal userState As Object)
            ' One shared completion delegate for RecallSave per instance.
            If (Me.RecallSaveOperationCompleted Is Nothing) Then
                Me.RecallSaveOperationCompleted = AddressOf Me.OnRecallSaveOperationCompleted
            End If
            ' The userState given here is returned in the Completed event and is the key
            ' CancelAsync uses to find this call.
            Me.InvokeAsync("RecallSave", New Object() {strGuid, strRef, strDeo, intEngagementID}, Me.RecallSaveOperationCompleted, userState)
        End Sub
        
        Private Sub OnRecallSaveOperationCompleted(ByVal arg As Object)
            If (Not (Me.RecallSaveCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The untyped result arrives in slot 0 of the forwarded Results.
                RaiseEvent RecallSaveCompleted(Me, New RecallSaveCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/WSEditNewFormSave", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WSEditNewFormSave(ByVal strguid As String, ByVal intEngagementID As Integer, ByVal intuserId As Integer, ByVal intTaxSoftwareID As Integer, ByVal intTreeID As Integer, ByVal intFormID As Integer, ByVal strFormIdentifierFormFieldID As String, ByVal strFormIdenGroupFieldID As String, ByVal strIdenProformadDataID As String, ByVal strFormIdentifierDescription As String, ByVal strFormIdentifierValue As String, ByVal strEngFormIdentifierFormFieldID As String, ByVal strMandatoryFormFieldID As String, ByVal strMandatoryGroupFieldID As String, ByVal strManProformadDataID As String, ByVal strMandatoryFieldDesc As String, ByVal strMandatoryFieldValue As String, ByVal strEngFormMandatoryFormFieldID As String, ByVal intTaxFormID As Integer) As Object
            ' Nineteen values go out in one wrapped request. Many neighbouring parameters are
            ' Strings, so a misordered entry still compiles and is sent under the wrong element
            ' name; the array must follow the parameter list item for item.
            Dim results() As Object = Me.Invoke("WSEditNewFormSave", New Object() {strguid, intEngagementID, intuserId, intTaxSoftwareID, intTreeID, intFormID, strFormIdentifierFormFieldID, strFormIdenGroupFieldID, strIdenProformadDataID, strFormIdentifierDescription, strFormIdentifierValue, strEngFormIdentifierFormFieldID, strMandatoryFormFieldID, strMandatoryGroupFieldID, strManProformadDataID, strMandatoryFieldDesc, strMandatoryFieldValue, strEngFormMandatoryFormFieldID, intTaxFormID})
            ' The result is untyped; callers cast it as needed.
            Return results(0)
        End Function
        
        '''<remarks/>
        Public Function BeginWSEditNewFormSave(ByVal strguid As String, ByVal intEngagementID As Integer, ByVal intuserId As Integer, ByVal intTaxSoftwareID As Integer, ByVal intTreeID As Integer, ByVal intFormID As Integer, ByVal strFormIdentifierFormFieldID As String, ByVal strFormIdenGroupFieldID As String, ByVal strIdenProformadDataID As String, ByVal strFormIdentifierDescription As String, ByVal strFormIdentifierValue As String, ByVal strEngFormIdentifierFormFieldID As String, ByVal strMandatoryFormFieldID As String, ByVal strMandatoryGroupFieldID As String, ByVal strManProformadDataID As String, ByVal strMandatoryFieldDesc As String, ByVal strMandatoryFieldValue As String, ByVal strEngFormMandatoryFormFieldID As String, ByVal intTaxFormID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' This array must be the same nineteen values in the same order as in
            ' WSEditNewFormSave.
            Return Me.BeginInvoke("WSEditNewFormSave", New Object() {strguid, intEngagementID, intuserId, intTaxSoftwareID, intTreeID, intFormID, strFormIdentifierFormFieldID, strFormIdenGroupFieldID, strIdenProformadDataID, strFormIdentifierDescription, strFormIdentifierValue, strEngFormIdentifierFormFieldID, strMandatoryFormFieldID, strMandatoryGroupFieldID, strManProformadDataID, strMandatoryFieldDesc, strMandatoryFieldValue, strEngFormMandatoryFormFieldID, intTaxFormID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndWSEditNewFormSave(ByVal asyncResult As System.IAsyncResult) As Object
            ' Waits for the reply and rethrows any fault raised for the matching Begin call.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return results(0)
        End Function
        
        '''<remarks/>
        Public Overloads Sub WSEditNewFormSaveAsync(ByVal strguid As String, ByVal intEngagementID As Integer, ByVal intuserId As Integer, ByVal intTaxSoftwareID As Integer, ByVal intTreeID As Integer, ByVal intFormID As Integer, ByVal strFormIdentifierFormFieldID As String, ByVal strFormIdenGroupFieldID As String, ByVal strIdenProformadDataID As String, ByVal strFormIdentifierDescription As String, ByVal strFormIdentifierValue As String, ByVal strEngFormIdentifierFormFieldID As String, ByVal strMandatoryFormFieldID As String, ByVal strMandatoryGroupFieldID As String, ByVal strManProformadDataID As String, ByVal strMandatoryFieldDesc As String, ByVal strMandatoryFieldValue As String, ByVal strEngFormMandatoryFormFieldID As String, ByVal intTaxFormID As Integer)
            ' Forwards all nineteen values unchanged and adds a Nothing user state.
            Me.WSEditNewFormSaveAsync(strguid, intEngagementID, intuserId, intTaxSoftwareID, intTreeID, intFormID, strFormIdentifierFormFieldID, strFormIdenGroupFieldID, strIdenProformadDataID, strFormIdentifierDescription, strFormIdentifierValue, strEngFormIdentifierFormFieldID, strMandatoryFormFieldID, strMandatoryGroupFieldID, strManProformadDataID, strMandatoryFieldDesc, strMandatoryFieldValue, strEngFormMandatoryFormFieldID, intTaxFormID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub WSEditNewFormSaveAsync(ByVal strguid As String, ByVal intEngagementID As Integer, ByVal intuserId As Integer, ByVal intTaxSoftwareID As Integer, ByVal intTreeID As Integer, ByVal intFormID As Integer, ByVal strFormIdentifierFormFieldID As String, ByVal strFormIdenGroupFieldID As String, ByVal strIdenProformadDataID As String, ByVal strFormIdentifierDescription As String, ByVal strFormIdentifierValue As String, ByVal strEngFormIdentifierFormFieldID As String, ByVal strMandatoryFormFieldID As String, ByVal strMandatoryGroupFieldID As String, ByVal strManProformadDataID As String, ByVal strMandatoryFieldDesc As String, ByVal strMandatoryFieldValue As String, ByVal strEngFormMandatoryFormFieldID As String, ByVal intTaxFormID As Integer, ByVal userState As Object)
            ' The completion callback is created on the first call and reused afterwards.
            If (Me.WSEditNewFormSaveOperationCompleted Is Nothing) Then
                Me.WSEditNewFormSaveOperationCompleted = AddressOf Me.OnWSEditNewFormSaveOperationCompleted
            End If
            ' This array must match the one in WSEditNewFormSave; a drift between the two would
            ' make the sync and Async paths send different data.
            Me.InvokeAsync("WSEditNewFormSave", New Object() {strguid, intEngagementID, intuserId, intTaxSoftwareID, intTreeID, intFormID, strFormIdentifierFormFieldID, strFormIdenGroupFieldID, strIdenProformadDataID, strFormIdentifierDescription, strFormIdentifierValue, strEngFormIdentifierFormFieldID, strMandatoryFormFieldID, strMandatoryGroupFieldID, strManProformadDataID, strMandatoryFieldDesc, strMandatoryFieldValue, strEngFormMandatoryFormFieldID, intTaxFormID}, Me.WSEditNewFormSaveOperationCompleted, userState)
        End Sub
        
        Private Sub OnWSEditNewFormSaveOperationCompleted(ByVal arg As Object)
            If (Not (Me.WSEditNewFormSaveCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The untyped reply arrives in slot 0 of the forwarded Results.
                RaiseEvent WSEditNewFormSaveCompleted(Me, New WSEditNewFormSaveCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/WSAddNewFormSave_1", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WSAddNewFormSave_1(ByVal strguid As String, ByVal intEngagementID As Integer, ByVal intuserId As Integer, ByVal intTaxSoftwareID As Integer, ByVal intAssociatedID As Integer, ByVal strFormIdentifierDescription As String, ByVal strFormIdentifierValue As String, ByVal strFormIdentifierFormFieldID As String, ByVal strFormIdenGroupFieldID As String, ByVal strIdenProformadDataID As String, ByVal strMandatoryFieldDesc As String, ByVal strMandatoryFieldValue As String, ByVal strMandatoryFormFieldID As String, ByVal strMandatoryGroupFieldID As String, ByVal strManProformadDataID As String, ByVal strEngPageID As String, ByVal intObjtype As Integer, ByVal intTaxFormID As Integer, ByVal intMaxTreeId As Integer, ByVal intParentTreeId As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Twenty values are sent. Their order differs from WSEditNewFormSave: here the
            ' description and value come before the field IDs, so values cannot be copied between
            ' the two arrays by position.
            Dim results() As Object = Me.Invoke("WSAddNewFormSave_1", New Object() {strguid, intEngagementID, intuserId, intTaxSoftwareID, intAssociatedID, strFormIdentifierDescription, strFormIdentifierValue, strFormIdentifierFormFieldID, strFormIdenGroupFieldID, strIdenProformadDataID, strMandatoryFieldDesc, strMandatoryFieldValue, strMandatoryFormFieldID, strMandatoryGroupFieldID, strManProformadDataID, strEngPageID, intObjtype, intTaxFormID, intMaxTreeId, intParentTreeId})
            ' The reply is declared as base64Binary and reaches the cast already decoded into
            ' bytes; a Nothing reply stays Nothing.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Function BeginWSAddNewFormSave_1(ByVal strguid As String, ByVal intEngagementID As Integer, ByVal intuserId As Integer, ByVal intTaxSoftwareID As Integer, ByVal intAssociatedID As Integer, ByVal strFormIdentifierDescription As String, ByVal strFormIdentifierValue As String, ByVal strFormIdentifierFormFieldID As String, ByVal strFormIdenGroupFieldID As String, ByVal strIdenProformadDataID As String, ByVal strMandatoryFieldDesc As String, ByVal strMandatoryFieldValue As String, ByVal strMandatoryFormFieldID As String, ByVal strMandatoryGroupFieldID As String, ByVal strManProformadDataID As String, ByVal strEngPageID As String, ByVal intObjtype As Integer, ByVal intTaxFormID As Integer, ByVal intMaxTreeId As Integer, ByVal intParentTreeId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The twenty values go in the same order as in WSAddNewFormSave_1, so both paths
            ' produce the same request.
            Return Me.BeginInvoke("WSAddNewFormSave_1", New Object() {strguid, intEngagementID, intuserId, intTaxSoftwareID, intAssociatedID, strFormIdentifierDescription, strFormIdentifierValue, strFormIdentifierFormFieldID, strFormIdenGroupFieldID, strIdenProformadDataID, strMandatoryFieldDesc, strMandatoryFieldValue, strMandatoryFormFieldID, strMandatoryGroupFieldID, strManProformadDataID, strEngPageID, intObjtype, intTaxFormID, intMaxTreeId, intParentTreeId}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndWSAddNewFormSave_1(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' EndInvoke completes the request started by BeginWSAddNewFormSave_1 and rethrows any
            ' fault from it.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
    End Class
    
End Namespace
