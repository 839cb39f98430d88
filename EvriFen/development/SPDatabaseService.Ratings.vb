' Client-side SOAP calls for a database web service, covering engagement lock and encryption
' checks, rating saves and reads, itemised rating data and report-load data. Most operations are
' offered four ways: a blocking call through Invoke, a Begin/End pair for the IAsyncResult
' pattern, Async overloads that report back through a Completed event, and a private callback that
' turns the framework's InvokeCompletedEventArgs into that event. Every variant of an operation
' passes the same operation name and the same argument order. The blocking method's signature and
' SOAP attribute therefore define the wire message for all of its variants.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace development

    Partial Public Class SPDatabaseService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Completion callback for the CheckLockedBy operation. InvokeAsync posts it through the
        ''' synchronization context captured when the call started, so a caller on a UI thread gets
        ''' the event on that thread. When no handler is attached, the outcome is dropped, and that
        ''' includes any error.
        ''' </summary>
        Private Sub OnCheckLockedByOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckLockedByCompletedEvent) Is Nothing) Then
                ' The framework hands an InvokeCompletedEventArgs in as the state object, so this
                ' cast holds for callbacks registered through InvokeAsync.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are forwarded unchanged. A failed call
                ' arrives with Error set and does not throw here.
                RaiseEvent CheckLockedByCompleted(Me, New CheckLockedByCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Document/literal, wrapped. The request element is named after the method, and each
        ''' argument becomes a child element named after its parameter. Renaming a parameter or the
        ''' action string changes the message the server receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/SaveLockedBy", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function SaveLockedBy(ByVal intEngID As Long, ByVal strGuid As String) As Boolean
            ' Invoke finds this method by the name "SaveLockedBy" and serializes the array against
            ' its parameter list. The array must follow the signature order: engagement id first,
            ' then the guid string. The call blocks until the response arrives, and a SOAP fault
            ' surfaces as a SoapException.
            Dim results() As Object = Me.Invoke("SaveLockedBy", New Object() {intEngID, strGuid})
            ' results(0) holds the operation's return value. A Nothing there converts to False
            ' under VB rules.
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Returns at once. Nothing here marshals the callback back to the caller's context, unlike
        ''' the event-based SaveLockedByAsync.
        ''' </summary>
        Public Function BeginSaveLockedBy(ByVal intEngID As Long, ByVal strGuid As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SaveLockedBy", New Object() {intEngID, strGuid}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Must receive the IAsyncResult returned by BeginSaveLockedBy. It waits if the call is
        ''' still running and rethrows any error from the request.
        ''' </summary>
        Public Function EndSaveLockedBy(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Uses Nothing as userState, so completions of several outstanding calls cannot be told
        ''' apart by their state object.
        ''' </summary>
        Public Overloads Sub SaveLockedByAsync(ByVal intEngID As Long, ByVal strGuid As String)
            Me.SaveLockedByAsync(intEngID, strGuid, Nothing)
        End Sub

        ''' <summary>
        ''' The completion delegate is created on the first call and reused by every later call on
        ''' this instance.
        ''' </summary>
        Public Overloads Sub SaveLockedByAsync(ByVal intEngID As Long, ByVal strGuid As String, ByVal userState As Object)
            If (Me.SaveLockedByOperationCompleted Is Nothing) Then
                Me.SaveLockedByOperationCompleted = AddressOf Me.OnSaveLockedByOperationCompleted
            End If
            ' Returns immediately. The outcome reaches callers only through the
            ' SaveLockedByCompleted event raised by OnSaveLockedByOperationCompleted.
            Me.InvokeAsync("SaveLockedBy", New Object() {intEngID, strGuid}, Me.SaveLockedByOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises SaveLockedByCompleted only when a handler is attached. Error and Cancelled travel
        ''' inside the event args.
        ''' </summary>
        Private Sub OnSaveLockedByOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveLockedByCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveLockedByCompleted(Me, New SaveLockedByCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same binding as the other operations. Only the action name and the wrapper element
        ''' differ.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/IsEncryptEngagement", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function IsEncryptEngagement(ByVal intEngID As Long, ByVal strGuid As String) As Boolean
            ' Same argument shape as SaveLockedBy, a Long engagement id and then a guid string.
            ' Only the operation name decides which server method runs.
            Dim results() As Object = Me.Invoke("IsEncryptEngagement", New Object() {intEngID, strGuid})
            ' The Boolean result is read from the first slot. A Nothing result becomes False.
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Starts IsEncryptEngagement without blocking. Pair it with EndIsEncryptEngagement to get
        ''' the result or the error.
        ''' </summary>
        Public Function BeginIsEncryptEngagement(ByVal intEngID As Long, ByVal strGuid As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("IsEncryptEngagement", New Object() {intEngID, strGuid}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Waits for completion if needed and rethrows a failed request here, instead of returning
        ''' False.
        ''' </summary>
        Public Function EndIsEncryptEngagement(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Delegates with a Nothing userState.
        ''' </summary>
        Public Overloads Sub IsEncryptEngagementAsync(ByVal intEngID As Long, ByVal strGuid As String)
            Me.IsEncryptEngagementAsync(intEngID, strGuid, Nothing)
        End Sub

        ''' <summary>
        ''' The delegate is created lazily and cached, so repeated calls share one callback target.
        ''' </summary>
        Public Overloads Sub IsEncryptEngagementAsync(ByVal intEngID As Long, ByVal strGuid As String, ByVal userState As Object)
            If (Me.IsEncryptEngagementOperationCompleted Is Nothing) Then
                Me.IsEncryptEngagementOperationCompleted = AddressOf Me.OnIsEncryptEngagementOperationCompleted
            End If
            ' The argument order must match IsEncryptEngagement's signature, because InvokeAsync
            ' serializes against that method's metadata.
            Me.InvokeAsync("IsEncryptEngagement", New Object() {intEngID, strGuid}, Me.IsEncryptEngagementOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Callback posted by InvokeAsync for IsEncryptEngagement. Without subscribers the result
        ''' is discarded.
        ''' </summary>
        Private Sub OnIsEncryptEngagementOperationCompleted(ByVal arg As Object)
            If (Not (Me.IsEncryptEngagementCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the raw completion data in the operation-specific event args type and
                ' raises the public event.
                RaiseEvent IsEncryptEngagementCompleted(Me, New IsEncryptEngagementCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Five wrapped parameters. The engagement id is an Integer here, while the lock and
        ''' encryption calls take a Long, so ids beyond Integer range cannot pass through the rating
        ''' methods.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/SaveRating", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function SaveRating(ByVal strGuid As String, ByVal intEngagementId As Integer, ByVal strUserComments As String, ByVal intRating As Integer, ByVal blnServicecenter As Boolean) As Boolean
            ' The array follows the signature: guid, engagement id, comments, rating, then the
            ' Boolean flag. Reordering it would put values into the wrong request elements.
            Dim results() As Object = Me.Invoke("SaveRating", New Object() {strGuid, intEngagementId, strUserComments, intRating, blnServicecenter})
            ' The first result slot holds the server's Boolean reply.
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Same arguments as SaveRating plus the callback and state. The request is built from
        ''' SaveRating's metadata because the name matches.
        ''' </summary>
        Public Function BeginSaveRating(ByVal strGuid As String, ByVal intEngagementId As Integer, ByVal strUserComments As String, ByVal intRating As Integer, ByVal blnServicecenter As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SaveRating", New Object() {strGuid, intEngagementId, strUserComments, intRating, blnServicecenter}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Rethrows any request error. Otherwise it returns the Boolean from the first result slot.
        ''' </summary>
        Public Function EndSaveRating(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Forwards to the full overload with Nothing as userState.
        ''' </summary>
        Public Overloads Sub SaveRatingAsync(ByVal strGuid As String, ByVal intEngagementId As Integer, ByVal strUserComments As String, ByVal intRating As Integer, ByVal blnServicecenter As Boolean)
            Me.SaveRatingAsync(strGuid, intEngagementId, strUserComments, intRating, blnServicecenter, Nothing)
        End Sub

        ''' <summary>
        ''' The cached delegate is set up once per instance before the first asynchronous
        ''' SaveRating.
        ''' </summary>
        Public Overloads Sub SaveRatingAsync(ByVal strGuid As String, ByVal intEngagementId As Integer, ByVal strUserComments As String, ByVal intRating As Integer, ByVal blnServicecenter As Boolean, ByVal userState As Object)
            If (Me.SaveRatingOperationCompleted Is Nothing) Then
                Me.SaveRatingOperationCompleted = AddressOf Me.OnSaveRatingOperationCompleted
            End If
            ' Nonblocking. The outcome arrives through SaveRatingCompleted.
            Me.InvokeAsync("SaveRating", New Object() {strGuid, intEngagementId, strUserComments, intRating, blnServicecenter}, Me.SaveRatingOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raised on the context captured at the SaveRatingAsync call. A missing subscriber means
        ''' the result is lost.
        ''' </summary>
        Private Sub OnSaveRatingOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveRatingCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveRatingCompleted(Me, New SaveRatingCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Wrapped literal call returning a single string element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetRatingData", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetRatingData(ByVal strGuid As String, ByVal intEngagementId As Integer) As String
            ' The guid goes first and the engagement id second, matching the signature order.
            Dim results() As Object = Me.Invoke("GetRatingData", New Object() {strGuid, intEngagementId})
            ' A Nothing first result stays Nothing after the String cast, so callers reading the
            ' text should allow for it.
            Return CType(results(0), String)
        End Function

        ''' <summary>
        ''' Begin half of GetRatingData. The result is read with EndGetRatingData.
        ''' </summary>
        Public Function BeginGetRatingData(ByVal strGuid As String, ByVal intEngagementId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetRatingData", New Object() {strGuid, intEngagementId}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Waits for the call if needed, rethrows a failed request, and otherwise returns the
        ''' string from the first slot.
        ''' </summary>
        Public Function EndGetRatingData(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), String)
        End Function

        ''' <summary>
        ''' Delegates with a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetRatingDataAsync(ByVal strGuid As String, ByVal intEngagementId As Integer)
            Me.GetRatingDataAsync(strGuid, intEngagementId, Nothing)
        End Sub

        ''' <summary>
        ''' Creates the shared completion delegate on first use.
        ''' </summary>
        Public Overloads Sub GetRatingDataAsync(ByVal strGuid As String, ByVal intEngagementId As Integer, ByVal userState As Object)
            If (Me.GetRatingDataOperationCompleted Is Nothing) Then
                Me.GetRatingDataOperationCompleted = AddressOf Me.OnGetRatingDataOperationCompleted
            End If
            ' Sends the same two arguments as the blocking call, asynchronously.
            Me.InvokeAsync("GetRatingData", New Object() {strGuid, intEngagementId}, Me.GetRatingDataOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Forwards the completion to GetRatingDataCompleted subscribers, or drops it when there
        ''' are none.
        ''' </summary>
        Private Sub OnGetRatingDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetRatingDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRatingDataCompleted(Me, New GetRatingDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes three count values after the guid and engagement id. All are Integers serialized
        ''' as separate elements.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/SaveRatingData", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function SaveRatingData(ByVal strGuid As String, ByVal intEngagementId As Integer, ByVal intFormsNotCaptured As Integer, ByVal intFieldsNotCaptured As Integer, ByVal intFieldsNotVerified As Integer) As Boolean
            ' The order of the three counts in the array must match the signature, because
            ' swapping two Integers would not fail and would store the wrong values.
            Dim results() As Object = Me.Invoke("SaveRatingData", New Object() {strGuid, intEngagementId, intFormsNotCaptured, intFieldsNotCaptured, intFieldsNotVerified})
            ' Boolean reply from the first result slot.
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Asynchronous start with the same five arguments. It returns immediately.
        ''' </summary>
        Public Function BeginSaveRatingData(ByVal strGuid As String, ByVal intEngagementId As Integer, ByVal intFormsNotCaptured As Integer, ByVal intFieldsNotCaptured As Integer, ByVal intFieldsNotVerified As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SaveRatingData", New Object() {strGuid, intEngagementId, intFormsNotCaptured, intFieldsNotCaptured, intFieldsNotVerified}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Ends the call. Request errors are rethrown here.
        ''' </summary>
        Public Function EndSaveRatingData(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Passes Nothing as userState to the full overload.
        ''' </summary>
        Public Overloads Sub SaveRatingDataAsync(ByVal strGuid As String, ByVal intEngagementId As Integer, ByVal intFormsNotCaptured As Integer, ByVal intFieldsNotCaptured As Integer, ByVal intFieldsNotVerified As Integer)
            Me.SaveRatingDataAsync(strGuid, intEngagementId, intFormsNotCaptured, intFieldsNotCaptured, intFieldsNotVerified, Nothing)
        End Sub

        ''' <summary>
        ''' Lazily caches the completion delegate for reuse.
        ''' </summary>
        Public Overloads Sub SaveRatingDataAsync(ByVal strGuid As String, ByVal intEngagementId As Integer, ByVal intFormsNotCaptured As Integer, ByVal intFieldsNotCaptured As Integer, ByVal intFieldsNotVerified As Integer, ByVal userState As Object)
            If (Me.SaveRatingDataOperationCompleted Is Nothing) Then
                Me.SaveRatingDataOperationCompleted = AddressOf Me.OnSaveRatingDataOperationCompleted
            End If
            ' Uses the same five-element argument array as the blocking method.
            Me.InvokeAsync("SaveRatingData", New Object() {strGuid, intEngagementId, intFormsNotCaptured, intFieldsNotCaptured, intFieldsNotVerified}, Me.SaveRatingDataOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises SaveRatingDataCompleted when handlers exist. Any error rides in the event args.
        ''' </summary>
        Private Sub OnSaveRatingDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveRatingDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveRatingDataCompleted(Me, New SaveRatingDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The action string is split into two constants that are joined at compile time. The
        ''' joined text must equal the full operation action exactly.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetRatingItemisedDataAtLoa" & _
            "d", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetRatingItemisedDataAtLoad(ByVal strguid As String, ByVal intEngagementID As Integer, ByVal intCategoryCodeID As Integer) As System.Data.DataSet
            ' The parameter is spelled strguid in lowercase here. Because wrapped elements take
            ' parameter names, the request element carries that exact spelling, which differs from
            ' methods that use strGuid.
            Dim results() As Object = Me.Invoke("GetRatingItemisedDataAtLoad", New Object() {strguid, intEngagementID, intCategoryCodeID})
            ' The first result is a DataSet rebuilt from the response. A Nothing result stays
            ' Nothing.
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Begin half. Pair it with EndGetRatingItemisedDataAtLoad.
        ''' </summary>
        Public Function BeginGetRatingItemisedDataAtLoad(ByVal strguid As String, ByVal intEngagementID As Integer, ByVal intCategoryCodeID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetRatingItemisedDataAtLoad", New Object() {strguid, intEngagementID, intCategoryCodeID}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Waits for the call if needed, rethrows errors, and casts the first slot to DataSet.
        ''' </summary>
        Public Function EndGetRatingItemisedDataAtLoad(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Uses a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetRatingItemisedDataAtLoadAsync(ByVal strguid As String, ByVal intEngagementID As Integer, ByVal intCategoryCodeID As Integer)
            Me.GetRatingItemisedDataAtLoadAsync(strguid, intEngagementID, intCategoryCodeID, Nothing)
        End Sub

        ''' <summary>
        ''' Registers the completion delegate once, then reuses it.
        ''' </summary>
        Public Overloads Sub GetRatingItemisedDataAtLoadAsync(ByVal strguid As String, ByVal intEngagementID As Integer, ByVal intCategoryCodeID As Integer, ByVal userState As Object)
            If (Me.GetRatingItemisedDataAtLoadOperationCompleted Is Nothing) Then
                Me.GetRatingItemisedDataAtLoadOperationCompleted = AddressOf Me.OnGetRatingItemisedDataAtLoadOperationCompleted
            End If
            ' Argument order: guid, engagement id, category id.
            Me.InvokeAsync("GetRatingItemisedDataAtLoad", New Object() {strguid, intEngagementID, intCategoryCodeID}, Me.GetRatingItemisedDataAtLoadOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Posts the DataSet result to GetRatingItemisedDataAtLoadCompleted subscribers, if any.
        ''' </summary>
        Private Sub OnGetRatingItemisedDataAtLoadOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetRatingItemisedDataAtLoadCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRatingItemisedDataAtLoadCompleted(Me, New GetRatingItemisedDataAtLoadCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Four wrapped parameters, ending with a Boolean flag.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetRatingCategory", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetRatingCategory(ByVal strguid As String, ByVal intCategoryCodeID As Integer, ByVal intEngagementID As Integer, ByVal blnIsEngRated As Boolean) As System.Data.DataSet
            ' Here the category id comes before the engagement id, the reverse of
            ' GetRatingItemisedDataAtLoad. Both are Integers, so swapped arguments at a call site
            ' compile and send wrong values.
            Dim results() As Object = Me.Invoke("GetRatingCategory", New Object() {strguid, intCategoryCodeID, intEngagementID, blnIsEngRated})
            ' DataSet from the first result slot.
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Starts GetRatingCategory asynchronously with the same four arguments.
        ''' </summary>
        Public Function BeginGetRatingCategory(ByVal strguid As String, ByVal intCategoryCodeID As Integer, ByVal intEngagementID As Integer, ByVal blnIsEngRated As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetRatingCategory", New Object() {strguid, intCategoryCodeID, intEngagementID, blnIsEngRated}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Rethrows a failed request. Otherwise it returns the DataSet.
        ''' </summary>
        Public Function EndGetRatingCategory(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetRatingCategoryAsync(ByVal strguid As String, ByVal intCategoryCodeID As Integer, ByVal intEngagementID As Integer, ByVal blnIsEngRated As Boolean)
            Me.GetRatingCategoryAsync(strguid, intCategoryCodeID, intEngagementID, blnIsEngRated, Nothing)
        End Sub

        ''' <summary>
        ''' The delegate is built on first use and cached.
        ''' </summary>
        Public Overloads Sub GetRatingCategoryAsync(ByVal strguid As String, ByVal intCategoryCodeID As Integer, ByVal intEngagementID As Integer, ByVal blnIsEngRated As Boolean, ByVal userState As Object)
            If (Me.GetRatingCategoryOperationCompleted Is Nothing) Then
                Me.GetRatingCategoryOperationCompleted = AddressOf Me.OnGetRatingCategoryOperationCompleted
            End If
            ' Category id before engagement id, as in the blocking signature.
            Me.InvokeAsync("GetRatingCategory", New Object() {strguid, intCategoryCodeID, intEngagementID, blnIsEngRated}, Me.GetRatingCategoryOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises GetRatingCategoryCompleted only when subscribed.
        ''' </summary>
        Private Sub OnGetRatingCategoryOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetRatingCategoryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRatingCategoryCompleted(Me, New GetRatingCategoryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Two string parameters. The second carries the itemised data as one string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/DeleteRatingItemisedData", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function DeleteRatingItemisedData(ByVal strGuid As String, ByVal strItemizedRatingData As String) As Boolean
            ' DeleteRatingItemisedData and SaveItemisedRatingData take identical arguments. Only
            ' this name string and the action select the server method, so a wrong name would
            ' silently run the other operation.
            Dim results() As Object = Me.Invoke("DeleteRatingItemisedData", New Object() {strGuid, strItemizedRatingData})
            ' The Boolean reply is read from the first slot.
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Begin half of the delete. Pair it with EndDeleteRatingItemisedData.
        ''' </summary>
        Public Function BeginDeleteRatingItemisedData(ByVal strGuid As String, ByVal strItemizedRatingData As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("DeleteRatingItemisedData", New Object() {strGuid, strItemizedRatingData}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Rethrows any request error. Otherwise it returns the Boolean.
        ''' </summary>
        Public Function EndDeleteRatingItemisedData(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub DeleteRatingItemisedDataAsync(ByVal strGuid As String, ByVal strItemizedRatingData As String)
            Me.DeleteRatingItemisedDataAsync(strGuid, strItemizedRatingData, Nothing)
        End Sub

        ''' <summary>
        ''' Caches the completion delegate on the first asynchronous delete.
        ''' </summary>
        Public Overloads Sub DeleteRatingItemisedDataAsync(ByVal strGuid As String, ByVal strItemizedRatingData As String, ByVal userState As Object)
            If (Me.DeleteRatingItemisedDataOperationCompleted Is Nothing) Then
                Me.DeleteRatingItemisedDataOperationCompleted = AddressOf Me.OnDeleteRatingItemisedDataOperationCompleted
            End If
            ' Sends the guid and the data string asynchronously.
            Me.InvokeAsync("DeleteRatingItemisedData", New Object() {strGuid, strItemizedRatingData}, Me.DeleteRatingItemisedDataOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Forwards the delete outcome to subscribers and drops it when none are attached.
        ''' </summary>
        Private Sub OnDeleteRatingItemisedDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteRatingItemisedDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteRatingItemisedDataCompleted(Me, New DeleteRatingItemisedDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same parameter shape as DeleteRatingItemisedData, under a different action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/SaveItemisedRatingData", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function SaveItemisedRatingData(ByVal strGuid As String, ByVal strItemizedRatingData As String) As Boolean
            ' Guid first, then the itemised data string.
            Dim results() As Object = Me.Invoke("SaveItemisedRatingData", New Object() {strGuid, strItemizedRatingData})
            ' First result slot holds the Boolean reply.
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Starts the save without blocking.
        ''' </summary>
        Public Function BeginSaveItemisedRatingData(ByVal strGuid As String, ByVal strItemizedRatingData As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SaveItemisedRatingData", New Object() {strGuid, strItemizedRatingData}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Rethrows errors from the request. Otherwise it returns the Boolean.
        ''' </summary>
        Public Function EndSaveItemisedRatingData(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Delegates with Nothing as userState.
        ''' </summary>
        Public Overloads Sub SaveItemisedRatingDataAsync(ByVal strGuid As String, ByVal strItemizedRatingData As String)
            Me.SaveItemisedRatingDataAsync(strGuid, strItemizedRatingData, Nothing)
        End Sub

        ''' <summary>
        ''' Lazily creates the shared completion delegate.
        ''' </summary>
        Public Overloads Sub SaveItemisedRatingDataAsync(ByVal strGuid As String, ByVal strItemizedRatingData As String, ByVal userState As Object)
            If (Me.SaveItemisedRatingDataOperationCompleted Is Nothing) Then
                Me.SaveItemisedRatingDataOperationCompleted = AddressOf Me.OnSaveItemisedRatingDataOperationCompleted
            End If
            ' Same two-argument array as the blocking save.
            Me.InvokeAsync("SaveItemisedRatingData", New Object() {strGuid, strItemizedRatingData}, Me.SaveItemisedRatingDataOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises SaveItemisedRatingDataCompleted on the context captured at the call, when
        ''' handlers exist.
        ''' </summary>
        Private Sub OnSaveItemisedRatingDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveItemisedRatingDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveItemisedRatingDataCompleted(Me, New SaveItemisedRatingDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Single-parameter operation whose wrapped element uses the lowercase name strguid.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetDataAtReportLoadScreen", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetDataAtReportLoadScreen(ByVal strguid As String) As System.Data.DataSet
            ' The only argument is the guid string. The call blocks until the DataSet arrives.
            Dim results() As Object = Me.Invoke("GetDataAtReportLoadScreen", New Object() {strguid})
            ' The first result is cast to DataSet. A Nothing result stays Nothing.
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Offers the IAsyncResult pattern for this operation. It has no event-based overload or
        ''' completion callback.
        ''' </summary>
        Public Function BeginGetDataAtReportLoadScreen(ByVal strguid As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetDataAtReportLoadScreen", New Object() {strguid}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Waits for the Begin call if it is still running, rethrows errors, and returns the
        ''' DataSet.
        ''' </summary>
        Public Function EndGetDataAtReportLoadScreen(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), System.Data.DataSet)
        End Function
    End Class

End Namespace
