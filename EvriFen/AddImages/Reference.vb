Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace AddImages
    
    ''' <summary>
    ''' Client for the service binding named AddImagesSoap. It inherits transport, XML
    ''' serialization, timeouts, cookies and proxy settings from SoapHttpClientProtocol and adds
    ''' only the per-operation wrappers, the settings-based default URL and the credential rule tied
    ''' to that URL. The DebuggerStepThrough attribute makes the debugger step over these members,
    ''' so to trace a call, break in the caller or in the Completed handler.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="AddImagesSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class AddImages
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' One cached completion delegate per operation, sixteen in all. Each is created the first
        ''' time its Async overload runs and is reused on later calls. Each one points at the
        ''' private On...OperationCompleted method of the same operation, which is the only place
        ''' the operation's Completed event is raised.
        ''' </summary>
        Private CompareGUIDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddImagesValidityOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SubmitEngagementOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckJobsStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddWorksheetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckResubmitValidityOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProcessedbyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ResubmitProcessOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetNoofPagesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TotalPagesAddedBinderOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPublicationDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CreatePagesAndThumbnailOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UploadFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateBinderfileDetailsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTemplateDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Becomes True once the credential mode counts as chosen: by a caller setting
        ''' UseDefaultCredentials, or by the constructor when the starting URL is not local. While
        ''' it is True, the Url setter never changes credentials. It stays False only when the
        ''' constructor itself turned default credentials on for a local endpoint.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Reads the endpoint from application settings, then picks the credential mode from that
        ''' endpoint. The URL assignment goes through the shadowed Url property below, so that
        ''' property's credential rule already applies here.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' The settings value is copied into the URL once per instance, so changing the setting
            ' later does not redirect proxies that already exist.
            Me.Url = My.MySettings.Default.DORLEVIKClasses_AddImages_AddImages
            ' A localhost URL on port 1024 or above gets the process's default credentials. Any
            ' other URL keeps the base class's default for UseDefaultCredentials.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Setting the shadowed property on the previous line marks the choice as explicit,
                ' so the flag has to be cleared after that line, not before. Reversed, the flag
                ' would end up True, and the Url setter would never withdraw these credentials
                ' when the URL later moves to a remote host.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local starting URL the credential mode counts as decided, so no later
                ' URL change touches UseDefaultCredentials on this instance.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base URL so that moving away from a local endpoint can undo credentials the
        ''' constructor turned on. Reading the property simply returns the base value.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three tests must hold: the current URL is local, nobody chose the credential
                ' mode, and the new URL is not local. Example: built with a localhost URL on port
                ' 8080 (credentials on, flag False) and then given a URL on another host,
                ' credentials are turned off; given a localhost URL on port 9000 instead, they
                ' stay on. The old URL is read from MyBase before the assignment below replaces
                ' it. Because of AndAlso, the new value is parsed only when the first two tests
                ' pass, and a value that is not an absolute URI then throws and leaves the URL
                ' unchanged.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes MyBase rather than Me, so the flag stays False. A later move back to
                    ' a localhost URL does not turn credentials on again, because only the
                    ' constructor ever turns them on.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so that any assignment, True or False, records that the caller
        ''' chose the mode.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' From here on the Url setter leaves the credential setting alone for this
                ' instance.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' One event per operation, raised only through the event-based Async overloads; blocking
        ''' and Begin/End calls never raise these events. The base class completes the call through
        ''' an AsyncOperation, so when the call starts on a thread with a synchronization context,
        ''' such as a Windows Forms UI thread, the handler runs back on that context.
        ''' </summary>
        Public Event CompareGUIDCompleted As CompareGUIDCompletedEventHandler
        
        Public Event AddImagesValidityCompleted As AddImagesValidityCompletedEventHandler
        
        Public Event SubmitEngagementCompleted As SubmitEngagementCompletedEventHandler
        
        Public Event CheckJobsStatusCompleted As CheckJobsStatusCompletedEventHandler
        
        Public Event AddWorksheetCompleted As AddWorksheetCompletedEventHandler
        
        Public Event CheckResubmitValidityCompleted As CheckResubmitValidityCompletedEventHandler
        
        Public Event GetProcessedbyCompleted As GetProcessedbyCompletedEventHandler
        
        Public Event ResubmitProcessCompleted As ResubmitProcessCompletedEventHandler
        
        Public Event GetNoofPagesCompleted As GetNoofPagesCompletedEventHandler
        
        Public Event TotalPagesAddedBinderCompleted As TotalPagesAddedBinderCompletedEventHandler
        
        Public Event GetPublicationDataCompleted As GetPublicationDataCompletedEventHandler
        
        Public Event CreatePagesAndThumbnailCompleted As CreatePagesAndThumbnailCompletedEventHandler
        
        Public Event UploadFileCompleted As UploadFileCompletedEventHandler
        
        Public Event UpdateBinderfileDetailsCompleted As UpdateBinderfileDetailsCompletedEventHandler
        
        Public Event UpdateFileCompleted As UpdateFileCompletedEventHandler
        
        Public Event GetTemplateDataCompleted As GetTemplateDataCompletedEventHandler
        
        ''' <summary>
        ''' The attribute fixes the SOAPAction value, the request and response namespaces, and the
        ''' literal, wrapped message shape. The request element is therefore named after the
        ''' operation and holds one child element per parameter, named after that parameter. The
        ''' Begin and Async variants carry no attribute of their own; the base class looks up this
        ''' metadata by the operation name string, so that string must keep matching this method's
        ''' name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CompareGUID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CompareGUID(ByVal strGuid As String) As Boolean
            ' Arguments go into the array in parameter order, and the serializer maps array
            ' positions to parameter elements, so reordering either side silently swaps values. A
            ' SOAP fault from the service is thrown here as a SoapException, and a transport
            ' failure as a WebException.
            Dim results() As Object = Me.Invoke("CompareGUID", New Object() {strGuid})
            ' The first element of the result array is the return value. Under VB conversion
            ' rules, CType turns a Nothing element into False, so a missing value cannot be told
            ' apart from a False answer.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Starts the same request and returns at once. The callback runs on a worker thread when
        ''' the response arrives, and asyncState is exposed as the returned result's AsyncState.
        ''' </summary>
        Public Function BeginCompareGUID(ByVal strGuid As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("CompareGUID", New Object() {strGuid}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Must be given the IAsyncResult returned by BeginCompareGUID on this same instance.
        ''' </summary>
        Public Function EndCompareGUID(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Blocks until the response has arrived, then rethrows any fault or transport error
            ' the call met, so errors on the Begin path surface here rather than at the Begin
            ' call.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState. Use the other overload with a distinct object when several
        ''' calls must be told apart in the handler or cancelled one by one.
        ''' </summary>
        Public Overloads Sub CompareGUIDAsync(ByVal strGuid As String)
            Me.CompareGUIDAsync(strGuid, Nothing)
        End Sub
        
        ''' <summary>
        ''' The result is delivered through CompareGUIDCompleted instead of being returned.
        ''' userState comes back in the event arguments and is also the key CancelAsync uses to find
        ''' this call.
        ''' </summary>
        Public Overloads Sub CompareGUIDAsync(ByVal strGuid As String, ByVal userState As Object)
            ' If two threads pass this check together, each assigns a delegate to the same method,
            ' so both calls still complete through OnCompareGUIDOperationCompleted.
            If (Me.CompareGUIDOperationCompleted Is Nothing) Then
                Me.CompareGUIDOperationCompleted = AddressOf Me.OnCompareGUIDOperationCompleted
            End If
            ' The base class sends the request in the background and later calls the cached
            ' delegate with an InvokeCompletedEventArgs describing the outcome.
            Me.InvokeAsync("CompareGUID", New Object() {strGuid}, Me.CompareGUIDOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Bridges the base class's generic completion arguments to this operation's typed event.
        ''' </summary>
        Private Sub OnCompareGUIDOperationCompleted(ByVal arg As Object)
            ' CompareGUIDCompletedEvent is the hidden delegate field behind the event. With no
            ' subscriber the outcome, including any error, is dropped without notice.
            If (Not (Me.CompareGUIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed through unchanged. A failed
                ' or cancelled call still raises the event, with Error or Cancelled set, instead
                ' of throwing.
                RaiseEvent CompareGUIDCompleted(Me, New CompareGUIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a session id and two integers and returns the service's text unchanged; the client
        ''' attaches no meaning to particular values.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddImagesValidity", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddImagesValidity(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal intDomainId As Integer) As String
            ' Both integers are written as XML int values. The order sessionid, intEngagementID,
            ' intDomainId must mirror the signature.
            Dim results() As Object = Me.Invoke("AddImagesValidity", New Object() {sessionid, intEngagementID, intDomainId})
            ' For String, CType passes Nothing through, so a null result reaches the caller as
            ' Nothing rather than raising an error.
            Return CType(results(0),String)
        End Function
        
        Public Function BeginAddImagesValidity(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal intDomainId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same argument array as the blocking call, built fresh on each call, so later changes
            ' to the caller's variables do not alter a request already started.
            Return Me.BeginInvoke("AddImagesValidity", New Object() {sessionid, intEngagementID, intDomainId}, callback, asyncState)
        End Function
        
        Public Function EndAddImagesValidity(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' The caller must test for Nothing here just as with the blocking call.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub AddImagesValidityAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal intDomainId As Integer)
            Me.AddImagesValidityAsync(sessionid, intEngagementID, intDomainId, Nothing)
        End Sub
        
        ''' <summary>
        ''' The handler for AddImagesValidityCompleted receives the string result through the event
        ''' arguments; when Error is set, the result is not meaningful.
        ''' </summary>
        Public Overloads Sub AddImagesValidityAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal intDomainId As Integer, ByVal userState As Object)
            If (Me.AddImagesValidityOperationCompleted Is Nothing) Then
                Me.AddImagesValidityOperationCompleted = AddressOf Me.OnAddImagesValidityOperationCompleted
            End If
            Me.InvokeAsync("AddImagesValidity", New Object() {sessionid, intEngagementID, intDomainId}, Me.AddImagesValidityOperationCompleted, userState)
        End Sub
        
        Private Sub OnAddImagesValidityOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddImagesValidityCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' An event is raised for each completed call, so a handler attached while several
                ' calls are in flight sees each one in its completion order, not in the order the
                ' calls started.
                RaiseEvent AddImagesValidityCompleted(Me, New AddImagesValidityCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Declared As Object, so the result is whatever the XML serializer builds from an untyped
        ''' response element. The CType to Object below changes nothing, and callers must test the
        ''' runtime type before using the value. The check-box and RENVIVAN values travel as plain text
        ''' exactly as passed.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SubmitEngagement", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SubmitEngagement(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal ChkNotifybymailValue As String, ByVal ChkMakeCCtoownerValue As String, ByVal strNeedsRENVIVAN As String, ByVal intSPVprocessedBy As Integer, ByVal intReturnSentForOCR As Integer, ByVal blnonlyExcelUploaded As Boolean) As Object
            ' Eight values in the exact order of the signature. The two Integer values and the
            ' Boolean are written as typed XML values; mixing up the two adjacent Integer
            ' parameters would go undetected, because both have the same type.
            Dim results() As Object = Me.Invoke("SubmitEngagement", New Object() {sessionid, intEngagementID, ChkNotifybymailValue, ChkMakeCCtoownerValue, strNeedsRENVIVAN, intSPVprocessedBy, intReturnSentForOCR, blnonlyExcelUploaded})
            Return CType(results(0),Object)
        End Function
        
        Public Function BeginSubmitEngagement(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal ChkNotifybymailValue As String, ByVal ChkMakeCCtoownerValue As String, ByVal strNeedsRENVIVAN As String, ByVal intSPVprocessedBy As Integer, ByVal intReturnSentForOCR As Integer, ByVal blnonlyExcelUploaded As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Uses the same operation name and array shape as the blocking call, so a parameter
            ' added to one must be added to all four variants in the same position.
            Return Me.BeginInvoke("SubmitEngagement", New Object() {sessionid, intEngagementID, ChkNotifybymailValue, ChkMakeCCtoownerValue, strNeedsRENVIVAN, intSPVprocessedBy, intReturnSentForOCR, blnonlyExcelUploaded}, callback, asyncState)
        End Function
        
        Public Function EndSubmitEngagement(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Object)
        End Function
        
        Public Overloads Sub SubmitEngagementAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal ChkNotifybymailValue As String, ByVal ChkMakeCCtoownerValue As String, ByVal strNeedsRENVIVAN As String, ByVal intSPVprocessedBy As Integer, ByVal intReturnSentForOCR As Integer, ByVal blnonlyExcelUploaded As Boolean)
            Me.SubmitEngagementAsync(sessionid, intEngagementID, ChkNotifybymailValue, ChkMakeCCtoownerValue, strNeedsRENVIVAN, intSPVprocessedBy, intReturnSentForOCR, blnonlyExcelUploaded, Nothing)
        End Sub
        
        ''' <summary>
        ''' Each call builds a new argument array, so reusing the caller's variables for a second
        ''' submission while the first is pending does not change the first request.
        ''' </summary>
        Public Overloads Sub SubmitEngagementAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal ChkNotifybymailValue As String, ByVal ChkMakeCCtoownerValue As String, ByVal strNeedsRENVIVAN As String, ByVal intSPVprocessedBy As Integer, ByVal intReturnSentForOCR As Integer, ByVal blnonlyExcelUploaded As Boolean, ByVal userState As Object)
            If (Me.SubmitEngagementOperationCompleted Is Nothing) Then
                Me.SubmitEngagementOperationCompleted = AddressOf Me.OnSubmitEngagementOperationCompleted
            End If
            Me.InvokeAsync("SubmitEngagement", New Object() {sessionid, intEngagementID, ChkNotifybymailValue, ChkMakeCCtoownerValue, strNeedsRENVIVAN, intSPVprocessedBy, intReturnSentForOCR, blnonlyExcelUploaded}, Me.SubmitEngagementOperationCompleted, userState)
        End Sub
        
        Private Sub OnSubmitEngagementOperationCompleted(ByVal arg As Object)
            ' When nothing is subscribed, the untyped result of a completed submission is
            ' discarded.
            If (Not (Me.SubmitEngagementCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SubmitEngagementCompleted(Me, New SubmitEngagementCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Two-argument query returning text. GetProcessedby, GetNoofPages, GetPublicationData and
        ''' GetTemplateData take the same two inputs and differ only in operation name and return
        ''' type.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckJobsStatus", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckJobsStatus(ByVal sessionid As String, ByVal intEngagementID As Integer) As String
            ' The session id travels as ordinary text inside the request body, next to the
            ' engagement number.
            Dim results() As Object = Me.Invoke("CheckJobsStatus", New Object() {sessionid, intEngagementID})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginCheckJobsStatus(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The callback and asyncState are passed through to the base class and are not used by
            ' this class.
            Return Me.BeginInvoke("CheckJobsStatus", New Object() {sessionid, intEngagementID}, callback, asyncState)
        End Function
        
        Public Function EndCheckJobsStatus(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub CheckJobsStatusAsync(ByVal sessionid As String, ByVal intEngagementID As Integer)
            Me.CheckJobsStatusAsync(sessionid, intEngagementID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts a status query whose answer arrives in CheckJobsStatusCompleted. The same
        ''' instance can start several, each with its own userState.
        ''' </summary>
        Public Overloads Sub CheckJobsStatusAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal userState As Object)
            If (Me.CheckJobsStatusOperationCompleted Is Nothing) Then
                Me.CheckJobsStatusOperationCompleted = AddressOf Me.OnCheckJobsStatusOperationCompleted
            End If
            Me.InvokeAsync("CheckJobsStatus", New Object() {sessionid, intEngagementID}, Me.CheckJobsStatusOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckJobsStatusOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckJobsStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckJobsStatusCompleted(Me, New CheckJobsStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' strNewsheet is written as one child element per entry inside the element named after the
        ''' parameter; an array of three names produces three child elements.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddWorksheet", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddWorksheet(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal strWorksheet As String, ByVal strNewsheet() As String) As String
            ' The string array is nested as a single element of the outer argument array, not
            ' spread into it; spreading it would push intEngagementID and the others out of
            ' position.
            Dim results() As Object = Me.Invoke("AddWorksheet", New Object() {sessionid, intEngagementID, strWorksheet, strNewsheet})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginAddWorksheet(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal strWorksheet As String, ByVal strNewsheet() As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The array reference, not a copy, is put into the argument list.
            Return Me.BeginInvoke("AddWorksheet", New Object() {sessionid, intEngagementID, strWorksheet, strNewsheet}, callback, asyncState)
        End Function
        
        Public Function EndAddWorksheet(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub AddWorksheetAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal strWorksheet As String, ByVal strNewsheet() As String)
            Me.AddWorksheetAsync(sessionid, intEngagementID, strWorksheet, strNewsheet, Nothing)
        End Sub
        
        Public Overloads Sub AddWorksheetAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal strWorksheet As String, ByVal strNewsheet() As String, ByVal userState As Object)
            If (Me.AddWorksheetOperationCompleted Is Nothing) Then
                Me.AddWorksheetOperationCompleted = AddressOf Me.OnAddWorksheetOperationCompleted
            End If
            ' As with the blocking call, the array travels as one argument among four.
            Me.InvokeAsync("AddWorksheet", New Object() {sessionid, intEngagementID, strWorksheet, strNewsheet}, Me.AddWorksheetOperationCompleted, userState)
        End Sub
        
        Private Sub OnAddWorksheetOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddWorksheetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddWorksheetCompleted(Me, New AddWorksheetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' blnBinder is written as an XML boolean; the string result is returned exactly as the
        ''' service sent it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckResubmitValidity", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckResubmitValidity(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal blnBinder As Boolean) As String
            ' Three values in signature order: text, Integer, Boolean.
            Dim results() As Object = Me.Invoke("CheckResubmitValidity", New Object() {sessionid, intEngagementID, blnBinder})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginCheckResubmitValidity(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal blnBinder As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("CheckResubmitValidity", New Object() {sessionid, intEngagementID, blnBinder}, callback, asyncState)
        End Function
        
        Public Function EndCheckResubmitValidity(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub CheckResubmitValidityAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal blnBinder As Boolean)
            Me.CheckResubmitValidityAsync(sessionid, intEngagementID, blnBinder, Nothing)
        End Sub
        
        Public Overloads Sub CheckResubmitValidityAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal blnBinder As Boolean, ByVal userState As Object)
            If (Me.CheckResubmitValidityOperationCompleted Is Nothing) Then
                Me.CheckResubmitValidityOperationCompleted = AddressOf Me.OnCheckResubmitValidityOperationCompleted
            End If
            ' The result reaches CheckResubmitValidityCompleted; with no subscriber, it is lost.
            Me.InvokeAsync("CheckResubmitValidity", New Object() {sessionid, intEngagementID, blnBinder}, Me.CheckResubmitValidityOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckResubmitValidityOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckResubmitValidityCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckResubmitValidityCompleted(Me, New CheckResubmitValidityCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns a DataSet that the XML serializer rebuilds from the schema and data in the
        ''' response. Tables, columns and types are whatever the service sends, so callers should
        ''' check the table count and column names before indexing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProcessedby", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProcessedby(ByVal sessionid As String, ByVal intEngagementID As Integer) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("GetProcessedby", New Object() {sessionid, intEngagementID})
            ' If the response carries no DataSet, the cast yields Nothing, which callers must test
            ' before reading Tables.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginGetProcessedby(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetProcessedby", New Object() {sessionid, intEngagementID}, callback, asyncState)
        End Function
        
        Public Function EndGetProcessedby(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same Nothing case as the blocking call applies to this result.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetProcessedbyAsync(ByVal sessionid As String, ByVal intEngagementID As Integer)
            Me.GetProcessedbyAsync(sessionid, intEngagementID, Nothing)
        End Sub
        
        Public Overloads Sub GetProcessedbyAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal userState As Object)
            If (Me.GetProcessedbyOperationCompleted Is Nothing) Then
                Me.GetProcessedbyOperationCompleted = AddressOf Me.OnGetProcessedbyOperationCompleted
            End If
            Me.InvokeAsync("GetProcessedby", New Object() {sessionid, intEngagementID}, Me.GetProcessedbyOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProcessedbyOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProcessedbyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProcessedbyCompleted(Me, New GetProcessedbyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Seven values, among them an Integer user id and a Boolean. The result is untyped Object,
        ''' so test its runtime type, for example with TypeOf, before converting it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ResubmitProcess", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ResubmitProcess(ByVal sessionid As String, ByVal strBinderTofull As String, ByVal intEngagementID As Integer, ByVal strSC As String, ByVal blnAllFileUploaded As Boolean, ByVal strNotesAdded As String, ByVal intUserid As Integer) As Object
            ' The array order must follow the signature: session id, text, engagement number,
            ' text, Boolean, text, user id. Three adjacent-looking text fields make a swap easy to
            ' miss.
            Dim results() As Object = Me.Invoke("ResubmitProcess", New Object() {sessionid, strBinderTofull, intEngagementID, strSC, blnAllFileUploaded, strNotesAdded, intUserid})
            Return CType(results(0),Object)
        End Function
        
        Public Function BeginResubmitProcess(ByVal sessionid As String, ByVal strBinderTofull As String, ByVal intEngagementID As Integer, ByVal strSC As String, ByVal blnAllFileUploaded As Boolean, ByVal strNotesAdded As String, ByVal intUserid As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ResubmitProcess", New Object() {sessionid, strBinderTofull, intEngagementID, strSC, blnAllFileUploaded, strNotesAdded, intUserid}, callback, asyncState)
        End Function
        
        Public Function EndResubmitProcess(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Returns the raw response element as Object; the cast below it is a no-op.
            Return CType(results(0),Object)
        End Function
        
        Public Overloads Sub ResubmitProcessAsync(ByVal sessionid As String, ByVal strBinderTofull As String, ByVal intEngagementID As Integer, ByVal strSC As String, ByVal blnAllFileUploaded As Boolean, ByVal strNotesAdded As String, ByVal intUserid As Integer)
            Me.ResubmitProcessAsync(sessionid, strBinderTofull, intEngagementID, strSC, blnAllFileUploaded, strNotesAdded, intUserid, Nothing)
        End Sub
        
        Public Overloads Sub ResubmitProcessAsync(ByVal sessionid As String, ByVal strBinderTofull As String, ByVal intEngagementID As Integer, ByVal strSC As String, ByVal blnAllFileUploaded As Boolean, ByVal strNotesAdded As String, ByVal intUserid As Integer, ByVal userState As Object)
            If (Me.ResubmitProcessOperationCompleted Is Nothing) Then
                Me.ResubmitProcessOperationCompleted = AddressOf Me.OnResubmitProcessOperationCompleted
            End If
            ' Argument order here must match the blocking call exactly; the base class maps both
            ' by the same metadata.
            Me.InvokeAsync("ResubmitProcess", New Object() {sessionid, strBinderTofull, intEngagementID, strSC, blnAllFileUploaded, strNotesAdded, intUserid}, Me.ResubmitProcessOperationCompleted, userState)
        End Sub
        
        Private Sub OnResubmitProcessOperationCompleted(ByVal arg As Object)
            If (Not (Me.ResubmitProcessCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ResubmitProcessCompleted(Me, New ResubmitProcessCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns a DataSet that is read into memory in full before this method returns; nothing
        ''' in this class limits its size.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetNoofPages", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetNoofPages(ByVal sessionid As String, ByVal intEngagementID As Integer) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("GetNoofPages", New Object() {sessionid, intEngagementID})
            ' A Nothing result means the response held no DataSet element.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginGetNoofPages(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetNoofPages", New Object() {sessionid, intEngagementID}, callback, asyncState)
        End Function
        
        Public Function EndGetNoofPages(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetNoofPagesAsync(ByVal sessionid As String, ByVal intEngagementID As Integer)
            Me.GetNoofPagesAsync(sessionid, intEngagementID, Nothing)
        End Sub
        
        Public Overloads Sub GetNoofPagesAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal userState As Object)
            If (Me.GetNoofPagesOperationCompleted Is Nothing) Then
                Me.GetNoofPagesOperationCompleted = AddressOf Me.OnGetNoofPagesOperationCompleted
            End If
            Me.InvokeAsync("GetNoofPages", New Object() {sessionid, intEngagementID}, Me.GetNoofPagesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetNoofPagesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetNoofPagesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetNoofPagesCompleted(Me, New GetNoofPagesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' intPages is a Short, so the page count must fit in -32768..32767. A caller holding an
        ''' Integer of 40000 gets an OverflowException when it is converted to Short, before any
        ''' request is sent; under Option Strict On, that call does not compile.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/TotalPagesAddedBinder", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TotalPagesAddedBinder(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal intPages As Short) As Boolean
            ' The Short value is boxed as a Short and written as an XML short.
            Dim results() As Object = Me.Invoke("TotalPagesAddedBinder", New Object() {sessionid, intEngagementID, intPages})
            ' As with CompareGUID, a Nothing result converts to False.
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginTotalPagesAddedBinder(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal intPages As Short, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("TotalPagesAddedBinder", New Object() {sessionid, intEngagementID, intPages}, callback, asyncState)
        End Function
        
        Public Function EndTotalPagesAddedBinder(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub TotalPagesAddedBinderAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal intPages As Short)
            Me.TotalPagesAddedBinderAsync(sessionid, intEngagementID, intPages, Nothing)
        End Sub
        
        Public Overloads Sub TotalPagesAddedBinderAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal intPages As Short, ByVal userState As Object)
            If (Me.TotalPagesAddedBinderOperationCompleted Is Nothing) Then
                Me.TotalPagesAddedBinderOperationCompleted = AddressOf Me.OnTotalPagesAddedBinderOperationCompleted
            End If
            ' The Short argument is boxed into the array at this point, so its range has already
            ' been checked when the caller converted it.
            Me.InvokeAsync("TotalPagesAddedBinder", New Object() {sessionid, intEngagementID, intPages}, Me.TotalPagesAddedBinderOperationCompleted, userState)
        End Sub
        
        Private Sub OnTotalPagesAddedBinderOperationCompleted(ByVal arg As Object)
            If (Not (Me.TotalPagesAddedBinderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TotalPagesAddedBinderCompleted(Me, New TotalPagesAddedBinderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as GetTemplateData and GetProcessedby: engagement in, DataSet out.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPublicationData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPublicationData(ByVal sessionid As String, ByVal intEngagementID As Integer) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("GetPublicationData", New Object() {sessionid, intEngagementID})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginGetPublicationData(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetPublicationData", New Object() {sessionid, intEngagementID}, callback, asyncState)
        End Function
        
        Public Function EndGetPublicationData(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetPublicationDataAsync(ByVal sessionid As String, ByVal intEngagementID As Integer)
            Me.GetPublicationDataAsync(sessionid, intEngagementID, Nothing)
        End Sub
        
        Public Overloads Sub GetPublicationDataAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal userState As Object)
            If (Me.GetPublicationDataOperationCompleted Is Nothing) Then
                Me.GetPublicationDataOperationCompleted = AddressOf Me.OnGetPublicationDataOperationCompleted
            End If
            ' The DataSet reaches GetPublicationDataCompleted through the event arguments' Results
            ' array.
            Me.InvokeAsync("GetPublicationData", New Object() {sessionid, intEngagementID}, Me.GetPublicationDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPublicationDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPublicationDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPublicationDataCompleted(Me, New GetPublicationDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' File bytes go out base64-encoded inside the XML, and the reply comes back the same way,
        ''' so each message is about a third larger than its data: a 3 MB file becomes roughly 4 MB
        ''' of request text. The attribute on the return value makes the reply decode back into a
        ''' Byte array. Serialization for the Begin and Async variants is driven by this method's
        ''' metadata, so they need no attributes of their own.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CreatePagesAndThumbnail", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreatePagesAndThumbnail(ByVal sessionid As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal arrFileData() As Byte, ByVal FileType As String, ByVal intEngagementID As Integer, ByVal strdomain As String, ByVal intSecNo As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' arrFileData is placed in the argument array as the caller's own array object, not a
            ' copy.
            Dim results() As Object = Me.Invoke("CreatePagesAndThumbnail", New Object() {sessionid, arrFileData, FileType, intEngagementID, strdomain, intSecNo})
            ' A Nothing result stays Nothing after the cast and must be tested before reading
            ' Length.
            Return CType(results(0),Byte())
        End Function
        
        Public Function BeginCreatePagesAndThumbnail(ByVal sessionid As String, ByVal arrFileData() As Byte, ByVal FileType As String, ByVal intEngagementID As Integer, ByVal strdomain As String, ByVal intSecNo As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The byte array goes in position two, between the session id and the file type,
            ' matching the blocking call.
            Return Me.BeginInvoke("CreatePagesAndThumbnail", New Object() {sessionid, arrFileData, FileType, intEngagementID, strdomain, intSecNo}, callback, asyncState)
        End Function
        
        Public Function EndCreatePagesAndThumbnail(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub CreatePagesAndThumbnailAsync(ByVal sessionid As String, ByVal arrFileData() As Byte, ByVal FileType As String, ByVal intEngagementID As Integer, ByVal strdomain As String, ByVal intSecNo As Integer)
            Me.CreatePagesAndThumbnailAsync(sessionid, arrFileData, FileType, intEngagementID, strdomain, intSecNo, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState is the way to match each returned Byte array to the file that produced it when
        ''' several files are processed at once.
        ''' </summary>
        Public Overloads Sub CreatePagesAndThumbnailAsync(ByVal sessionid As String, ByVal arrFileData() As Byte, ByVal FileType As String, ByVal intEngagementID As Integer, ByVal strdomain As String, ByVal intSecNo As Integer, ByVal userState As Object)
            If (Me.CreatePagesAndThumbnailOperationCompleted Is Nothing) Then
                Me.CreatePagesAndThumbnailOperationCompleted = AddressOf Me.OnCreatePagesAndThumbnailOperationCompleted
            End If
            ' The cached delegate is shared by every pending call of this operation; only
            ' userState separates their completions.
            Me.InvokeAsync("CreatePagesAndThumbnail", New Object() {sessionid, arrFileData, FileType, intEngagementID, strdomain, intSecNo}, Me.CreatePagesAndThumbnailOperationCompleted, userState)
        End Sub
        
        Private Sub OnCreatePagesAndThumbnailOperationCompleted(ByVal arg As Object)
            If (Not (Me.CreatePagesAndThumbnailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CreatePagesAndThumbnailCompleted(Me, New CreatePagesAndThumbnailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a file name and its bytes base64-encoded, along with the blnCreateFile Boolean,
        ''' whose effect is decided by the service. The result is untyped Object.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UploadFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadFile(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal strFileName As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal arrFileData() As Byte, ByVal blnCreateFile As Boolean) As Object
            ' Five values in signature order; the byte array is the fourth, after the file name.
            Dim results() As Object = Me.Invoke("UploadFile", New Object() {sessionid, intEngagementID, strFileName, arrFileData, blnCreateFile})
            Return CType(results(0),Object)
        End Function
        
        Public Function BeginUploadFile(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal strFileName As String, ByVal arrFileData() As Byte, ByVal blnCreateFile As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("UploadFile", New Object() {sessionid, intEngagementID, strFileName, arrFileData, blnCreateFile}, callback, asyncState)
        End Function
        
        Public Function EndUploadFile(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Test the runtime type of this Object before converting it.
            Return CType(results(0),Object)
        End Function
        
        Public Overloads Sub UploadFileAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal strFileName As String, ByVal arrFileData() As Byte, ByVal blnCreateFile As Boolean)
            Me.UploadFileAsync(sessionid, intEngagementID, strFileName, arrFileData, blnCreateFile, Nothing)
        End Sub
        
        Public Overloads Sub UploadFileAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal strFileName As String, ByVal arrFileData() As Byte, ByVal blnCreateFile As Boolean, ByVal userState As Object)
            If (Me.UploadFileOperationCompleted Is Nothing) Then
                Me.UploadFileOperationCompleted = AddressOf Me.OnUploadFileOperationCompleted
            End If
            ' The same cached-delegate pattern as the other operations; the outcome arrives in
            ' UploadFileCompleted.
            Me.InvokeAsync("UploadFile", New Object() {sessionid, intEngagementID, strFileName, arrFileData, blnCreateFile}, Me.UploadFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnUploadFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UploadFileCompleted(Me, New UploadFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Filetype and intSocDocType are Short while intISEmail is Integer, so callers must keep
        ''' the first two within the Short range before calling.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateBinderfileDetails", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateBinderfileDetails(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal strfilename As String, ByVal intnoofPages As Integer, ByVal Filetype As Short, ByVal intSocDocType As Short, ByVal intISEmail As Integer) As Boolean
            ' The two Short values are boxed as Short, so the serializer writes them as XML short,
            ' and the Integer values as XML int.
            Dim results() As Object = Me.Invoke("UpdateBinderfileDetails", New Object() {sessionid, intEngagementID, strfilename, intnoofPages, Filetype, intSocDocType, intISEmail})
            ' A Nothing result becomes False through CType, the same as a False answer.
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginUpdateBinderfileDetails(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal strfilename As String, ByVal intnoofPages As Integer, ByVal Filetype As Short, ByVal intSocDocType As Short, ByVal intISEmail As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("UpdateBinderfileDetails", New Object() {sessionid, intEngagementID, strfilename, intnoofPages, Filetype, intSocDocType, intISEmail}, callback, asyncState)
        End Function
        
        Public Function EndUpdateBinderfileDetails(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub UpdateBinderfileDetailsAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal strfilename As String, ByVal intnoofPages As Integer, ByVal Filetype As Short, ByVal intSocDocType As Short, ByVal intISEmail As Integer)
            Me.UpdateBinderfileDetailsAsync(sessionid, intEngagementID, strfilename, intnoofPages, Filetype, intSocDocType, intISEmail, Nothing)
        End Sub
        
        Public Overloads Sub UpdateBinderfileDetailsAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal strfilename As String, ByVal intnoofPages As Integer, ByVal Filetype As Short, ByVal intSocDocType As Short, ByVal intISEmail As Integer, ByVal userState As Object)
            If (Me.UpdateBinderfileDetailsOperationCompleted Is Nothing) Then
                Me.UpdateBinderfileDetailsOperationCompleted = AddressOf Me.OnUpdateBinderfileDetailsOperationCompleted
            End If
            ' Seven arguments in the same order as the blocking call, then the cached delegate and
            ' userState.
            Me.InvokeAsync("UpdateBinderfileDetails", New Object() {sessionid, intEngagementID, strfilename, intnoofPages, Filetype, intSocDocType, intISEmail}, Me.UpdateBinderfileDetailsOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateBinderfileDetailsOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateBinderfileDetailsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateBinderfileDetailsCompleted(Me, New UpdateBinderfileDetailsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Nine arguments, the most of any operation here, mixing strings, integers and a Boolean.
        ''' Every position in the array below must follow the signature.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateFile(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal intUserID As Integer, ByVal strsendocr As String, ByVal strFileName As String, ByVal strSendRENVIVAN As String, ByVal strFilePath As String, ByVal blnonlyExcel As Boolean, ByVal intnoofExcelSheets As Integer) As String
            ' strFileName and strFilePath are adjacent text values of the same type, so a swap
            ' between them compiles and goes unnoticed until the service acts on it.
            Dim results() As Object = Me.Invoke("UpdateFile", New Object() {sessionid, intEngagementID, intUserID, strsendocr, strFileName, strSendRENVIVAN, strFilePath, blnonlyExcel, intnoofExcelSheets})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginUpdateFile(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal intUserID As Integer, ByVal strsendocr As String, ByVal strFileName As String, ByVal strSendRENVIVAN As String, ByVal strFilePath As String, ByVal blnonlyExcel As Boolean, ByVal intnoofExcelSheets As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("UpdateFile", New Object() {sessionid, intEngagementID, intUserID, strsendocr, strFileName, strSendRENVIVAN, strFilePath, blnonlyExcel, intnoofExcelSheets}, callback, asyncState)
        End Function
        
        Public Function EndUpdateFile(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A Nothing result comes back as Nothing.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub UpdateFileAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal intUserID As Integer, ByVal strsendocr As String, ByVal strFileName As String, ByVal strSendRENVIVAN As String, ByVal strFilePath As String, ByVal blnonlyExcel As Boolean, ByVal intnoofExcelSheets As Integer)
            Me.UpdateFileAsync(sessionid, intEngagementID, intUserID, strsendocr, strFileName, strSendRENVIVAN, strFilePath, blnonlyExcel, intnoofExcelSheets, Nothing)
        End Sub
        
        Public Overloads Sub UpdateFileAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal intUserID As Integer, ByVal strsendocr As String, ByVal strFileName As String, ByVal strSendRENVIVAN As String, ByVal strFilePath As String, ByVal blnonlyExcel As Boolean, ByVal intnoofExcelSheets As Integer, ByVal userState As Object)
            If (Me.UpdateFileOperationCompleted Is Nothing) Then
                Me.UpdateFileOperationCompleted = AddressOf Me.OnUpdateFileOperationCompleted
            End If
            ' The nine values are captured into a new array for each call.
            Me.InvokeAsync("UpdateFile", New Object() {sessionid, intEngagementID, intUserID, strsendocr, strFileName, strSendRENVIVAN, strFilePath, blnonlyExcel, intnoofExcelSheets}, Me.UpdateFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateFileCompleted(Me, New UpdateFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Two inputs, DataSet out. As with the other DataSet results, its tables and columns are
        ''' set by the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTemplateData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTemplateData(ByVal sessionid As String, ByVal intEngagementID As Integer) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("GetTemplateData", New Object() {sessionid, intEngagementID})
            ' A Nothing result means no DataSet came back.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginGetTemplateData(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetTemplateData", New Object() {sessionid, intEngagementID}, callback, asyncState)
        End Function
        
        Public Function EndGetTemplateData(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetTemplateDataAsync(ByVal sessionid As String, ByVal intEngagementID As Integer)
            Me.GetTemplateDataAsync(sessionid, intEngagementID, Nothing)
        End Sub
        
        Public Overloads Sub GetTemplateDataAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal userState As Object)
            If (Me.GetTemplateDataOperationCompleted Is Nothing) Then
                Me.GetTemplateDataOperationCompleted = AddressOf Me.OnGetTemplateDataOperationCompleted
            End If
            ' The result reaches GetTemplateDataCompleted as the first element of the event's
            ' Results.
            Me.InvokeAsync("GetTemplateData", New Object() {sessionid, intEngagementID}, Me.GetTemplateDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTemplateDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTemplateDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTemplateDataCompleted(Me, New GetTemplateDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards to the base class, which cancels the pending event-based call registered under
        ''' this userState. The Completed handler then sees Cancelled set.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' A URL counts as local when its host is the name localhost, compared without regard to
        ''' case, on a port of 1024 or above. Only that name matches, so an IP address or the
        ''' machine's own name counts as remote.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal serviceUrl As String) As Boolean
            ' Nothing, and the String.Empty instance, return False without any parsing.
            If ((serviceUrl Is Nothing)  _
                        OrElse (serviceUrl Is String.Empty)) Then
                Return false
            End If
            ' The Uri constructor needs an absolute URI. A relative or malformed value throws
            ' UriFormatException, which propagates to the constructor or to the Url setter that
            ' called this method.
            Dim wsUri As System.Uri = New System.Uri(serviceUrl)
            ' Uri.Port returns the scheme's default when the URL names no port. A localhost URL
            ' without a port is therefore port 80 for http or 443 for https and counts as remote,
            ' while the same URL on port 8080 counts as local.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
