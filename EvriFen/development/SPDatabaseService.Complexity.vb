' Acts as a SOAP client for a remote web service and exposes six operations: PortingErrorDetail,
' GetComplexityData, GetScheduleDAndTTCount, SaveComplexityData, GetTaxSoftwarePath and
' GetForeignCurrencyAmounts. Each operation can be called in three styles: a blocking call through
' Invoke, a Begin/End pair over BeginInvoke and EndInvoke, and event-based Async overloads over
' InvokeAsync. Every style packs the arguments into an object array in declared order and sends
' them as a document/literal wrapped request. It then takes element 0 of the reply and casts it to
' Byte() or DataSet. The Async style keeps one cached completion delegate per operation and raises
' that operation's Completed event only when a handler is attached.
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
        Public Event SaveShapesCompleted As SaveShapesCompletedEventHandler
        
        '''<remarks/>
        Public Event WriteCachingDataCompleted As WriteCachingDataCompletedEventHandler
        
        '''<remarks/>
        Public Event PopulateDropDownCompleted As PopulateDropDownCompletedEventHandler
        
        '''<remarks/>
        Public Event PopulateLSDMTDataCachingCompleted As PopulateLSDMTDataCachingCompletedEventHandler
        
        '''<remarks/>
        Public Event WriteCachingFDTDataCompleted As WriteCachingFDTDataCompletedEventHandler
        
        '''<remarks/>
        Public Event GetExportPartialCompleted As GetExportPartialCompletedEventHandler
        
        '''<remarks/>
        Public Event SaveDataPartialFormsCompleted As SaveDataPartialFormsCompletedEventHandler
        
        '''<remarks/>
        Public Event GetResubmitPagesCompleted As GetResubmitPagesCompletedEventHandler
        
        '''<remarks/>
        Public Event GetStampsCompleted As GetStampsCompletedEventHandler
        
        '''<remarks/>
        Public Event GetStampImagesCompleted As GetStampImagesCompletedEventHandler
        
        '''<remarks/>
        Public Event AddOrganizerCompleted As AddOrganizerCompletedEventHandler
        
        '''<remarks/>
        Public Event GetEngagementStatusCompleted As GetEngagementStatusCompletedEventHandler
        
        '''<remarks/>
        Public Event GetUserDataCompleted As GetUserDataCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDomainEngStatusCompleted As GetDomainEngStatusCompletedEventHandler
        
        '''<remarks/>
        Public Event GetURLCompleted As GetURLCompletedEventHandler
        
        '''<remarks/>
        Public Event CheckFormStatusCompleted As CheckFormStatusCompletedEventHandler
        
        '''<remarks/>
        Public Event GetLeadSheetCompleted As GetLeadSheetCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/PortingErrorDetail", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PortingErrorDetail(ByVal strGuid As String, ByVal intEngagementId As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Invoke looks up the SOAP metadata by this method name, so the string must match the
            ' method's own name exactly. The array must follow the declared parameter order
            ' because the values are serialized by position into the wrapped request element. The
            ' call blocks until the reply arrives and throws on a SOAP fault or a transport error.
            Dim results() As Object = Me.Invoke("PortingErrorDetail", New Object() {strGuid, intEngagementId})
            ' Element 0 of the results holds the return value, decoded from base64 text. A nil
            ' reply gives Nothing, which CType to Byte() passes through instead of failing.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Function BeginPortingErrorDetail(ByVal strGuid As String, ByVal intEngagementId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the same request without blocking. The returned IAsyncResult must later be
            ' passed to EndPortingErrorDetail. The callback, if one is given, runs once the reply
            ' has arrived, and asyncState can be read back from the result.
            Return Me.BeginInvoke("PortingErrorDetail", New Object() {strGuid, intEngagementId}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndPortingErrorDetail(ByVal asyncResult As System.IAsyncResult) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Waits for the call started by BeginPortingErrorDetail to finish. Any fault or
            ' transport error from that call is raised here, not at the Begin call.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub PortingErrorDetailAsync(ByVal strGuid As String, ByVal intEngagementId As Integer)
            ' Passing Nothing as userState leaves the caller without a token to tell this call's
            ' completion apart from other pending calls of the same operation.
            Me.PortingErrorDetailAsync(strGuid, intEngagementId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PortingErrorDetailAsync(ByVal strGuid As String, ByVal intEngagementId As Integer, ByVal userState As Object)
            ' The completion delegate is built once and cached in a field, so later calls reuse
            ' the same instance instead of allocating a new one each time.
            If (Me.PortingErrorDetailOperationCompleted Is Nothing) Then
                Me.PortingErrorDetailOperationCompleted = AddressOf Me.OnPortingErrorDetailOperationCompleted
            End If
            ' InvokeAsync returns at once. When the reply arrives, the cached delegate runs
            ' through the synchronization context captured at this call. userState is carried
            ' through to its argument so handlers can match each completion to its call.
            Me.InvokeAsync("PortingErrorDetail", New Object() {strGuid, intEngagementId}, Me.PortingErrorDetailOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Connects the untyped completion callback to the typed PortingErrorDetailCompleted event.
        ''' </summary>
        Private Sub OnPortingErrorDetailOperationCompleted(ByVal arg As Object)
            ' PortingErrorDetailCompletedEvent is the backing delegate that Visual Basic creates
            ' for the event. When no handler is attached, the test skips building event arguments
            ' and the reply is dropped.
            If (Not (Me.PortingErrorDetailCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands this callback an InvokeCompletedEventArgs, so the narrowing
                ' cast holds.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled report a failed or cancelled call, and Results carries the
                ' reply values otherwise. All four are copied into the typed arguments unchanged.
                RaiseEvent PortingErrorDetailCompleted(Me, New PortingErrorDetailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetComplexityData", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetComplexityData(ByVal strGuid As String, ByVal intEngagementID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The wrapped request names its child elements after the parameters. Here the element
            ' is intEngagementID, while PortingErrorDetail sends intEngagementId. Renaming or
            ' recasing a parameter therefore changes the XML the server receives.
            Dim results() As Object = Me.Invoke("GetComplexityData", New Object() {strGuid, intEngagementID})
            ' The byte array is returned exactly as decoded; this method leaves interpreting its
            ' contents to the caller.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Function BeginGetComplexityData(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The operation name here must equal the one used by the blocking form. A different
            ' string would send a different SOAP action and fail the metadata lookup.
            Return Me.BeginInvoke("GetComplexityData", New Object() {strGuid, intEngagementID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetComplexityData(ByVal asyncResult As System.IAsyncResult) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Must receive the IAsyncResult from BeginGetComplexityData. A result from another
            ' operation's Begin call would pair this End with the wrong request.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetComplexityDataAsync(ByVal strGuid As String, ByVal intEngagementID As Integer)
            ' Forwards to the three-argument overload with no user state.
            Me.GetComplexityDataAsync(strGuid, intEngagementID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetComplexityDataAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal userState As Object)
            ' Assigned only when empty, so every call to this operation shares one delegate field
            ' rather than replacing it.
            If (Me.GetComplexityDataOperationCompleted Is Nothing) Then
                Me.GetComplexityDataOperationCompleted = AddressOf Me.OnGetComplexityDataOperationCompleted
            End If
            ' The argument order matches the blocking and Begin forms, so all three styles send an
            ' identical request body.
            Me.InvokeAsync("GetComplexityData", New Object() {strGuid, intEngagementID}, Me.GetComplexityDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetComplexityDataOperationCompleted(ByVal arg As Object)
            ' If the last handler is removed while a call is pending, this test finds no
            ' subscriber and the completion is silently discarded.
            If (Not (Me.GetComplexityDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Arguments are wrapped in GetComplexityDataCompletedEventArgs, which handlers
                ' receive together with this client as the sender.
                RaiseEvent GetComplexityDataCompleted(Me, New GetComplexityDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetScheduleDAndTTCount", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetScheduleDAndTTCount(ByVal strGuid As String, ByVal intEngagementID As Integer) As System.Data.DataSet
            ' Sends the same string and integer pair as GetComplexityData, but the reply element
            ' is deserialized into a DataSet instead of a byte array.
            Dim results() As Object = Me.Invoke("GetScheduleDAndTTCount", New Object() {strGuid, intEngagementID})
            ' The cast is a reference conversion on an object that is already a DataSet. An empty
            ' reply comes back as Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Function BeginGetScheduleDAndTTCount(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The Begin form sends the same two values. Its callback receives the IAsyncResult
            ' needed by EndGetScheduleDAndTTCount.
            Return Me.BeginInvoke("GetScheduleDAndTTCount", New Object() {strGuid, intEngagementID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetScheduleDAndTTCount(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Blocks if the call has not completed yet, then returns the DataSet at index 0.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetScheduleDAndTTCountAsync(ByVal strGuid As String, ByVal intEngagementID As Integer)
            ' Forwards with userState Nothing.
            Me.GetScheduleDAndTTCountAsync(strGuid, intEngagementID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetScheduleDAndTTCountAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal userState As Object)
            ' Lazily creates the delegate for this operation's completion callback.
            If (Me.GetScheduleDAndTTCountOperationCompleted Is Nothing) Then
                Me.GetScheduleDAndTTCountOperationCompleted = AddressOf Me.OnGetScheduleDAndTTCountOperationCompleted
            End If
            ' The reply is delivered later to OnGetScheduleDAndTTCountOperationCompleted, not
            ' returned from this call.
            Me.InvokeAsync("GetScheduleDAndTTCount", New Object() {strGuid, intEngagementID}, Me.GetScheduleDAndTTCountOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetScheduleDAndTTCountOperationCompleted(ByVal arg As Object)
            ' Raising is skipped when the event's backing delegate has no handlers.
            If (Not (Me.GetScheduleDAndTTCountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed arguments for this operation wrap a DataSet-valued reply.
                RaiseEvent GetScheduleDAndTTCountCompleted(Me, New GetScheduleDAndTTCountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/SaveComplexityData", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveComplexityData(ByVal strGuid As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal bytobjComplexity() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' This is the only operation here that uploads a payload. The base64Binary attribute
            ' on bytobjComplexity makes the array travel as base64 text inside the request, and
            ' the reply is another byte array decoded the same way.
            Dim results() As Object = Me.Invoke("SaveComplexityData", New Object() {strGuid, bytobjComplexity})
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Function BeginSaveComplexityData(ByVal strGuid As String, ByVal bytobjComplexity() As Byte, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The byte array reference goes into the argument array as passed, so changing the
            ' array before the request is serialized could change what is sent.
            Return Me.BeginInvoke("SaveComplexityData", New Object() {strGuid, bytobjComplexity}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSaveComplexityData(ByVal asyncResult As System.IAsyncResult) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Returns the reply bytes from the completed save call, or Nothing if the reply
            ' element was nil.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub SaveComplexityDataAsync(ByVal strGuid As String, ByVal bytobjComplexity() As Byte)
            ' Forwards with no user state.
            Me.SaveComplexityDataAsync(strGuid, bytobjComplexity, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveComplexityDataAsync(ByVal strGuid As String, ByVal bytobjComplexity() As Byte, ByVal userState As Object)
            ' One delegate instance serves every SaveComplexityData completion.
            If (Me.SaveComplexityDataOperationCompleted Is Nothing) Then
                Me.SaveComplexityDataOperationCompleted = AddressOf Me.OnSaveComplexityDataOperationCompleted
            End If
            ' Sends strGuid and bytobjComplexity in that order, matching the synchronous form.
            Me.InvokeAsync("SaveComplexityData", New Object() {strGuid, bytobjComplexity}, Me.SaveComplexityDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveComplexityDataOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the save still happens on the server, but its reply is never
            ' surfaced.
            If (Not (Me.SaveComplexityDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error should be checked in the handler before reading the result, because a
                ' failed save still raises this event.
                RaiseEvent SaveComplexityDataCompleted(Me, New SaveComplexityDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetTaxSoftwarePath", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTaxSoftwarePath(ByVal strGuid As String, ByVal intEngagementID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Uses the same request shape as GetComplexityData, a string and intEngagementID, and
            ' decodes a base64 byte array from the reply.
            Dim results() As Object = Me.Invoke("GetTaxSoftwarePath", New Object() {strGuid, intEngagementID})
            ' Returns element 0 unchanged.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Function BeginGetTaxSoftwarePath(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Non-blocking start. The matching End call collects the bytes.
            Return Me.BeginInvoke("GetTaxSoftwarePath", New Object() {strGuid, intEngagementID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetTaxSoftwarePath(ByVal asyncResult As System.IAsyncResult) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Rethrows any fault from the call started by BeginGetTaxSoftwarePath.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetTaxSoftwarePathAsync(ByVal strGuid As String, ByVal intEngagementID As Integer)
            ' Forwards with userState Nothing.
            Me.GetTaxSoftwarePathAsync(strGuid, intEngagementID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetTaxSoftwarePathAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal userState As Object)
            ' Creates the completion delegate only on first use.
            If (Me.GetTaxSoftwarePathOperationCompleted Is Nothing) Then
                Me.GetTaxSoftwarePathOperationCompleted = AddressOf Me.OnGetTaxSoftwarePathOperationCompleted
            End If
            ' Returns immediately; completion is reported through GetTaxSoftwarePathCompleted.
            Me.InvokeAsync("GetTaxSoftwarePath", New Object() {strGuid, intEngagementID}, Me.GetTaxSoftwarePathOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTaxSoftwarePathOperationCompleted(ByVal arg As Object)
            ' Skips raising the event when no handler is attached.
            If (Not (Me.GetTaxSoftwarePathCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Copies the reply, error, cancellation flag and user state into
                ' GetTaxSoftwarePathCompletedEventArgs.
                RaiseEvent GetTaxSoftwarePathCompleted(Me, New GetTaxSoftwarePathCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetForeignCurrencyAmounts", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetForeignCurrencyAmounts(ByVal strGUID As String, ByVal intEngagementID As Integer, ByVal strTableName As String) As System.Data.DataSet
            ' Takes three values instead of two. The request elements are strGUID, intEngagementID
            ' and strTableName in that order, and the reply is deserialized into a DataSet.
            Dim results() As Object = Me.Invoke("GetForeignCurrencyAmounts", New Object() {strGUID, intEngagementID, strTableName})
            ' The DataSet at index 0 is returned to the caller without further checks.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Function BeginGetForeignCurrencyAmounts(ByVal strGUID As String, ByVal intEngagementID As Integer, ByVal strTableName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' strTableName must stay in third position so the Begin form sends the same body as
            ' the blocking call.
            Return Me.BeginInvoke("GetForeignCurrencyAmounts", New Object() {strGUID, intEngagementID, strTableName}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetForeignCurrencyAmounts(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Collects the DataSet once the call started by BeginGetForeignCurrencyAmounts is
            ' done.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetForeignCurrencyAmountsAsync(ByVal strGUID As String, ByVal intEngagementID As Integer, ByVal strTableName As String)
            ' Forwards all three values with userState Nothing.
            Me.GetForeignCurrencyAmountsAsync(strGUID, intEngagementID, strTableName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetForeignCurrencyAmountsAsync(ByVal strGUID As String, ByVal intEngagementID As Integer, ByVal strTableName As String, ByVal userState As Object)
            ' Caches the completion delegate the first time an async call is made.
            If (Me.GetForeignCurrencyAmountsOperationCompleted Is Nothing) Then
                Me.GetForeignCurrencyAmountsOperationCompleted = AddressOf Me.OnGetForeignCurrencyAmountsOperationCompleted
            End If
            ' The three values and userState go to InvokeAsync. The reply then flows to
            ' OnGetForeignCurrencyAmountsOperationCompleted.
            Me.InvokeAsync("GetForeignCurrencyAmounts", New Object() {strGUID, intEngagementID, strTableName}, Me.GetForeignCurrencyAmountsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetForeignCurrencyAmountsOperationCompleted(ByVal arg As Object)
            ' Returns without doing anything if no handler is attached.
            If (Not (Me.GetForeignCurrencyAmountsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers receive the DataSet reply or the error through
                ' GetForeignCurrencyAmountsCompletedEventArgs.
                RaiseEvent GetForeignCurrencyAmountsCompleted(Me, New GetForeignCurrencyAmountsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
