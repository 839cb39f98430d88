' Client-side SOAP proxy methods that call a remote database web service to read and write lookup
' data, shape data, partial-form data, export bytes and resubmit pages. Each remote operation is
' reached through a blocking call via Invoke, a Begin/End pair built on IAsyncResult, and, for
' most operations, an event-based Async overload pair whose completion goes through a private
' handler that raises a typed Completed event. The event-based path keeps state across calls in
' one delegate field per operation, which is created on first use and then reused. The synchronous
' and End methods take the first element of the returned Object array and cast it to the declared
' return type. The event path instead hands the whole array to the event arguments, and byte
' arrays travel over the wire as base64 text.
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
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetQuickResponses", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetQuickResponses(ByVal strSPEGuid As String, ByVal intDomainId As Integer, ByVal intTaxSoftwareId As Integer) As System.Data.DataSet
            ' Invoke finds the SOAP metadata of the proxy method named GetQuickResponses and
            ' serializes this array by position against that method's parameters, so the order
            ' must stay strSPEGuid, intDomainId, intTaxSoftwareId. The two Integers could be
            ' swapped and still compile, but each value would then be sent under the other's
            ' element name. The call blocks until a reply arrives; a SOAP fault surfaces as
            ' SoapException and a transport failure as WebException.
            Dim results() As Object = Me.Invoke("GetQuickResponses", New Object() {strSPEGuid, intDomainId, intTaxSoftwareId})
            ' Element 0 of the reply array holds the return value. When the reply carries no
            ' DataSet the cast yields Nothing, so callers must check for it before reading tables.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Function BeginGetQuickResponses(ByVal strSPEGuid As String, ByVal intDomainId As Integer, ByVal intTaxSoftwareId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the same request without blocking and returns at once. The callback fires
            ' when the reply or a failure arrives, and asyncState comes back on the returned
            ' IAsyncResult. Errors are not raised here; they surface only when the handle is
            ' passed to EndGetQuickResponses.
            Return Me.BeginInvoke("GetQuickResponses", New Object() {strSPEGuid, intDomainId, intTaxSoftwareId}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetQuickResponses(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' EndInvoke waits if the request is still running, then returns the reply array or
            ' rethrows the failure of that request. Each Begin call therefore needs a matching End
            ' call for its result or error to be seen.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetQuickResponsesAsync(ByVal strSPEGuid As String, ByVal intDomainId As Integer, ByVal intTaxSoftwareId As Integer)
            ' Convenience overload that forwards Nothing as userState, so the completion event
            ' reports Nothing in UserState and the call has no token of its own to single out.
            Me.GetQuickResponsesAsync(strSPEGuid, intDomainId, intTaxSoftwareId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetQuickResponsesAsync(ByVal strSPEGuid As String, ByVal intDomainId As Integer, ByVal intTaxSoftwareId As Integer, ByVal userState As Object)
            ' The completion delegate is built on the first event-based call and kept in the
            ' field. Every later call reuses it instead of allocating a new one.
            If (Me.GetQuickResponsesOperationCompleted Is Nothing) Then
                Me.GetQuickResponsesOperationCompleted = AddressOf Me.OnGetQuickResponsesOperationCompleted
            End If
            ' InvokeAsync returns immediately. When the reply arrives, the stored delegate is
            ' called with an InvokeCompletedEventArgs posted through the synchronization context
            ' captured at the start of the call, so a UI caller gets the event on its UI thread.
            ' userState is echoed back to handlers and can be passed to CancelAsync to cancel this
            ' particular call.
            Me.InvokeAsync("GetQuickResponses", New Object() {strSPEGuid, intDomainId, intTaxSoftwareId}, Me.GetQuickResponsesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetQuickResponsesOperationCompleted(ByVal arg As Object)
            ' GetQuickResponsesCompletedEvent is the backing field Visual Basic generates for the
            ' GetQuickResponsesCompleted event. With no handler attached, the reply, including any
            ' error, is dropped without notice.
            If (Not (Me.GetQuickResponsesCompletedEvent) Is Nothing) Then
                ' The argument arrives typed as Object because InvokeAsync takes a
                ' SendOrPostCallback. InvokeAsync supplies an InvokeCompletedEventArgs, so this
                ' cast holds.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied into the operation-specific
                ' argument object, so a handler sees the outcome of this one call. A handler
                ' should check Error and Cancelled before relying on the reply.
                RaiseEvent GetQuickResponsesCompleted(Me, New GetQuickResponsesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetShapes", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetShapes(ByVal strSPEGuid As String, ByVal intEngagementID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The same positional rule applies: strSPEGuid comes first, then intEngagementID. The
            ' return element is declared base64Binary, so the server's bytes arrive as base64 text
            ' and are decoded back into a Byte array; for example, 3 bytes travel as 4 characters.
            Dim results() As Object = Me.Invoke("GetShapes", New Object() {strSPEGuid, intEngagementID})
            ' When the reply has no element the cast yields Nothing. Callers must tell that apart
            ' from a zero-length array, which an empty element produces.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Function BeginGetShapes(ByVal strSPEGuid As String, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Non-blocking form of GetShapes. The returned handle must go to EndGetShapes to
            ' obtain the bytes or the request's error.
            Return Me.BeginInvoke("GetShapes", New Object() {strSPEGuid, intEngagementID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetShapes(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' EndInvoke rethrows any failure before this cast is reached, so a Nothing result here
            ' means the server sent no bytes rather than that the call failed.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetShapesAsync(ByVal strSPEGuid As String, ByVal intEngagementID As Integer)
            Me.GetShapesAsync(strSPEGuid, intEngagementID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetShapesAsync(ByVal strSPEGuid As String, ByVal intEngagementID As Integer, ByVal userState As Object)
            ' Follows the same lazy-delegate pattern: this field is set only on the first
            ' event-based GetShapes call.
            If (Me.GetShapesOperationCompleted Is Nothing) Then
                Me.GetShapesOperationCompleted = AddressOf Me.OnGetShapesOperationCompleted
            End If
            ' The argument array must match GetShapes in order, because InvokeAsync binds it to
            ' that method's SOAP metadata by name.
            Me.InvokeAsync("GetShapes", New Object() {strSPEGuid, intEngagementID}, Me.GetShapesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetShapesOperationCompleted(ByVal arg As Object)
            ' With no handler on GetShapesCompleted, the downloaded bytes and any error are
            ' discarded.
            If (Not (Me.GetShapesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetShapesCompleted(Me, New GetShapesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/SaveShapes", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveShapes(ByVal strSPEGuid As String, ByVal intEngid As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal ds() As Byte) As Boolean
            ' ds is a byte array despite its name. It is sent as base64 text after strSPEGuid and
            ' intEngid; for example, a 10-byte payload becomes 16 base64 characters.
            Dim results() As Object = Me.Invoke("SaveShapes", New Object() {strSPEGuid, intEngid, ds})
            ' CType of an Object holding Nothing to Boolean gives False. A reply with no value
            ' therefore reads the same as a save the server reported as failed.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginSaveShapes(ByVal strSPEGuid As String, ByVal intEngid As Integer, ByVal ds() As Byte, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Non-blocking form of SaveShapes. The argument order must match SaveShapes, since
            ' BeginInvoke uses that method's SOAP metadata.
            Return Me.BeginInvoke("SaveShapes", New Object() {strSPEGuid, intEngid, ds}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSaveShapes(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' The same Boolean rule applies as in SaveShapes: the result is True only when the
            ' server returned true, and a missing value becomes False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SaveShapesAsync(ByVal strSPEGuid As String, ByVal intEngid As Integer, ByVal ds() As Byte)
            Me.SaveShapesAsync(strSPEGuid, intEngid, ds, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveShapesAsync(ByVal strSPEGuid As String, ByVal intEngid As Integer, ByVal ds() As Byte, ByVal userState As Object)
            ' The delegate is created once, on the first SaveShapesAsync call, and reused after
            ' that.
            If (Me.SaveShapesOperationCompleted Is Nothing) Then
                Me.SaveShapesOperationCompleted = AddressOf Me.OnSaveShapesOperationCompleted
            End If
            ' userState is echoed back in the completion arguments. It lets a handler tell apart
            ' several saves started through the same proxy.
            Me.InvokeAsync("SaveShapes", New Object() {strSPEGuid, intEngid, ds}, Me.SaveShapesOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveShapesOperationCompleted(ByVal arg As Object)
            ' If nothing is subscribed to SaveShapesCompleted, the outcome of the save, success
            ' flag or error, is lost.
            If (Not (Me.SaveShapesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveShapesCompleted(Me, New SaveShapesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/WriteCachingData", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WriteCachingData(ByVal TaxSoftwareId As Integer, ByVal intEngTypeID As Integer, ByVal intTaxYear As Integer, ByVal IntFileType As Integer, ByVal isupdateVersion As Integer, ByVal CreatedBy As Integer) As String
            ' Six Integers go out in this exact order. Because they share one type, swapping two
            ' of them still compiles and serializes but sends the values under the wrong element
            ' names. The returned String is whatever the server sends and is not parsed here.
            Dim results() As Object = Me.Invoke("WriteCachingData", New Object() {TaxSoftwareId, intEngTypeID, intTaxYear, IntFileType, isupdateVersion, CreatedBy})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginWriteCachingData(ByVal TaxSoftwareId As Integer, ByVal intEngTypeID As Integer, ByVal intTaxYear As Integer, ByVal IntFileType As Integer, ByVal isupdateVersion As Integer, ByVal CreatedBy As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The argument list must use the same six-value order as WriteCachingData, because
            ' both forms are matched to the same SOAP operation.
            Return Me.BeginInvoke("WriteCachingData", New Object() {TaxSoftwareId, intEngTypeID, intTaxYear, IntFileType, isupdateVersion, CreatedBy}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndWriteCachingData(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A reply with no string yields Nothing rather than an empty string, so callers
            ' comparing the text should check for Nothing first.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub WriteCachingDataAsync(ByVal TaxSoftwareId As Integer, ByVal intEngTypeID As Integer, ByVal intTaxYear As Integer, ByVal IntFileType As Integer, ByVal isupdateVersion As Integer, ByVal CreatedBy As Integer)
            ' Forwards with Nothing as userState, so handlers receive no caller token.
            Me.WriteCachingDataAsync(TaxSoftwareId, intEngTypeID, intTaxYear, IntFileType, isupdateVersion, CreatedBy, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub WriteCachingDataAsync(ByVal TaxSoftwareId As Integer, ByVal intEngTypeID As Integer, ByVal intTaxYear As Integer, ByVal IntFileType As Integer, ByVal isupdateVersion As Integer, ByVal CreatedBy As Integer, ByVal userState As Object)
            ' The lazy delegate for this operation is created only once and shared by all later
            ' WriteCachingDataAsync calls.
            If (Me.WriteCachingDataOperationCompleted Is Nothing) Then
                Me.WriteCachingDataOperationCompleted = AddressOf Me.OnWriteCachingDataOperationCompleted
            End If
            ' The same six-value order applies here as in the blocking call.
            Me.InvokeAsync("WriteCachingData", New Object() {TaxSoftwareId, intEngTypeID, intTaxYear, IntFileType, isupdateVersion, CreatedBy}, Me.WriteCachingDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnWriteCachingDataOperationCompleted(ByVal arg As Object)
            ' The returned string reaches callers only if a WriteCachingDataCompleted handler is
            ' attached.
            If (Not (Me.WriteCachingDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent WriteCachingDataCompleted(Me, New WriteCachingDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/PopulateDropDown", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PopulateDropDown(ByVal strGuid As String, ByVal TaxSoftwareId As Integer, ByVal intEngTypeID As Integer, ByVal intTaxYear As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The first parameter is named strGuid rather than strSPEGuid, but it is still sent as
            ' a string in first position, followed by three Integers. The reply is a
            ' base64-decoded byte array.
            Dim results() As Object = Me.Invoke("PopulateDropDown", New Object() {strGuid, TaxSoftwareId, intEngTypeID, intTaxYear})
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Function BeginPopulateDropDown(ByVal strGuid As String, ByVal TaxSoftwareId As Integer, ByVal intEngTypeID As Integer, ByVal intTaxYear As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Non-blocking form of PopulateDropDown. The argument order must match the blocking
            ' method.
            Return Me.BeginInvoke("PopulateDropDown", New Object() {strGuid, TaxSoftwareId, intEngTypeID, intTaxYear}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndPopulateDropDown(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' EndInvoke rethrows any request failure first, so reaching this cast means the call
            ' completed; Nothing means no bytes were sent back.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub PopulateDropDownAsync(ByVal strGuid As String, ByVal TaxSoftwareId As Integer, ByVal intEngTypeID As Integer, ByVal intTaxYear As Integer)
            Me.PopulateDropDownAsync(strGuid, TaxSoftwareId, intEngTypeID, intTaxYear, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PopulateDropDownAsync(ByVal strGuid As String, ByVal TaxSoftwareId As Integer, ByVal intEngTypeID As Integer, ByVal intTaxYear As Integer, ByVal userState As Object)
            ' The delegate field is filled on the first PopulateDropDownAsync call and reused
            ' after that.
            If (Me.PopulateDropDownOperationCompleted Is Nothing) Then
                Me.PopulateDropDownOperationCompleted = AddressOf Me.OnPopulateDropDownOperationCompleted
            End If
            Me.InvokeAsync("PopulateDropDown", New Object() {strGuid, TaxSoftwareId, intEngTypeID, intTaxYear}, Me.PopulateDropDownOperationCompleted, userState)
        End Sub
        
        Private Sub OnPopulateDropDownOperationCompleted(ByVal arg As Object)
            ' Without a PopulateDropDownCompleted handler, the reply bytes are discarded.
            If (Not (Me.PopulateDropDownCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PopulateDropDownCompleted(Me, New PopulateDropDownCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/PopulateLSDMTDataCaching", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PopulateLSDMTDataCaching(ByVal strGUID As String, ByVal intTaxYear As String, ByVal intEngTypeId As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' intTaxYear is declared String here, unlike the Integer tax year of WriteCachingData
            ' and PopulateDropDown, so it is serialized as a text element. Callers holding a
            ' number must pass its text form.
            Dim results() As Object = Me.Invoke("PopulateLSDMTDataCaching", New Object() {strGUID, intTaxYear, intEngTypeId})
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Function BeginPopulateLSDMTDataCaching(ByVal strGUID As String, ByVal intTaxYear As String, ByVal intEngTypeId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The argument order is strGUID, intTaxYear, intEngTypeId, the same as the blocking
            ' call, with intTaxYear still sent as text.
            Return Me.BeginInvoke("PopulateLSDMTDataCaching", New Object() {strGUID, intTaxYear, intEngTypeId}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndPopulateLSDMTDataCaching(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing here means the server returned no bytes; request failures are rethrown by
            ' EndInvoke before this point.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub PopulateLSDMTDataCachingAsync(ByVal strGUID As String, ByVal intTaxYear As String, ByVal intEngTypeId As Integer)
            Me.PopulateLSDMTDataCachingAsync(strGUID, intTaxYear, intEngTypeId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PopulateLSDMTDataCachingAsync(ByVal strGUID As String, ByVal intTaxYear As String, ByVal intEngTypeId As Integer, ByVal userState As Object)
            ' The delegate is created on the first PopulateLSDMTDataCachingAsync call and then
            ' kept for reuse.
            If (Me.PopulateLSDMTDataCachingOperationCompleted Is Nothing) Then
                Me.PopulateLSDMTDataCachingOperationCompleted = AddressOf Me.OnPopulateLSDMTDataCachingOperationCompleted
            End If
            Me.InvokeAsync("PopulateLSDMTDataCaching", New Object() {strGUID, intTaxYear, intEngTypeId}, Me.PopulateLSDMTDataCachingOperationCompleted, userState)
        End Sub
        
        Private Sub OnPopulateLSDMTDataCachingOperationCompleted(ByVal arg As Object)
            ' With no PopulateLSDMTDataCachingCompleted handler, the result and any error are
            ' dropped.
            If (Not (Me.PopulateLSDMTDataCachingCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PopulateLSDMTDataCachingCompleted(Me, New PopulateLSDMTDataCachingCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/WriteCachingFDTData", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WriteCachingFDTData(ByVal TaxSoftwareId As Integer, ByVal intEngTypeID As Integer, ByVal intTaxYear As Integer, ByVal IntFileType As Integer, ByVal isupdateVersion As Integer, ByVal CreatedBy As Integer) As String
            ' Takes the same six Integer parameters in the same order as WriteCachingData but
            ' targets the separate WriteCachingFDTData operation. The operation name string must
            ' agree across this call and its Begin and Async forms.
            Dim results() As Object = Me.Invoke("WriteCachingFDTData", New Object() {TaxSoftwareId, intEngTypeID, intTaxYear, IntFileType, isupdateVersion, CreatedBy})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginWriteCachingFDTData(ByVal TaxSoftwareId As Integer, ByVal intEngTypeID As Integer, ByVal intTaxYear As Integer, ByVal IntFileType As Integer, ByVal isupdateVersion As Integer, ByVal CreatedBy As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The operation name and the six-value order must match WriteCachingFDTData exactly,
            ' or the request is bound to the wrong metadata.
            Return Me.BeginInvoke("WriteCachingFDTData", New Object() {TaxSoftwareId, intEngTypeID, intTaxYear, IntFileType, isupdateVersion, CreatedBy}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndWriteCachingFDTData(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A missing string in the reply yields Nothing, just as in EndWriteCachingData.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub WriteCachingFDTDataAsync(ByVal TaxSoftwareId As Integer, ByVal intEngTypeID As Integer, ByVal intTaxYear As Integer, ByVal IntFileType As Integer, ByVal isupdateVersion As Integer, ByVal CreatedBy As Integer)
            Me.WriteCachingFDTDataAsync(TaxSoftwareId, intEngTypeID, intTaxYear, IntFileType, isupdateVersion, CreatedBy, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub WriteCachingFDTDataAsync(ByVal TaxSoftwareId As Integer, ByVal intEngTypeID As Integer, ByVal intTaxYear As Integer, ByVal IntFileType As Integer, ByVal isupdateVersion As Integer, ByVal CreatedBy As Integer, ByVal userState As Object)
            ' The delegate field for this operation is set once, on the first event-based call.
            If (Me.WriteCachingFDTDataOperationCompleted Is Nothing) Then
                Me.WriteCachingFDTDataOperationCompleted = AddressOf Me.OnWriteCachingFDTDataOperationCompleted
            End If
            Me.InvokeAsync("WriteCachingFDTData", New Object() {TaxSoftwareId, intEngTypeID, intTaxYear, IntFileType, isupdateVersion, CreatedBy}, Me.WriteCachingFDTDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnWriteCachingFDTDataOperationCompleted(ByVal arg As Object)
            ' The returned string is delivered only when a WriteCachingFDTDataCompleted handler is
            ' attached.
            If (Not (Me.WriteCachingFDTDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent WriteCachingFDTDataCompleted(Me, New WriteCachingFDTDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetExportPartial", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetExportPartial(ByVal strSPEGuid As String, ByVal intEngID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The engagement id is sent under the name intEngID after strSPEGuid. The reply is a
            ' base64-decoded byte array, or Nothing when no element came back.
            Dim results() As Object = Me.Invoke("GetExportPartial", New Object() {strSPEGuid, intEngID})
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Function BeginGetExportPartial(ByVal strSPEGuid As String, ByVal intEngID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Non-blocking form of GetExportPartial. The handle must be passed to
            ' EndGetExportPartial to read the bytes or see the error.
            Return Me.BeginInvoke("GetExportPartial", New Object() {strSPEGuid, intEngID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetExportPartial(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' EndInvoke rethrows any failure of the request before the cast is reached.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetExportPartialAsync(ByVal strSPEGuid As String, ByVal intEngID As Integer)
            Me.GetExportPartialAsync(strSPEGuid, intEngID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetExportPartialAsync(ByVal strSPEGuid As String, ByVal intEngID As Integer, ByVal userState As Object)
            ' The delegate field is filled on the first GetExportPartialAsync call and reused by
            ' later calls.
            If (Me.GetExportPartialOperationCompleted Is Nothing) Then
                Me.GetExportPartialOperationCompleted = AddressOf Me.OnGetExportPartialOperationCompleted
            End If
            Me.InvokeAsync("GetExportPartial", New Object() {strSPEGuid, intEngID}, Me.GetExportPartialOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetExportPartialOperationCompleted(ByVal arg As Object)
            ' Without a GetExportPartialCompleted handler, the exported bytes are discarded.
            If (Not (Me.GetExportPartialCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetExportPartialCompleted(Me, New GetExportPartialCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/SaveDataPartialForms", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveDataPartialForms(ByVal strGuid As String, ByVal intEngid As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal arrbyte() As Byte) As Boolean
            ' arrbyte is sent as base64 after strGuid and intEngid. The Boolean result follows the
            ' same Nothing-to-False cast rule as SaveShapes.
            Dim results() As Object = Me.Invoke("SaveDataPartialForms", New Object() {strGuid, intEngid, arrbyte})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginSaveDataPartialForms(ByVal strGuid As String, ByVal intEngid As Integer, ByVal arrbyte() As Byte, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The argument order must match SaveDataPartialForms, since BeginInvoke reuses that
            ' method's SOAP metadata.
            Return Me.BeginInvoke("SaveDataPartialForms", New Object() {strGuid, intEngid, arrbyte}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSaveDataPartialForms(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A reply with no value converts to False, which is indistinguishable from a save the
            ' server rejected.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SaveDataPartialFormsAsync(ByVal strGuid As String, ByVal intEngid As Integer, ByVal arrbyte() As Byte)
            Me.SaveDataPartialFormsAsync(strGuid, intEngid, arrbyte, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveDataPartialFormsAsync(ByVal strGuid As String, ByVal intEngid As Integer, ByVal arrbyte() As Byte, ByVal userState As Object)
            ' The delegate field is created once, on the first SaveDataPartialFormsAsync call.
            If (Me.SaveDataPartialFormsOperationCompleted Is Nothing) Then
                Me.SaveDataPartialFormsOperationCompleted = AddressOf Me.OnSaveDataPartialFormsOperationCompleted
            End If
            Me.InvokeAsync("SaveDataPartialForms", New Object() {strGuid, intEngid, arrbyte}, Me.SaveDataPartialFormsOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveDataPartialFormsOperationCompleted(ByVal arg As Object)
            ' If nothing is subscribed to SaveDataPartialFormsCompleted, the save result and any
            ' error are lost.
            If (Not (Me.SaveDataPartialFormsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveDataPartialFormsCompleted(Me, New SaveDataPartialFormsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetResubmitPages", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetResubmitPages(ByVal strSPEGuid As String, ByVal intEngagementID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Blocking request keyed by strSPEGuid and intEngagementID. The reply bytes are
            ' base64-decoded before this line returns them.
            Dim results() As Object = Me.Invoke("GetResubmitPages", New Object() {strSPEGuid, intEngagementID})
            ' The cast yields Nothing when the server returned no element, as opposed to an empty
            ' array.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Function BeginGetResubmitPages(ByVal strSPEGuid As String, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Returns a handle that must be given to EndInvoke on this proxy to obtain the byte
            ' array or the request's error. The argument order must match GetResubmitPages.
            Return Me.BeginInvoke("GetResubmitPages", New Object() {strSPEGuid, intEngagementID}, callback, asyncState)
        End Function
        
    End Class
    
End Namespace
