' Client-side proxy methods that call ten operations of a SOAP web service over HTTP. Each
' operation is offered as a blocking method, a Begin/End pair and two event-based Async overloads.
' Every variant packs its arguments into an object array in parameter order and passes it, with
' the operation name, to the inherited Invoke, BeginInvoke or InvokeAsync. Element 0 of the
' returned array is then cast to the declared return type. The Async overloads share one
' completion delegate per operation, created on first use and kept on the instance, and the
' matching On...OperationCompleted handler turns the base class's InvokeCompletedEventArgs into
' that operation's own Completed event. A Begin call must be ended with its End method on the same
' instance, using the IAsyncResult that Begin returned.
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
        
        ''' <summary>
        ''' The action URI and both namespaces must match what the service expects. With Literal use
        ''' and Wrapped style, the arguments travel inside one element named after the operation,
        ''' and each parameter name becomes a child element name, so renaming strGuid or
        ''' intEngagementID changes the message the server receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetChecklistDataSet", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetChecklistDataSet(ByVal strGuid As String, ByVal intEngagementID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Invoke finds this method's SOAP metadata by the name string, so the string must
            ' equal the method name exactly, and the array must follow the parameter order. The
            ' call blocks until the response arrives and throws, for example a SoapException, when
            ' the service returns a fault, so nothing is returned in that case.
            Dim results() As Object = Me.Invoke("GetChecklistDataSet", New Object() {strGuid, intEngagementID})
            ' Element 0 holds the return value. The base64Binary data type on the return makes the
            ' serializer decode the base64 text of the response into these bytes; CType only casts
            ' the object to Byte() and does not touch the content.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Starts the same request without blocking. The callback runs when the response is in, and
        ''' asyncState comes back on the returned IAsyncResult; failures do not surface here but in
        ''' EndGetChecklistDataSet.
        ''' </summary>
        Public Function BeginGetChecklistDataSet(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetChecklistDataSet", New Object() {strGuid, intEngagementID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Must receive the IAsyncResult that BeginGetChecklistDataSet returned on this same
        ''' instance. EndInvoke waits if the call has not finished, rethrows any fault, and element
        ''' 0 is then cast as in the blocking call.
        ''' </summary>
        Public Function EndGetChecklistDataSet(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState, so the completion event for this call cannot be told apart
        ''' by state from other calls started the same way.
        ''' </summary>
        Public Overloads Sub GetChecklistDataSetAsync(ByVal strGuid As String, ByVal intEngagementID As Integer)
            Me.GetChecklistDataSetAsync(strGuid, intEngagementID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Returns at once and delivers the result through the GetChecklistDataSetCompleted event,
        ''' raised through the synchronization context that was current when this method was called,
        ''' such as a UI thread.
        ''' </summary>
        Public Overloads Sub GetChecklistDataSetAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal userState As Object)
            ' The completion delegate is built only on the first call and reused afterwards, so
            ' every Async call for this operation goes through the same handler.
            If (Me.GetChecklistDataSetOperationCompleted Is Nothing) Then
                Me.GetChecklistDataSetOperationCompleted = AddressOf Me.OnGetChecklistDataSetOperationCompleted
            End If
            ' userState is handed to the base class and returned in the event arguments. Several
            ' calls pending at once each need a distinct non-null userState, because the base
            ' class rejects a second pending call that uses the same state.
            Me.InvokeAsync("GetChecklistDataSet", New Object() {strGuid, intEngagementID}, Me.GetChecklistDataSetOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the base class's completion object, typed as Object because the delegate
        ''' signature is fixed, and converts it into this operation's event.
        ''' </summary>
        Private Sub OnGetChecklistDataSetOperationCompleted(ByVal arg As Object)
            ' GetChecklistDataSetCompletedEvent is the backing field Visual Basic creates for the
            ' event. When no handler is attached it is Nothing, and the result is dropped without
            ' any error.
            If (Not (Me.GetChecklistDataSetCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands this delegate an InvokeCompletedEventArgs, which is what makes
                ' this cast hold.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied across unchanged. A server
                ' fault or transport failure arrives in Error rather than being thrown, so a
                ' handler learns of it only by inspecting Error and Cancelled.
                RaiseEvent GetChecklistDataSetCompleted(Me, New GetChecklistDataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same wiring as GetChecklistDataSet, but with intDomainID and intEngagementTypeID as
        ''' extra element names. The response is again base64 text decoded into bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetSPPolicyData", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSPPolicyData(ByVal strGuid As String, ByVal intDomainID As Integer, ByVal intEngagementTypeID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The order must stay strGuid, intDomainID, intEngagementTypeID. Swapping the two
            ' Integer values would still compile but would send each ID under the other's element.
            Dim results() As Object = Me.Invoke("GetSPPolicyData", New Object() {strGuid, intDomainID, intEngagementTypeID})
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' EndGetSPPolicyData gets none of these IDs back, so put them in asyncState if the
        ''' callback needs to know which request finished.
        ''' </summary>
        Public Function BeginGetSPPolicyData(ByVal strGuid As String, ByVal intDomainID As Integer, ByVal intEngagementTypeID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetSPPolicyData", New Object() {strGuid, intDomainID, intEngagementTypeID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' A fault raised by the service surfaces from this call, not from BeginGetSPPolicyData.
        ''' </summary>
        Public Function EndGetSPPolicyData(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Short overload that forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetSPPolicyDataAsync(ByVal strGuid As String, ByVal intDomainID As Integer, ByVal intEngagementTypeID As Integer)
            Me.GetSPPolicyDataAsync(strGuid, intDomainID, intEngagementTypeID, Nothing)
        End Sub
        
        ''' <summary>
        ''' GetSPPolicyDataOperationCompleted is set once per instance and then kept for every later
        ''' call of this overload.
        ''' </summary>
        Public Overloads Sub GetSPPolicyDataAsync(ByVal strGuid As String, ByVal intDomainID As Integer, ByVal intEngagementTypeID As Integer, ByVal userState As Object)
            If (Me.GetSPPolicyDataOperationCompleted Is Nothing) Then
                Me.GetSPPolicyDataOperationCompleted = AddressOf Me.OnGetSPPolicyDataOperationCompleted
            End If
            Me.InvokeAsync("GetSPPolicyData", New Object() {strGuid, intDomainID, intEngagementTypeID}, Me.GetSPPolicyDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetSPPolicyDataCompleted only when a handler is attached, passing the base
        ''' class's results, error, cancellation flag and user state.
        ''' </summary>
        Private Sub OnGetSPPolicyDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSPPolicyDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSPPolicyDataCompleted(Me, New GetSPPolicyDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' blnIsResubmit is sent as an xs:boolean element with that name; what the service does
        ''' with it is not decided on this side.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetSPPolicyDetails", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSPPolicyDetails(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal blnIsResubmit As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The Boolean is the third array element. The serializer maps values to elements by
            ' position, so the array order must follow the parameter list.
            Dim results() As Object = Me.Invoke("GetSPPolicyDetails", New Object() {strGuid, intEngagementID, blnIsResubmit})
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Takes the same three values as GetSPPolicyDetails, plus the callback and state of the
        ''' asynchronous pattern.
        ''' </summary>
        Public Function BeginGetSPPolicyDetails(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal blnIsResubmit As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetSPPolicyDetails", New Object() {strGuid, intEngagementID, blnIsResubmit}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the decoded bytes once the request ends, or throws the fault the service
        ''' reported.
        ''' </summary>
        Public Function EndGetSPPolicyDetails(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState, so this call shares no distinguishing state with
        ''' others.
        ''' </summary>
        Public Overloads Sub GetSPPolicyDetailsAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal blnIsResubmit As Boolean)
            Me.GetSPPolicyDetailsAsync(strGuid, intEngagementID, blnIsResubmit, Nothing)
        End Sub
        
        ''' <summary>
        ''' Every GetSPPolicyDetailsAsync call completes through
        ''' OnGetSPPolicyDetailsOperationCompleted by way of the shared delegate field.
        ''' </summary>
        Public Overloads Sub GetSPPolicyDetailsAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal blnIsResubmit As Boolean, ByVal userState As Object)
            If (Me.GetSPPolicyDetailsOperationCompleted Is Nothing) Then
                Me.GetSPPolicyDetailsOperationCompleted = AddressOf Me.OnGetSPPolicyDetailsOperationCompleted
            End If
            Me.InvokeAsync("GetSPPolicyDetails", New Object() {strGuid, intEngagementID, blnIsResubmit}, Me.GetSPPolicyDetailsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' A result that arrives with no handler attached is discarded here.
        ''' </summary>
        Private Sub OnGetSPPolicyDetailsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSPPolicyDetailsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSPPolicyDetailsCompleted(Me, New GetSPPolicyDetailsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike the fetch operations, this one sends a string array and gets back a Boolean.
        ''' arrQueries is serialized as one element holding a sequence of string items.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/SaveCheckListData", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveCheckListData(ByVal strGuid As String, ByVal arrQueries() As String, ByVal intEngagementID As Integer) As Boolean
            ' The whole array is one argument, the second of three, between strGuid and
            ' intEngagementID.
            Dim results() As Object = Me.Invoke("SaveCheckListData", New Object() {strGuid, arrQueries, intEngagementID})
            ' CType unboxes the Boolean the serializer read from the response. A fault throws
            ' instead of yielding False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The argument list holds the caller's own array object, not a copy, so its elements
        ''' should stay unchanged until EndSaveCheckListData returns.
        ''' </summary>
        Public Function BeginSaveCheckListData(ByVal strGuid As String, ByVal arrQueries() As String, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SaveCheckListData", New Object() {strGuid, arrQueries, intEngagementID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Gives back the service's Boolean once the request has finished, or rethrows the failure.
        ''' </summary>
        Public Function EndSaveCheckListData(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Short overload that forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub SaveCheckListDataAsync(ByVal strGuid As String, ByVal arrQueries() As String, ByVal intEngagementID As Integer)
            Me.SaveCheckListDataAsync(strGuid, arrQueries, intEngagementID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Results come through SaveCheckListDataCompleted. The array is again passed by reference
        ''' into the argument list.
        ''' </summary>
        Public Overloads Sub SaveCheckListDataAsync(ByVal strGuid As String, ByVal arrQueries() As String, ByVal intEngagementID As Integer, ByVal userState As Object)
            If (Me.SaveCheckListDataOperationCompleted Is Nothing) Then
                Me.SaveCheckListDataOperationCompleted = AddressOf Me.OnSaveCheckListDataOperationCompleted
            End If
            ' The operation name string must stay SaveCheckListData, spelled with the capital L
            ' used by the method, or Invoke cannot find its metadata.
            Me.InvokeAsync("SaveCheckListData", New Object() {strGuid, arrQueries, intEngagementID}, Me.SaveCheckListDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the base class's completion data in SaveCheckListDataCompletedEventArgs, but only
        ''' when a handler is attached.
        ''' </summary>
        Private Sub OnSaveCheckListDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveCheckListDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveCheckListDataCompleted(Me, New SaveCheckListDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' lngEngagementId is a Long and goes out as xs:long, unlike the Integer engagement IDs of
        ''' the checklist operations. A value such as 3000000000 fits here but exceeds the Integer
        ''' maximum of 2147483647 those operations take.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/PopulateEngagement", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PopulateEngagement(ByVal strGuid As String, ByVal lngEngagementId As Long, ByVal blnFDTData As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The argument array keeps the Long as it is; no narrowing happens on this side.
            Dim results() As Object = Me.Invoke("PopulateEngagement", New Object() {strGuid, lngEngagementId, blnFDTData})
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Same three values as PopulateEngagement, plus the callback and state for the
        ''' asynchronous pattern.
        ''' </summary>
        Public Function BeginPopulateEngagement(ByVal strGuid As String, ByVal lngEngagementId As Long, ByVal blnFDTData As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("PopulateEngagement", New Object() {strGuid, lngEngagementId, blnFDTData}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Casts element 0 to Byte() once EndInvoke has returned.
        ''' </summary>
        Public Function EndPopulateEngagement(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Short overload that forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub PopulateEngagementAsync(ByVal strGuid As String, ByVal lngEngagementId As Long, ByVal blnFDTData As Boolean)
            Me.PopulateEngagementAsync(strGuid, lngEngagementId, blnFDTData, Nothing)
        End Sub
        
        ''' <summary>
        ''' The completion delegate for this operation is created once and reused by every later
        ''' call.
        ''' </summary>
        Public Overloads Sub PopulateEngagementAsync(ByVal strGuid As String, ByVal lngEngagementId As Long, ByVal blnFDTData As Boolean, ByVal userState As Object)
            If (Me.PopulateEngagementOperationCompleted Is Nothing) Then
                Me.PopulateEngagementOperationCompleted = AddressOf Me.OnPopulateEngagementOperationCompleted
            End If
            Me.InvokeAsync("PopulateEngagement", New Object() {strGuid, lngEngagementId, blnFDTData}, Me.PopulateEngagementOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises PopulateEngagementCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OnPopulateEngagementOperationCompleted(ByVal arg As Object)
            If (Not (Me.PopulateEngagementCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PopulateEngagementCompleted(Me, New PopulateEngagementCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes only two arguments. The returned bytes are decoded from base64 like those of the
        ''' other fetch operations, and their layout is left to the caller.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/PopulatePages", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PopulatePages(ByVal strGuid As String, ByVal lngEngagementId As Long) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The array must hold strGuid, then lngEngagementId, to match the two parameters.
            Dim results() As Object = Me.Invoke("PopulatePages", New Object() {strGuid, lngEngagementId})
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' The IAsyncResult returned here is what EndPopulatePages requires.
        ''' </summary>
        Public Function BeginPopulatePages(ByVal strGuid As String, ByVal lngEngagementId As Long, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("PopulatePages", New Object() {strGuid, lngEngagementId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Throws here if the service reported a fault for this request.
        ''' </summary>
        Public Function EndPopulatePages(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Short overload that forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub PopulatePagesAsync(ByVal strGuid As String, ByVal lngEngagementId As Long)
            Me.PopulatePagesAsync(strGuid, lngEngagementId, Nothing)
        End Sub
        
        ''' <summary>
        ''' PopulatePagesOperationCompleted is filled on first use and shared by all
        ''' PopulatePagesAsync calls on this instance.
        ''' </summary>
        Public Overloads Sub PopulatePagesAsync(ByVal strGuid As String, ByVal lngEngagementId As Long, ByVal userState As Object)
            If (Me.PopulatePagesOperationCompleted Is Nothing) Then
                Me.PopulatePagesOperationCompleted = AddressOf Me.OnPopulatePagesOperationCompleted
            End If
            Me.InvokeAsync("PopulatePages", New Object() {strGuid, lngEngagementId}, Me.PopulatePagesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the base class's completion data into PopulatePagesCompletedEventArgs for
        ''' attached handlers.
        ''' </summary>
        Private Sub OnPopulatePagesOperationCompleted(ByVal arg As Object)
            If (Not (Me.PopulatePagesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PopulatePagesCompleted(Me, New PopulatePagesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same parameters and return type as PopulateEngagement, but with a different operation
        ''' name and action URI, so the service handles the two separately.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/PopulateSPELEngagement", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PopulateSPELEngagement(ByVal strGuid As String, ByVal lngEngagementId As Long, ByVal blnFDTData As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' If this name string were confused with PopulateEngagement, the other operation would
            ' run with identical arguments and nothing would fail at compile time.
            Dim results() As Object = Me.Invoke("PopulateSPELEngagement", New Object() {strGuid, lngEngagementId, blnFDTData})
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Begins the same request asynchronously; pair it with EndPopulateSPELEngagement.
        ''' </summary>
        Public Function BeginPopulateSPELEngagement(ByVal strGuid As String, ByVal lngEngagementId As Long, ByVal blnFDTData As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("PopulateSPELEngagement", New Object() {strGuid, lngEngagementId, blnFDTData}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Casts element 0 to Byte() after EndInvoke has waited for the request and rethrown any
        ''' failure.
        ''' </summary>
        Public Function EndPopulateSPELEngagement(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Short overload that forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub PopulateSPELEngagementAsync(ByVal strGuid As String, ByVal lngEngagementId As Long, ByVal blnFDTData As Boolean)
            Me.PopulateSPELEngagementAsync(strGuid, lngEngagementId, blnFDTData, Nothing)
        End Sub
        
        ''' <summary>
        ''' Uses its own delegate field, separate from PopulateEngagement's, so the two completions
        ''' never cross.
        ''' </summary>
        Public Overloads Sub PopulateSPELEngagementAsync(ByVal strGuid As String, ByVal lngEngagementId As Long, ByVal blnFDTData As Boolean, ByVal userState As Object)
            If (Me.PopulateSPELEngagementOperationCompleted Is Nothing) Then
                Me.PopulateSPELEngagementOperationCompleted = AddressOf Me.OnPopulateSPELEngagementOperationCompleted
            End If
            Me.InvokeAsync("PopulateSPELEngagement", New Object() {strGuid, lngEngagementId, blnFDTData}, Me.PopulateSPELEngagementOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises PopulateSPELEngagementCompleted with the copied results, error, cancellation flag
        ''' and state.
        ''' </summary>
        Private Sub OnPopulateSPELEngagementOperationCompleted(ByVal arg As Object)
            If (Not (Me.PopulateSPELEngagementCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PopulateSPELEngagementCompleted(Me, New PopulateSPELEngagementCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The only operation here without a GUID argument. It takes just the domain ID and returns
        ''' a DataSet, which the serializer rebuilds from the schema and data in the response,
        ''' rather than raw bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetNoteTypes", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetNoteTypes(ByVal intDomainID As Integer) As DataSet
            ' Single-element argument array. A domain ID of 0 or a negative value is sent as is,
            ' with no check on this side.
            Dim results() As Object = Me.Invoke("GetNoteTypes", New Object() {intDomainID})
            ' If element 0 is Nothing, CType yields Nothing rather than throwing, so callers
            ' should test the result before reading its tables.
            Return CType(results(0),DataSet)
        End Function
        
        ''' <summary>
        ''' Only the domain ID is sent; keep it in asyncState if the callback needs it.
        ''' </summary>
        Public Function BeginGetNoteTypes(ByVal intDomainID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetNoteTypes", New Object() {intDomainID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the rebuilt DataSet, or rethrows the failure from the request.
        ''' </summary>
        Public Function EndGetNoteTypes(ByVal asyncResult As System.IAsyncResult) As DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),DataSet)
        End Function
        
        ''' <summary>
        ''' Short overload that forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetNoteTypesAsync(ByVal intDomainID As Integer)
            Me.GetNoteTypesAsync(intDomainID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Completion is routed through GetNoteTypesOperationCompleted, which is created once per
        ''' instance.
        ''' </summary>
        Public Overloads Sub GetNoteTypesAsync(ByVal intDomainID As Integer, ByVal userState As Object)
            If (Me.GetNoteTypesOperationCompleted Is Nothing) Then
                Me.GetNoteTypesOperationCompleted = AddressOf Me.OnGetNoteTypesOperationCompleted
            End If
            Me.InvokeAsync("GetNoteTypes", New Object() {intDomainID}, Me.GetNoteTypesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetNoteTypesCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OnGetNoteTypesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetNoteTypesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetNoteTypesCompleted(Me, New GetNoteTypesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The parameter is spelled strGUID here, and because XML element names are case-sensitive,
        ''' the element sent differs from the strGuid used by most operations. The result is a
        ''' single String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetVendorSpaceUsers", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetVendorSpaceUsers(ByVal strGUID As String, ByVal lngEngagementID As Long) As String
            ' lngEngagementID is a Long here, like the Populate operations, so it is sent as
            ' xs:long.
            Dim results() As Object = Me.Invoke("GetVendorSpaceUsers", New Object() {strGUID, lngEngagementID})
            ' A Nothing in element 0 casts to Nothing, not to an empty string.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Begins the request; asyncState is the only way to carry the engagement ID through to the
        ''' callback.
        ''' </summary>
        Public Function BeginGetVendorSpaceUsers(ByVal strGUID As String, ByVal lngEngagementID As Long, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetVendorSpaceUsers", New Object() {strGUID, lngEngagementID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Waits if needed, rethrows any fault, and casts element 0 to String.
        ''' </summary>
        Public Function EndGetVendorSpaceUsers(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Short overload that forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetVendorSpaceUsersAsync(ByVal strGUID As String, ByVal lngEngagementID As Long)
            Me.GetVendorSpaceUsersAsync(strGUID, lngEngagementID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The delegate field is set once, then every later call for this operation reuses it.
        ''' </summary>
        Public Overloads Sub GetVendorSpaceUsersAsync(ByVal strGUID As String, ByVal lngEngagementID As Long, ByVal userState As Object)
            If (Me.GetVendorSpaceUsersOperationCompleted Is Nothing) Then
                Me.GetVendorSpaceUsersOperationCompleted = AddressOf Me.OnGetVendorSpaceUsersOperationCompleted
            End If
            Me.InvokeAsync("GetVendorSpaceUsers", New Object() {strGUID, lngEngagementID}, Me.GetVendorSpaceUsersOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetVendorSpaceUsersCompleted with the base class's completion data when a handler
        ''' is attached.
        ''' </summary>
        Private Sub OnGetVendorSpaceUsersOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetVendorSpaceUsersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetVendorSpaceUsersCompleted(Me, New GetVendorSpaceUsersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The first parameter is named strSPEGuid, so its element name differs from the strGuid of
        ''' the other operations. Both IDs are Integers, and the reply is a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetServiceCenterQuickNotes", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetServiceCenterQuickNotes(ByVal strSPEGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementTypeID As Integer) As DataSet
            ' The order must stay strSPEGuid, intEngagementID, intEngagementTypeID. The two
            ' Integers can be swapped without any compile error, which would send each under the
            ' wrong element.
            Dim results() As Object = Me.Invoke("GetServiceCenterQuickNotes", New Object() {strSPEGuid, intEngagementID, intEngagementTypeID})
            Return CType(results(0),DataSet)
        End Function
        
        Public Function BeginGetServiceCenterQuickNotes(ByVal strSPEGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementTypeID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The same three values go into the argument array in the same order as in the
            ' blocking call.
            Return Me.BeginInvoke("GetServiceCenterQuickNotes", New Object() {strSPEGuid, intEngagementID, intEngagementTypeID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Casts element 0 to DataSet; a Nothing element gives Nothing.
        ''' </summary>
        Public Function EndGetServiceCenterQuickNotes(ByVal asyncResult As System.IAsyncResult) As DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),DataSet)
        End Function
        
        ''' <summary>
        ''' Short overload that forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetServiceCenterQuickNotesAsync(ByVal strSPEGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementTypeID As Integer)
            Me.GetServiceCenterQuickNotesAsync(strSPEGuid, intEngagementID, intEngagementTypeID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Completion goes through GetServiceCenterQuickNotesOperationCompleted, which is built
        ''' lazily like the delegates of the other operations.
        ''' </summary>
        Public Overloads Sub GetServiceCenterQuickNotesAsync(ByVal strSPEGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementTypeID As Integer, ByVal userState As Object)
            If (Me.GetServiceCenterQuickNotesOperationCompleted Is Nothing) Then
                Me.GetServiceCenterQuickNotesOperationCompleted = AddressOf Me.OnGetServiceCenterQuickNotesOperationCompleted
            End If
            Me.InvokeAsync("GetServiceCenterQuickNotes", New Object() {strSPEGuid, intEngagementID, intEngagementTypeID}, Me.GetServiceCenterQuickNotesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Same shape as the other handlers: check for handlers, cast the argument, wrap it and
        ''' raise the event.
        ''' </summary>
        Private Sub OnGetServiceCenterQuickNotesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetServiceCenterQuickNotesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event arguments carry the DataSet result together with Error and Cancelled;
                ' the Error field is the only sign of a failed request.
                RaiseEvent GetServiceCenterQuickNotesCompleted(Me, New GetServiceCenterQuickNotesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
