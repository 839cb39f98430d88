' Client proxy methods that call remote SOAP operations over HTTP, with each operation offered in
' three forms: a blocking call through Invoke, a Begin/End pair built on IAsyncResult, and an
' event-based Async call that reports back through a Completed event. Every form packs the
' arguments into an object array in the same order as the synchronous method's parameters, because
' the base class serializes them by matching that method's signature and its SoapDocumentMethod
' attribute. Replies come back as an object array whose first element is the operation's return
' value, converted with CType to Boolean, Integer, DataSet or Byte(). The event-based form keeps
' one callback delegate per operation in a field, creates it on first use and then reuses it. Its
' private handler wraps the base class's completion data in an operation-specific args type before
' raising the event, and a Begin call must be finished by the matching End call with the
' IAsyncResult it returned.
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
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/PopulateCurrencyStatus", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PopulateCurrencyStatus(ByVal strGUID As String, ByVal intEngagementID As Integer, ByVal UpdateVal As Boolean) As Boolean
            ' Invoke uses the string to find the method of that name on this class and read its
            ' SOAP attribute and parameter list, so the string must stay equal to the method name.
            ' The three arguments must keep the declared order. A SOAP fault from the server
            ' surfaces here as a SoapException, and a transport failure as a WebException.
            Dim results() As Object = Me.Invoke("PopulateCurrencyStatus", New Object() {strGUID, intEngagementID, UpdateVal})
            ' The reply array holds the return value at index 0 and would hold any ByRef
            ' parameters after it, but this operation has none, so the array has one element.
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        Public Function BeginPopulateCurrencyStatus(ByVal strGUID As String, ByVal intEngagementID As Integer, ByVal UpdateVal As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Returns at once with a handle for the pending request. The callback, if given, fires
            ' on a worker thread when the reply arrives, and asyncState is carried on the handle
            ' for the caller's own use.
            Return Me.BeginInvoke("PopulateCurrencyStatus", New Object() {strGUID, intEngagementID, UpdateVal}, callback, asyncState)
        End Function

        '''<remarks/>
        Public Function EndPopulateCurrencyStatus(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' EndInvoke blocks until the request started by BeginPopulateCurrencyStatus finishes
            ' and rethrows any fault or transport error from it. It needs the exact IAsyncResult
            ' that Begin returned.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same one-element layout as the blocking call, so index 0 is the Boolean reply.
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        Public Overloads Sub PopulateCurrencyStatusAsync(ByVal strGUID As String, ByVal intEngagementID As Integer, ByVal UpdateVal As Boolean)
            ' Passes Nothing as userState, which leaves the completed event with no
            ' caller-supplied token to tell overlapping requests apart.
            Me.PopulateCurrencyStatusAsync(strGUID, intEngagementID, UpdateVal, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub PopulateCurrencyStatusAsync(ByVal strGUID As String, ByVal intEngagementID As Integer, ByVal UpdateVal As Boolean, ByVal userState As Object)
            ' The delegate is built once and stored, so repeated calls reuse one callback instead
            ' of allocating a new one each time.
            If (Me.PopulateCurrencyStatusOperationCompleted Is Nothing) Then
                Me.PopulateCurrencyStatusOperationCompleted = AddressOf Me.OnPopulateCurrencyStatusOperationCompleted
            End If
            ' InvokeAsync returns immediately. The stored callback later runs on the
            ' synchronization context captured here, such as a UI thread, so the Completed event
            ' is raised there rather than on a network thread.
            Me.InvokeAsync("PopulateCurrencyStatus", New Object() {strGUID, intEngagementID, UpdateVal}, Me.PopulateCurrencyStatusOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion target for every PopulateCurrencyStatusAsync call. The base class passes its
        ''' InvokeCompletedEventArgs typed as Object, which is why the cast below is needed.
        ''' </summary>
        Private Sub OnPopulateCurrencyStatusOperationCompleted(ByVal arg As Object)
            ' Checks the event's backing field so the args object is only built when someone has
            ' subscribed. With no handlers the reply is simply dropped.
            If (Not (Me.PopulateCurrencyStatusCompletedEvent) Is Nothing) Then
                ' Results, Error, Cancelled and UserState are copied unchanged into the typed
                ' args, so a failed call reaches handlers through Error rather than as a thrown
                ' exception.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PopulateCurrencyStatusCompleted(Me, New PopulateCurrencyStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetOrganizerPageId", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetOrganizerPageId(ByVal strGUID As String, ByVal intEngagementID As Integer) As Integer
            ' Two arguments in declared order, engagement identifier second. The reply is a single
            ' integer.
            Dim results() As Object = Me.Invoke("GetOrganizerPageId", New Object() {strGUID, intEngagementID})
            ' CType turns the boxed reply at index 0 into the Integer return value.
            Return CType(results(0),Integer)
        End Function

        '''<remarks/>
        Public Function BeginGetOrganizerPageId(ByVal strGUID As String, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same argument array as the blocking call. Only the callback and state are added for
            ' the asynchronous form.
            Return Me.BeginInvoke("GetOrganizerPageId", New Object() {strGUID, intEngagementID}, callback, asyncState)
        End Function

        '''<remarks/>
        Public Function EndGetOrganizerPageId(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Must receive the handle from BeginGetOrganizerPageId. Errors from the request are
            ' raised here, not in Begin.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function

        '''<remarks/>
        Public Overloads Sub GetOrganizerPageIdAsync(ByVal strGUID As String, ByVal intEngagementID As Integer)
            ' Convenience overload that forwards with a Nothing userState.
            Me.GetOrganizerPageIdAsync(strGUID, intEngagementID, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub GetOrganizerPageIdAsync(ByVal strGUID As String, ByVal intEngagementID As Integer, ByVal userState As Object)
            ' Lazy creation of the shared completion delegate for this operation, reused on every
            ' later call.
            If (Me.GetOrganizerPageIdOperationCompleted Is Nothing) Then
                Me.GetOrganizerPageIdOperationCompleted = AddressOf Me.OnGetOrganizerPageIdOperationCompleted
            End If
            ' The userState given here is handed back in GetOrganizerPageIdCompletedEventArgs,
            ' letting a handler match a reply to the request that caused it.
            Me.InvokeAsync("GetOrganizerPageId", New Object() {strGUID, intEngagementID}, Me.GetOrganizerPageIdOperationCompleted, userState)
        End Sub

        Private Sub OnGetOrganizerPageIdOperationCompleted(ByVal arg As Object)
            ' Skips building event args when the GetOrganizerPageIdCompleted event has no handlers
            ' attached.
            If (Not (Me.GetOrganizerPageIdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetOrganizerPageIdCompleted(Me, New GetOrganizerPageIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetFaxFormFieldName", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFaxFormFieldName(ByVal strGUID As String, ByVal intEngagementID As Integer, ByVal intFaxFormID As Integer, ByVal intTaxYear As Integer) As System.Data.DataSet
            ' Four arguments, sent in this order: identifier string, engagement, form identifier,
            ' then tax year. Swapping two Integer arguments would still compile but would send
            ' wrong values.
            Dim results() As Object = Me.Invoke("GetFaxFormFieldName", New Object() {strGUID, intEngagementID, intFaxFormID, intTaxYear})
            ' The reply element is deserialized by the base class into a DataSet, and CType only
            ' casts it to that type.
            Return CType(results(0),System.Data.DataSet)
        End Function

        '''<remarks/>
        Public Function BeginGetFaxFormFieldName(ByVal strGUID As String, ByVal intEngagementID As Integer, ByVal intFaxFormID As Integer, ByVal intTaxYear As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Begin form of the DataSet request. The argument array must match the blocking call
            ' element for element.
            Return Me.BeginInvoke("GetFaxFormFieldName", New Object() {strGUID, intEngagementID, intFaxFormID, intTaxYear}, callback, asyncState)
        End Function

        '''<remarks/>
        Public Function EndGetFaxFormFieldName(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Returns the DataSet once the request finishes, or throws the request's error.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function

        '''<remarks/>
        Public Overloads Sub GetFaxFormFieldNameAsync(ByVal strGUID As String, ByVal intEngagementID As Integer, ByVal intFaxFormID As Integer, ByVal intTaxYear As Integer)
            ' Forwards to the five-argument overload with no userState.
            Me.GetFaxFormFieldNameAsync(strGUID, intEngagementID, intFaxFormID, intTaxYear, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub GetFaxFormFieldNameAsync(ByVal strGUID As String, ByVal intEngagementID As Integer, ByVal intFaxFormID As Integer, ByVal intTaxYear As Integer, ByVal userState As Object)
            ' Creates the completion delegate on the first asynchronous call only.
            If (Me.GetFaxFormFieldNameOperationCompleted Is Nothing) Then
                Me.GetFaxFormFieldNameOperationCompleted = AddressOf Me.OnGetFaxFormFieldNameOperationCompleted
            End If
            ' Starts the request without blocking. The DataSet becomes available through the
            ' Completed event's args.
            Me.InvokeAsync("GetFaxFormFieldName", New Object() {strGUID, intEngagementID, intFaxFormID, intTaxYear}, Me.GetFaxFormFieldNameOperationCompleted, userState)
        End Sub

        Private Sub OnGetFaxFormFieldNameOperationCompleted(ByVal arg As Object)
            ' Raises GetFaxFormFieldNameCompleted only when it has subscribers, wrapping the raw
            ' results and any error.
            If (Not (Me.GetFaxFormFieldNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetFaxFormFieldNameCompleted(Me, New GetFaxFormFieldNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/CompareGUID", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CompareGUID(ByVal strGuid As String) As Boolean
            ' Single-argument operation, so the object array has one element and the reply is one
            ' Boolean.
            Dim results() As Object = Me.Invoke("CompareGUID", New Object() {strGuid})
            ' Index 0 holds the Boolean answer from the server.
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        Public Function BeginCompareGUID(ByVal strGuid As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Asynchronous start of the same one-argument request.
            Return Me.BeginInvoke("CompareGUID", New Object() {strGuid}, callback, asyncState)
        End Function

        '''<remarks/>
        Public Function EndCompareGUID(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Finishes a BeginCompareGUID call. Passing a handle from a different operation's
            ' Begin method is not valid.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        Public Overloads Sub CompareGUIDAsync(ByVal strGuid As String)
            ' Forwards with userState set to Nothing.
            Me.CompareGUIDAsync(strGuid, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub CompareGUIDAsync(ByVal strGuid As String, ByVal userState As Object)
            ' The stored callback field is shared by all CompareGUIDAsync calls on this proxy
            ' instance.
            If (Me.CompareGUIDOperationCompleted Is Nothing) Then
                Me.CompareGUIDOperationCompleted = AddressOf Me.OnCompareGUIDOperationCompleted
            End If
            ' Hands the one-element argument array to the base class, which posts the result back
            ' through the stored callback.
            Me.InvokeAsync("CompareGUID", New Object() {strGuid}, Me.CompareGUIDOperationCompleted, userState)
        End Sub

        Private Sub OnCompareGUIDOperationCompleted(ByVal arg As Object)
            ' Event args are created only if CompareGUIDCompleted has handlers.
            If (Not (Me.CompareGUIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CompareGUIDCompleted(Me, New CompareGUIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetVariances2007", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetVariances2007(ByVal strGuid As String, ByVal intEngagementId As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The two arguments go in declared order. The reply arrives as base64 text, which the
            ' XmlElement attribute on the return type tells the serializer to decode into a byte
            ' array.
            Dim results() As Object = Me.Invoke("GetVariances2007", New Object() {strGuid, intEngagementId})
            ' CType only casts the already decoded reply at index 0 to Byte(). No copying or
            ' further decoding happens here.
            Return CType(results(0),Byte())
        End Function

        '''<remarks/>
        Public Function BeginGetVariances2007(ByVal strGuid As String, ByVal intEngagementId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Begin form of the byte-array request, with the same two-element argument array.
            Return Me.BeginInvoke("GetVariances2007", New Object() {strGuid, intEngagementId}, callback, asyncState)
        End Function

        '''<remarks/>
        Public Function EndGetVariances2007(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Returns the decoded bytes from the finished request, or rethrows its error.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function

        '''<remarks/>
        Public Overloads Sub GetVariances2007Async(ByVal strGuid As String, ByVal intEngagementId As Integer)
            ' Forwards with a Nothing userState.
            Me.GetVariances2007Async(strGuid, intEngagementId, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub GetVariances2007Async(ByVal strGuid As String, ByVal intEngagementId As Integer, ByVal userState As Object)
            ' Creates and stores the completion delegate for GetVariances2007 on first use.
            If (Me.GetVariances2007OperationCompleted Is Nothing) Then
                Me.GetVariances2007OperationCompleted = AddressOf Me.OnGetVariances2007OperationCompleted
            End If
            ' Non-blocking start. The byte array reaches handlers through
            ' GetVariances2007CompletedEventArgs.
            Me.InvokeAsync("GetVariances2007", New Object() {strGuid, intEngagementId}, Me.GetVariances2007OperationCompleted, userState)
        End Sub

        Private Sub OnGetVariances2007OperationCompleted(ByVal arg As Object)
            ' No args object is built and no event is raised when nothing is subscribed.
            If (Not (Me.GetVariances2007CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetVariances2007Completed(Me, New GetVariances2007CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/PopulateLSDMTData", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PopulateLSDMTData(ByVal strGuid As String, ByVal intEngagementId As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Same shape as GetVariances2007: identifier string and engagement in, base64-encoded
            ' bytes out.
            Dim results() As Object = Me.Invoke("PopulateLSDMTData", New Object() {strGuid, intEngagementId})
            ' Index 0 is the decoded Byte() reply.
            Return CType(results(0),Byte())
        End Function

        '''<remarks/>
        Public Function BeginPopulateLSDMTData(ByVal strGuid As String, ByVal intEngagementId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the request on a worker thread and returns the handle needed by
            ' EndPopulateLSDMTData.
            Return Me.BeginInvoke("PopulateLSDMTData", New Object() {strGuid, intEngagementId}, callback, asyncState)
        End Function

        '''<remarks/>
        Public Function EndPopulateLSDMTData(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Blocks until completion, then returns the reply bytes or throws the request's error.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function

        '''<remarks/>
        Public Overloads Sub PopulateLSDMTDataAsync(ByVal strGuid As String, ByVal intEngagementId As Integer)
            ' Forwards to the overload that takes userState, passing Nothing.
            Me.PopulateLSDMTDataAsync(strGuid, intEngagementId, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub PopulateLSDMTDataAsync(ByVal strGuid As String, ByVal intEngagementId As Integer, ByVal userState As Object)
            ' Lazy, one-time creation of the shared completion callback.
            If (Me.PopulateLSDMTDataOperationCompleted Is Nothing) Then
                Me.PopulateLSDMTDataOperationCompleted = AddressOf Me.OnPopulateLSDMTDataOperationCompleted
            End If
            ' The userState is returned unchanged in the completed event args.
            Me.InvokeAsync("PopulateLSDMTData", New Object() {strGuid, intEngagementId}, Me.PopulateLSDMTDataOperationCompleted, userState)
        End Sub

        Private Sub OnPopulateLSDMTDataOperationCompleted(ByVal arg As Object)
            ' Guard against building event args with no subscribers.
            If (Not (Me.PopulateLSDMTDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PopulateLSDMTDataCompleted(Me, New PopulateLSDMTDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/SaveVariance2007", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveVariance2007(ByVal strGUID As String, ByVal EngagementID As Integer, ByVal SheetName As String, ByVal row As String, ByVal col As String, ByVal value As String, ByVal FormInstanceID As Integer, ByVal CurrentRange As String) As Integer
            ' Eight arguments in fixed order. Row, column, value and current range are all sent as
            ' strings, so any numeric cell position must be formatted by the caller. For example,
            ' {guid, 5, "Sheet1", "3", "B", "10", 7, "A1:C9"} sends row "3" and column "B" exactly
            ' as given.
            Dim results() As Object = Me.Invoke("SaveVariance2007", New Object() {strGUID, EngagementID, SheetName, row, col, value, FormInstanceID, CurrentRange})
            ' The Integer reply is read from index 0.
            Return CType(results(0),Integer)
        End Function

        '''<remarks/>
        Public Function BeginSaveVariance2007(ByVal strGUID As String, ByVal EngagementID As Integer, ByVal SheetName As String, ByVal row As String, ByVal col As String, ByVal value As String, ByVal FormInstanceID As Integer, ByVal CurrentRange As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The Begin form sends the same eight-element array. Adding or reordering a parameter
            ' means changing all four call sites for this operation alike.
            Return Me.BeginInvoke("SaveVariance2007", New Object() {strGUID, EngagementID, SheetName, row, col, value, FormInstanceID, CurrentRange}, callback, asyncState)
        End Function

        '''<remarks/>
        Public Function EndSaveVariance2007(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Returns the Integer reply of the matching BeginSaveVariance2007 call.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function

        '''<remarks/>
        Public Overloads Sub SaveVariance2007Async(ByVal strGUID As String, ByVal EngagementID As Integer, ByVal SheetName As String, ByVal row As String, ByVal col As String, ByVal value As String, ByVal FormInstanceID As Integer, ByVal CurrentRange As String)
            ' Forwards all eight arguments with a Nothing userState.
            Me.SaveVariance2007Async(strGUID, EngagementID, SheetName, row, col, value, FormInstanceID, CurrentRange, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub SaveVariance2007Async(ByVal strGUID As String, ByVal EngagementID As Integer, ByVal SheetName As String, ByVal row As String, ByVal col As String, ByVal value As String, ByVal FormInstanceID As Integer, ByVal CurrentRange As String, ByVal userState As Object)
            ' Creates the completion delegate once for all SaveVariance2007Async calls.
            If (Me.SaveVariance2007OperationCompleted Is Nothing) Then
                Me.SaveVariance2007OperationCompleted = AddressOf Me.OnSaveVariance2007OperationCompleted
            End If
            ' Starts the save without blocking. The Integer reply and any error arrive through
            ' SaveVariance2007CompletedEventArgs.
            Me.InvokeAsync("SaveVariance2007", New Object() {strGUID, EngagementID, SheetName, row, col, value, FormInstanceID, CurrentRange}, Me.SaveVariance2007OperationCompleted, userState)
        End Sub

        Private Sub OnSaveVariance2007OperationCompleted(ByVal arg As Object)
            ' Raises SaveVariance2007Completed only if a handler is attached.
            If (Not (Me.SaveVariance2007CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveVariance2007Completed(Me, New SaveVariance2007CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/SaveBatchVariance2007", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveBatchVariance2007(ByVal strGUID As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal bytWSReturn() As Byte, ByVal intEngId As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Both the bytWSReturn parameter and the return value carry the base64Binary
            ' XmlElement attribute, so the byte array is encoded to base64 text on the way out and
            ' the reply is decoded from base64 on the way in.
            Dim results() As Object = Me.Invoke("SaveBatchVariance2007", New Object() {strGUID, bytWSReturn, intEngId})
            ' The decoded reply bytes sit at index 0.
            Return CType(results(0),Byte())
        End Function

        '''<remarks/>
        Public Function BeginSaveBatchVariance2007(ByVal strGUID As String, ByVal bytWSReturn() As Byte, ByVal intEngId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The Begin overload repeats no attribute on bytWSReturn. The encoding still comes
            ' from the blocking method, because the base class reads that method's signature.
            Return Me.BeginInvoke("SaveBatchVariance2007", New Object() {strGUID, bytWSReturn, intEngId}, callback, asyncState)
        End Function

        '''<remarks/>
        Public Function EndSaveBatchVariance2007(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Completes the batch request and returns its reply bytes, or throws its error.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function

        '''<remarks/>
        Public Overloads Sub SaveBatchVariance2007Async(ByVal strGUID As String, ByVal bytWSReturn() As Byte, ByVal intEngId As Integer)
            ' Forwards with a Nothing userState.
            Me.SaveBatchVariance2007Async(strGUID, bytWSReturn, intEngId, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub SaveBatchVariance2007Async(ByVal strGUID As String, ByVal bytWSReturn() As Byte, ByVal intEngId As Integer, ByVal userState As Object)
            ' One stored delegate serves every SaveBatchVariance2007Async call on this instance.
            If (Me.SaveBatchVariance2007OperationCompleted Is Nothing) Then
                Me.SaveBatchVariance2007OperationCompleted = AddressOf Me.OnSaveBatchVariance2007OperationCompleted
            End If
            ' The byte array is passed by reference in the argument array, so changing it before
            ' serialization finishes could alter what is sent.
            Me.InvokeAsync("SaveBatchVariance2007", New Object() {strGUID, bytWSReturn, intEngId}, Me.SaveBatchVariance2007OperationCompleted, userState)
        End Sub

        Private Sub OnSaveBatchVariance2007OperationCompleted(ByVal arg As Object)
            ' Builds SaveBatchVariance2007CompletedEventArgs only when the event has subscribers.
            If (Not (Me.SaveBatchVariance2007CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveBatchVariance2007Completed(Me, New SaveBatchVariance2007CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/UpdateOldVariance2007", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateOldVariance2007(ByVal strGUID As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal bytWSReturn() As Byte, ByVal intEngId As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Same signature shape as SaveBatchVariance2007: identifier string, base64-encoded
            ' bytes and engagement in, base64-encoded bytes out.
            Dim results() As Object = Me.Invoke("UpdateOldVariance2007", New Object() {strGUID, bytWSReturn, intEngId})
            ' Casts the decoded reply at index 0 to Byte().
            Return CType(results(0),Byte())
        End Function

        '''<remarks/>
        Public Function BeginUpdateOldVariance2007(ByVal strGUID As String, ByVal bytWSReturn() As Byte, ByVal intEngId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Non-blocking start with the same three-element argument array as the blocking call.
            Return Me.BeginInvoke("UpdateOldVariance2007", New Object() {strGUID, bytWSReturn, intEngId}, callback, asyncState)
        End Function

        '''<remarks/>
        Public Function EndUpdateOldVariance2007(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Finishes a BeginUpdateOldVariance2007 request, returning the bytes or rethrowing the
            ' error.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function

        '''<remarks/>
        Public Overloads Sub UpdateOldVariance2007Async(ByVal strGUID As String, ByVal bytWSReturn() As Byte, ByVal intEngId As Integer)
            ' Forwards with a Nothing userState.
            Me.UpdateOldVariance2007Async(strGUID, bytWSReturn, intEngId, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub UpdateOldVariance2007Async(ByVal strGUID As String, ByVal bytWSReturn() As Byte, ByVal intEngId As Integer, ByVal userState As Object)
            ' Lazily creates the stored completion delegate.
            If (Me.UpdateOldVariance2007OperationCompleted Is Nothing) Then
                Me.UpdateOldVariance2007OperationCompleted = AddressOf Me.OnUpdateOldVariance2007OperationCompleted
            End If
            ' The reply and any error come back through UpdateOldVariance2007CompletedEventArgs on
            ' the captured synchronization context.
            Me.InvokeAsync("UpdateOldVariance2007", New Object() {strGUID, bytWSReturn, intEngId}, Me.UpdateOldVariance2007OperationCompleted, userState)
        End Sub

        Private Sub OnUpdateOldVariance2007OperationCompleted(ByVal arg As Object)
            ' Skips raising the event when there are no handlers.
            If (Not (Me.UpdateOldVariance2007CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateOldVariance2007Completed(Me, New UpdateOldVariance2007CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/DeleteVariance2007", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteVariance2007(ByVal strGUID As String, ByVal VarianceId As Integer, ByVal EngagementID As Integer, ByVal SheetName As String, ByVal row As String, ByVal col As String, ByVal currentrange As String) As Integer
            ' Seven arguments with the variance identifier before the engagement. Both are
            ' Integers, so a swap would compile and send wrong values. Row, column and current
            ' range travel as strings.
            Dim results() As Object = Me.Invoke("DeleteVariance2007", New Object() {strGUID, VarianceId, EngagementID, SheetName, row, col, currentrange})
            ' The Integer reply is read from index 0.
            Return CType(results(0),Integer)
        End Function

        '''<remarks/>
        Public Function BeginDeleteVariance2007(ByVal strGUID As String, ByVal VarianceId As Integer, ByVal EngagementID As Integer, ByVal SheetName As String, ByVal row As String, ByVal col As String, ByVal currentrange As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Begin form of the delete, sending the same seven-element array in the same order.
            Return Me.BeginInvoke("DeleteVariance2007", New Object() {strGUID, VarianceId, EngagementID, SheetName, row, col, currentrange}, callback, asyncState)
        End Function

        '''<remarks/>
        Public Function EndDeleteVariance2007(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Returns the Integer reply of the matching BeginDeleteVariance2007 call, or throws
            ' its error.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function

        '''<remarks/>
        Public Overloads Sub DeleteVariance2007Async(ByVal strGUID As String, ByVal VarianceId As Integer, ByVal EngagementID As Integer, ByVal SheetName As String, ByVal row As String, ByVal col As String, ByVal currentrange As String)
            ' Forwards all seven arguments plus a Nothing userState to the overload that takes
            ' userState.
            Me.DeleteVariance2007Async(strGUID, VarianceId, EngagementID, SheetName, row, col, currentrange, Nothing)
        End Sub

    End Class

End Namespace
