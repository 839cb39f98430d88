' Client proxy for a SOAP web service. Each remote operation can be called three ways: as a
' blocking call, as a Begin/End pair built on BeginInvoke and EndInvoke, or as an event-based
' ...Async call whose outcome arrives through a matching ...Completed event. The base
' SoapHttpClientProtocol turns the argument array into a document-literal wrapped request and
' returns the response values as an Object array, with element 0 holding the operation's return
' value. On the event path, a per-operation SendOrPostCallback field is created on first use, and
' the base class calls it when the request ends. The private handler then turns the
' InvokeCompletedEventArgs into a typed event args object, and the args classes below expose that
' value through a Result property that rethrows any error or cancellation first.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace development
    
    Partial Public Class SPDatabaseService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Cached completion delegate for SavePrintSetUpAsync. It stays Nothing until the first
        ''' async call on this instance, which then sets it once. Later calls reuse the same
        ''' delegate, so every pending SavePrintSetUp call on this proxy reports back through
        ''' OnSavePrintSetUpOperationCompleted.
        ''' </summary>
        Private SavePrintSetUpOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Same lazily cached delegate as the field above, but for SubmitEngagementAsync. It is
        ''' shared by all of that operation's overlapping calls on this instance.
        ''' </summary>
        Private SubmitEngagementOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Lazily cached completion delegate for CheckDEO_Ref_DataAsync. It is filled on first use
        ''' and routes every completion to OnCheckDEO_Ref_DataOperationCompleted.
        ''' </summary>
        Private CheckDEO_Ref_DataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Lazily cached completion delegate for InsertErrorLogAsync. It is filled on first use and
        ''' routes every completion to OnInsertErrorLogOperationCompleted.
        ''' </summary>
        Private InsertErrorLogOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Finishes an asynchronous SavePrintSetUp request started through BeginInvoke. EndInvoke
        ''' blocks until the response arrives, and it rethrows any SOAP fault or transport failure
        ''' from the request. The asyncResult must be the one returned for this same operation, or
        ''' the base class cannot match it to its pending call.
        ''' </summary>
        Public Function EndSavePrintSetUp(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Element 0 of the response array is the operation's return value. CType unboxes it,
            ' and because Option Strict is off, a Nothing element becomes 0 rather than an
            ' exception.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as userState. The completion event then carries
        ''' no way to tell overlapping SavePrintSetUp calls apart, so use the other overload when
        ''' several may be in flight.
        ''' </summary>
        Public Overloads Sub SavePrintSetUpAsync(ByVal strguid As String, ByVal eng() As Byte)
            Me.SavePrintSetUpAsync(strguid, eng, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the request without blocking and returns at once. The result arrives later
        ''' through the SavePrintSetUpCompleted event, and userState comes back unchanged in the
        ''' event args so the caller can match the reply to this request.
        ''' </summary>
        Public Overloads Sub SavePrintSetUpAsync(ByVal strguid As String, ByVal eng() As Byte, ByVal userState As Object)
            ' The delegate is built only once per proxy instance. Skipping this check would
            ' allocate a new delegate on each call, but the routing would stay the same.
            If (Me.SavePrintSetUpOperationCompleted Is Nothing) Then
                Me.SavePrintSetUpOperationCompleted = AddressOf Me.OnSavePrintSetUpOperationCompleted
            End If
            ' The operation name must match the name the service expects, and the array order must
            ' match the order of the method parameters (strguid, then eng). The byte array is sent
            ' base64-encoded in the XML body.
            Me.InvokeAsync("SavePrintSetUp", New Object() {strguid, eng}, Me.SavePrintSetUpOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the base class signals that a SavePrintSetUp request has ended, on the
        ''' synchronization context that was current when the call started (for example a UI
        ''' thread). arg is always the InvokeCompletedEventArgs that the base class supplies.
        ''' </summary>
        Private Sub OnSavePrintSetUpOperationCompleted(ByVal arg As Object)
            ' In VB, Not binds looser than Is, so this tests whether any handler is attached. With
            ' no subscribers, the event args object is never built and the result is silently
            ' dropped.
            If (Not (Me.SavePrintSetUpCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied into the typed args. The
                ' value is only read later through Result, which throws if the call failed or was
                ' cancelled.
                RaiseEvent SavePrintSetUpCompleted(Me, New SavePrintSetUpCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The SOAPAction header and both namespaces must equal what the service publishes. With
        ''' Literal and Wrapped, the arguments travel as child elements of one element named after
        ''' the operation, and each element is named after its VB parameter. Renaming a parameter
        ''' such as strGuid therefore changes the XML on the wire.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/SubmitEngagement", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SubmitEngagement(ByVal strGuid As String, ByVal intEngagementId As Integer, ByVal intSendTo As Integer, ByVal intSendFor As Integer, ByVal strusername As String, ByVal intDomainStatusId As Integer) As Boolean
            ' Blocks the calling thread until the response arrives, and throws on a SOAP fault or
            ' network error. The name passed to Invoke must equal the name of this attributed
            ' method, because the base class finds the method's metadata by that name. The array
            ' must list all six arguments in declaration order.
            Dim results() As Object = Me.Invoke("SubmitEngagement", New Object() {strGuid, intEngagementId, intSendTo, intSendFor, strusername, intDomainStatusId})
            ' A Nothing return value becomes False under CType, so a missing result cannot be told
            ' apart from an explicit False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Starts SubmitEngagement on a background request and returns an IAsyncResult straight
        ''' away. callback, if given, is called when the response arrives, and asyncState comes back
        ''' as IAsyncResult.AsyncState. EndSubmitEngagement must then be called with this
        ''' IAsyncResult to get the value or the exception.
        ''' </summary>
        Public Function BeginSubmitEngagement(ByVal strGuid As String, ByVal intEngagementId As Integer, ByVal intSendTo As Integer, ByVal intSendFor As Integer, ByVal strusername As String, ByVal intDomainStatusId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SubmitEngagement", New Object() {strGuid, intEngagementId, intSendTo, intSendFor, strusername, intDomainStatusId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Blocks until the request tied to asyncResult completes. It rethrows any fault raised by
        ''' the service, then converts element 0 to Boolean the same way as the blocking call.
        ''' </summary>
        Public Function EndSubmitEngagement(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Overload with a Nothing userState. This is fine when only one SubmitEngagement call is
        ''' pending, because Nothing cannot tell replies apart.
        ''' </summary>
        Public Overloads Sub SubmitEngagementAsync(ByVal strGuid As String, ByVal intEngagementId As Integer, ByVal intSendTo As Integer, ByVal intSendFor As Integer, ByVal strusername As String, ByVal intDomainStatusId As Integer)
            Me.SubmitEngagementAsync(strGuid, intEngagementId, intSendTo, intSendFor, strusername, intDomainStatusId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based form of SubmitEngagement. It returns immediately, and the outcome arrives
        ''' through SubmitEngagementCompleted along with the userState given here.
        ''' </summary>
        Public Overloads Sub SubmitEngagementAsync(ByVal strGuid As String, ByVal intEngagementId As Integer, ByVal intSendTo As Integer, ByVal intSendFor As Integer, ByVal strusername As String, ByVal intDomainStatusId As Integer, ByVal userState As Object)
            ' The completion delegate is created once, on the first event-based call, and then
            ' reused.
            If (Me.SubmitEngagementOperationCompleted Is Nothing) Then
                Me.SubmitEngagementOperationCompleted = AddressOf Me.OnSubmitEngagementOperationCompleted
            End If
            ' Uses the same operation name and argument order as the blocking call. Only the
            ' delivery of the result differs: it is posted back through the cached delegate
            ' instead of being returned.
            Me.InvokeAsync("SubmitEngagement", New Object() {strGuid, intEngagementId, intSendTo, intSendFor, strusername, intDomainStatusId}, Me.SubmitEngagementOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for SubmitEngagementAsync. It runs on the context the call started
        ''' from and raises the public event only when someone is listening.
        ''' </summary>
        Private Sub OnSubmitEngagementOperationCompleted(ByVal arg As Object)
            If (Not (Me.SubmitEngagementCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args keep the raw results array. Result converts element 0 to Boolean
                ' only when read, after checking Error and Cancelled.
                RaiseEvent SubmitEngagementCompleted(Me, New SubmitEngagementCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The return element is declared as base64Binary, so the XML text of the response is
        ''' decoded into a byte array before it reaches the caller.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/CheckDEO_Ref_Data", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckDEO_Ref_Data(ByVal strGuid As String, ByVal strCommasepValue As String, ByVal intEngID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Sends the guid, the string strCommasepValue exactly as given, and the integer id, in
            ' that order. The call blocks until the service replies.
            Dim results() As Object = Me.Invoke("CheckDEO_Ref_Data", New Object() {strGuid, strCommasepValue, intEngID})
            ' A missing return element stays Nothing here, because CType to a Byte array does not
            ' replace Nothing with an empty array. Callers should check for Nothing before reading
            ' Length.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Begin half of the CheckDEO_Ref_Data pair. Its IAsyncResult must later go to
        ''' EndCheckDEO_Ref_Data.
        ''' </summary>
        Public Function BeginCheckDEO_Ref_Data(ByVal strGuid As String, ByVal strCommasepValue As String, ByVal intEngID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("CheckDEO_Ref_Data", New Object() {strGuid, strCommasepValue, intEngID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Waits for the matching request, rethrows any failure, and returns the decoded bytes,
        ''' which may be Nothing.
        ''' </summary>
        Public Function EndCheckDEO_Ref_Data(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Overload that leaves userState as Nothing.
        ''' </summary>
        Public Overloads Sub CheckDEO_Ref_DataAsync(ByVal strGuid As String, ByVal strCommasepValue As String, ByVal intEngID As Integer)
            Me.CheckDEO_Ref_DataAsync(strGuid, strCommasepValue, intEngID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based CheckDEO_Ref_Data. The decoded bytes arrive through
        ''' CheckDEO_Ref_DataCompleted, together with the userState given here.
        ''' </summary>
        Public Overloads Sub CheckDEO_Ref_DataAsync(ByVal strGuid As String, ByVal strCommasepValue As String, ByVal intEngID As Integer, ByVal userState As Object)
            If (Me.CheckDEO_Ref_DataOperationCompleted Is Nothing) Then
                Me.CheckDEO_Ref_DataOperationCompleted = AddressOf Me.OnCheckDEO_Ref_DataOperationCompleted
            End If
            ' The argument order (guid, comma-separated string, engagement id) must match the
            ' parameter order of the attributed method.
            Me.InvokeAsync("CheckDEO_Ref_Data", New Object() {strGuid, strCommasepValue, intEngID}, Me.CheckDEO_Ref_DataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when a CheckDEO_Ref_Data request ends. It forwards the outcome only when a handler
        ''' is attached.
        ''' </summary>
        Private Sub OnCheckDEO_Ref_DataOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckDEO_Ref_DataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the response in CheckDEO_Ref_DataCompletedEventArgs, whose Result gives
                ' the byte array or throws the stored error.
                RaiseEvent CheckDEO_Ref_DataCompleted(Me, New CheckDEO_Ref_DataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same document-literal wrapped binding as the other operations. The service sends back no
        ''' return value for this one.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/InsertErrorLog", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub InsertErrorLog(ByVal strFileName As String, ByVal strXMLData As String, ByVal intEngagementId As Integer)
            ' The results array from Invoke is discarded because the operation returns nothing. A
            ' SOAP fault or network failure is still thrown to the caller.
            Me.Invoke("InsertErrorLog", New Object() {strFileName, strXMLData, intEngagementId})
        End Sub
        
        ''' <summary>
        ''' Begin half of InsertErrorLog. It returns at once, and the request runs in the
        ''' background.
        ''' </summary>
        Public Function BeginInsertErrorLog(ByVal strFileName As String, ByVal strXMLData As String, ByVal intEngagementId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("InsertErrorLog", New Object() {strFileName, strXMLData, intEngagementId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns no value, but it must still be called. A failure in the background request
        ''' surfaces only as an exception here.
        ''' </summary>
        Public Sub EndInsertErrorLog(ByVal asyncResult As System.IAsyncResult)
            Me.EndInvoke(asyncResult)
        End Sub
        
        ''' <summary>
        ''' Overload with a Nothing userState, for cases where the caller does not need to match
        ''' replies to calls.
        ''' </summary>
        Public Overloads Sub InsertErrorLogAsync(ByVal strFileName As String, ByVal strXMLData As String, ByVal intEngagementId As Integer)
            Me.InsertErrorLogAsync(strFileName, strXMLData, intEngagementId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based InsertErrorLog. Completion and any failure are reported through
        ''' InsertErrorLogCompleted.
        ''' </summary>
        Public Overloads Sub InsertErrorLogAsync(ByVal strFileName As String, ByVal strXMLData As String, ByVal intEngagementId As Integer, ByVal userState As Object)
            If (Me.InsertErrorLogOperationCompleted Is Nothing) Then
                Me.InsertErrorLogOperationCompleted = AddressOf Me.OnInsertErrorLogOperationCompleted
            End If
            ' Passes the file name, the XML text and the engagement id in the method's declared
            ' parameter order.
            Me.InvokeAsync("InsertErrorLog", New Object() {strFileName, strXMLData, intEngagementId}, Me.InsertErrorLogOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when an InsertErrorLog request ends, and raises the event only if a handler is
        ''' attached.
        ''' </summary>
        Private Sub OnInsertErrorLogOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertErrorLogCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' There is no return value, so the plain AsyncCompletedEventArgs is enough.
                ' Handlers should check e.Error and e.Cancelled, because nothing rethrows them.
                RaiseEvent InsertErrorLogCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending event-based call that was started with this same userState object.
        ''' Its completed event then reports Cancelled as True, so reading Result throws. Shadows
        ''' hides the base member only for callers typed as SPDatabaseService; the behavior is the
        ''' same either way, because it simply forwards.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Tells whether a service URL points to a high port on the local machine. An empty or
        ''' Nothing URL returns False before any parsing.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Is compares references here, so only the String.Empty instance itself is caught by
            ' this test. An empty string built some other way goes on to New Uri.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' Needs an absolute URL. A relative or malformed string makes the Uri constructor
            ' throw UriFormatException rather than return False.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                ' Reached only for the host name localhost with a port of 1024 or higher.
                Return true
            End If
            ' Any other host, or localhost on a port below 1024, ends up here.
            Return false
        End Function
        
        ''' <summary>
        ''' Raised from OnSavePrintSetUpOperationCompleted. VB stores its handler list in the hidden
        ''' SavePrintSetUpCompletedEvent field, which that method tests before raising.
        ''' </summary>
        Public Event SavePrintSetUpCompleted As SavePrintSetUpCompletedEventHandler
        
        ''' <summary>
        ''' Raised once for each finished SubmitEngagementAsync call, on the context the call
        ''' started from, and only while at least one handler is attached.
        ''' </summary>
        Public Event SubmitEngagementCompleted As SubmitEngagementCompletedEventHandler
        
        ''' <summary>
        ''' Raised once for each finished CheckDEO_Ref_DataAsync call. Its args give the decoded
        ''' bytes through Result.
        ''' </summary>
        Public Event CheckDEO_Ref_DataCompleted As CheckDEO_Ref_DataCompletedEventHandler
        
        ''' <summary>
        ''' Raised once for each finished InsertErrorLogAsync call, with plain
        ''' AsyncCompletedEventArgs that carry no result.
        ''' </summary>
        Public Event InsertErrorLogCompleted As InsertErrorLogCompletedEventHandler
    End Class
    
    ''' <summary>
    ''' Callback signature used when PortingErrorDetail finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub PortingErrorDetailCompletedEventHandler(ByVal sender As Object, ByVal e As PortingErrorDetailCompletedEventArgs)

    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over these members, and DesignerCategory code
    ''' makes the IDE open the class in the code editor instead of a designer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class PortingErrorDetailCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw response values from the finished call. Element 0 is the return value, and the array
        ''' may be Nothing when the call failed or was cancelled.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly can create these args. They are expected to be
        ''' filled from an InvokeCompletedEventArgs, the same way the SPDatabaseService handlers
        ''' above build theirs.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class stores the error, the cancel flag and the user state, which
            ' RaiseExceptionIfNecessary checks later.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The typed return value of the finished call. It is computed each time it is read, not
        ''' stored.
        ''' </summary>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Throws first if the call failed, wrapping the stored error in a
                ' TargetInvocationException, or if it was cancelled, as an
                ' InvalidOperationException. This guard keeps the next line from indexing a
                ' results array that may be Nothing.
                Me.RaiseExceptionIfNecessary
                ' Returns the byte array from element 0, or Nothing if the service sent no value.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetComplexityData finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetComplexityDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetComplexityDataCompletedEventArgs)

    ''' <summary>
    ''' Same shape as the previous args class: a raw results array plus a guarded, typed Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetComplexityDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Response values for the finished GetComplexityData call. Only element 0 is read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Filled from the base call's Results, Error, Cancelled and UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                ' Rethrows the stored failure or cancellation before the array is touched.
                Me.RaiseExceptionIfNecessary
                ' Result is a byte array, and Nothing stays Nothing.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetScheduleDAndTTCount finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetScheduleDAndTTCountCompletedEventHandler(ByVal sender As Object, ByVal e As GetScheduleDAndTTCountCompletedEventArgs)

    ''' <summary>
    ''' Args whose Result is a DataSet rather than raw bytes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetScheduleDAndTTCountCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the deserialized response, where element 0 is expected to be a DataSet.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Guard: reading Result after a failed or cancelled call throws instead of
                ' returning partial data.
                Me.RaiseExceptionIfNecessary
                ' CType requires element 0 to be a DataSet or Nothing. Any other object type
                ' raises InvalidCastException.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when SaveComplexityData finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub SaveComplexityDataCompletedEventHandler(ByVal sender As Object, ByVal e As SaveComplexityDataCompletedEventArgs)

    ''' <summary>
    ''' Args for SaveComplexityData, with a byte array Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SaveComplexityDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Keeps the results array reference as passed, together with the base completion state.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                ' Must run before the cast, because a failed call may leave the results array as
                ' Nothing.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetTaxSoftwarePath finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetTaxSoftwarePathCompletedEventHandler(ByVal sender As Object, ByVal e As GetTaxSoftwarePathCompletedEventArgs)

    ''' <summary>
    ''' Args for GetTaxSoftwarePath. Its Result is a byte array, not a path string.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTaxSoftwarePathCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                ' Throws for a failed or cancelled call, so handlers should check e.Error first
                ' when they want to avoid exceptions.
                Me.RaiseExceptionIfNecessary
                ' Returns element 0 as a byte array, or Nothing when the service sent no value.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetForeignCurrencyAmounts finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetForeignCurrencyAmountsCompletedEventHandler(ByVal sender As Object, ByVal e As GetForeignCurrencyAmountsCompletedEventArgs)

    ''' <summary>
    ''' Args for GetForeignCurrencyAmounts, with a DataSet Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetForeignCurrencyAmountsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Throws on error or cancellation before element 0 is read.
                Me.RaiseExceptionIfNecessary
                ' Element 0 must be a DataSet or Nothing, or the cast fails.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when PopulateCurrencyStatus finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub PopulateCurrencyStatusCompletedEventHandler(ByVal sender As Object, ByVal e As PopulateCurrencyStatusCompletedEventArgs)

    ''' <summary>
    ''' Args whose Result is a Boolean.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class PopulateCurrencyStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                ' The guard comes first, so a failed call throws instead of reporting False.
                Me.RaiseExceptionIfNecessary
                ' A Nothing element converts to False, so a missing value reads the same as an
                ' explicit False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetOrganizerPageId finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetOrganizerPageIdCompletedEventHandler(ByVal sender As Object, ByVal e As GetOrganizerPageIdCompletedEventArgs)

    ''' <summary>
    ''' Args whose Result is an Integer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetOrganizerPageIdCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Integer
            Get
                ' Throws on a stored error or cancellation before the value is unboxed.
                Me.RaiseExceptionIfNecessary
                ' Unboxes element 0. A Nothing element gives 0 rather than an exception.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetFaxFormFieldName finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetFaxFormFieldNameCompletedEventHandler(ByVal sender As Object, ByVal e As GetFaxFormFieldNameCompletedEventArgs)

    ''' <summary>
    ''' Args for GetFaxFormFieldName, with a DataSet Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetFaxFormFieldNameCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Guard against reading the value of a failed or cancelled call.
                Me.RaiseExceptionIfNecessary
                ' Returns element 0 as a DataSet. Any other type raises InvalidCastException.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Signature for handlers of a CompareGUID completion. e is the typed args class below, so
    ''' handlers read the Boolean through e.Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub CompareGUIDCompletedEventHandler(ByVal sender As Object, ByVal e As CompareGUIDCompletedEventArgs)

    ''' <summary>
    ''' Args for CompareGUID, whose Result is a Boolean.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CompareGUIDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws if the call failed or was cancelled, so a comparison that never finished
                ' cannot read as False.
                Me.RaiseExceptionIfNecessary
                ' A Nothing element converts to False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetVariances2007 finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetVariances2007CompletedEventHandler(ByVal sender As Object, ByVal e As GetVariances2007CompletedEventArgs)

    ''' <summary>
    ''' Args for GetVariances2007, with a byte array Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetVariances2007CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                ' Rethrows the stored failure or cancellation first.
                Me.RaiseExceptionIfNecessary
                ' Returns element 0 as bytes, or Nothing.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when PopulateLSDMTData finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub PopulateLSDMTDataCompletedEventHandler(ByVal sender As Object, ByVal e As PopulateLSDMTDataCompletedEventArgs)

    ''' <summary>
    ''' Args for PopulateLSDMTData, with a byte array Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class PopulateLSDMTDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                ' Guard before the array is indexed.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when SaveVariance2007 finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub SaveVariance2007CompletedEventHandler(ByVal sender As Object, ByVal e As SaveVariance2007CompletedEventArgs)

    ''' <summary>
    ''' Args for SaveVariance2007, with an Integer Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SaveVariance2007CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Integer
            Get
                ' Throws before unboxing if the call did not succeed.
                Me.RaiseExceptionIfNecessary
                ' A Nothing element reads as 0.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when SaveBatchVariance2007 finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub SaveBatchVariance2007CompletedEventHandler(ByVal sender As Object, ByVal e As SaveBatchVariance2007CompletedEventArgs)

    ''' <summary>
    ''' Args for SaveBatchVariance2007, with a byte array Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SaveBatchVariance2007CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                ' Guard against reading after a failure or cancellation.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when UpdateOldVariance2007 finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub UpdateOldVariance2007CompletedEventHandler(ByVal sender As Object, ByVal e As UpdateOldVariance2007CompletedEventArgs)

    ''' <summary>
    ''' Args for UpdateOldVariance2007, with a byte array Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateOldVariance2007CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                ' Rethrows any stored error before the value is read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when DeleteVariance2007 finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub DeleteVariance2007CompletedEventHandler(ByVal sender As Object, ByVal e As DeleteVariance2007CompletedEventArgs)

    ''' <summary>
    ''' Args for DeleteVariance2007, with an Integer Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DeleteVariance2007CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Integer
            Get
                ' Throws on failure or cancellation, so 0 is never returned for a call that did
                ' not complete.
                Me.RaiseExceptionIfNecessary
                ' Unboxes element 0, and Nothing becomes 0.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when ImportTRPFx finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub ImportTRPFxCompletedEventHandler(ByVal sender As Object, ByVal e As ImportTRPFxCompletedEventArgs)

    ''' <summary>
    ''' Args for ImportTRPFx, with a byte array Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ImportTRPFxCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                ' Guard before the cast.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when SaveVarianceOnSubmit finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub SaveVarianceOnSubmitCompletedEventHandler(ByVal sender As Object, ByVal e As SaveVarianceOnSubmitCompletedEventArgs)

    ''' <summary>
    ''' Args for SaveVarianceOnSubmit, whose Result is a String.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SaveVarianceOnSubmitCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Rethrows the stored failure or cancellation first.
                Me.RaiseExceptionIfNecessary
                ' A Nothing element stays Nothing, so an absent string is not turned into an empty
                ' one.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when UpdateDiffVarianceData finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub UpdateDiffVarianceDataCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateDiffVarianceDataCompletedEventArgs)

    ''' <summary>
    ''' Args for UpdateDiffVarianceData, with a String Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateDiffVarianceDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Guard before element 0 is read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetWizardURL finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetWizardURLCompletedEventHandler(ByVal sender As Object, ByVal e As GetWizardURLCompletedEventArgs)

    ''' <summary>
    ''' Args for GetWizardURL, with a String Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetWizardURLCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Throws if the call failed or was cancelled.
                Me.RaiseExceptionIfNecessary
                ' Returns the string as received, and Nothing when absent.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetDiagnosticData finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetDiagnosticDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetDiagnosticDataCompletedEventArgs)

    ''' <summary>
    ''' Args for GetDiagnosticData, with a DataSet Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDiagnosticDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Guard before the cast.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when UpdateDiagnosticData finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub UpdateDiagnosticDataCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateDiagnosticDataCompletedEventArgs)

    ''' <summary>
    ''' Args whose Result is typed only as Object.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateDiagnosticDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Object
            Get
                ' Rethrows any stored error first.
                Me.RaiseExceptionIfNecessary
                ' No conversion takes place, so the caller gets whatever object the deserializer
                ' produced for element 0 and must test its type.
                Return CType(Me.results(0),Object)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetSPPolicy finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetSPPolicyCompletedEventHandler(ByVal sender As Object, ByVal e As GetSPPolicyCompletedEventArgs)

    ''' <summary>
    ''' Args for GetSPPolicy, with a DataSet Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetSPPolicyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Throws on failure or cancellation.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when GetImage finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetImageCompletedEventHandler(ByVal sender As Object, ByVal e As GetImageCompletedEventArgs)

    ''' <summary>
    ''' Args for GetImage, with a byte array Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetImageCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                ' Guard before the bytes are read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when UpdateReferenceFormID finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub UpdateReferenceFormIDCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateReferenceFormIDCompletedEventArgs)

    ''' <summary>
    ''' Args for UpdateReferenceFormID, whose Result is an untyped Object.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateReferenceFormIDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Object
            Get
                ' Rethrows the stored failure or cancellation first.
                Me.RaiseExceptionIfNecessary
                ' Returns element 0 unchanged, and callers must cast it themselves.
                Return CType(Me.results(0),Object)
            End Get
        End Property
    End Class
    

    ''' <summary>
    ''' Callback signature used when InsertErrorLog finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub InsertErrorLogCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
End Namespace
