' Calls a SOAP web service over HTTP for the rest of the program, exposing each of its sixteen
' remote operations as local methods on one client class. Every operation has three calling
' styles, all funnelling into the base protocol class. The blocking style goes through Invoke, the
' Begin/End pair through BeginInvoke and EndInvoke, and the event style hands InvokeAsync a cached
' callback that later raises a typed Completed event. Arguments travel as a positional object
' array, and the first element of the returned array is cast to the declared result type. The
' endpoint comes from application settings at construction, and the Url and UseDefaultCredentials
' wrappers share one flag so that default credentials granted automatically to a localhost
' endpoint are dropped when the client moves to another host.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace localhost
''' <summary>
''' The binding attribute and each method's SoapDocumentMethod attribute fix the SOAPAction header
''' and the XML namespace of every element sent and read, so editing either changes what the server
''' receives. Each instance holds its own event subscriptions, cached callbacks and pending
''' event-style calls, so handlers attached to one instance never see completions of calls started
''' on another.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Web.Services.WebServiceBindingAttribute(Name:="AddImagesSoap", [Namespace]:="http://tempuri.org/")>  _
Public Class AddImages
    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
    
    ''' <summary>
    ''' Completion delegate for CompareGUIDAsync, created on the first event-style call and reused
    ''' after that. It stays Nothing for a client that only uses the blocking or Begin/End forms.
    ''' </summary>
    Private CompareGUIDOperationCompleted As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Same lazy cache, bound to OnAddImagesValidityOperationCompleted on first use of
    ''' AddImagesValidityAsync.
    ''' </summary>
    Private AddImagesValidityOperationCompleted As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Lazy cache for SubmitEngagementAsync's completion handler.
    ''' </summary>
    Private SubmitEngagementOperationCompleted As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Lazy cache for CheckJobsStatusAsync's completion handler.
    ''' </summary>
    Private CheckJobsStatusOperationCompleted As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Lazy cache for AddWorksheetAsync's completion handler.
    ''' </summary>
    Private AddWorksheetOperationCompleted As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Lazy cache for CheckResubmitValidityAsync's completion handler.
    ''' </summary>
    Private CheckResubmitValidityOperationCompleted As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Lazy cache for GetProcessedbyAsync's completion handler.
    ''' </summary>
    Private GetProcessedbyOperationCompleted As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Lazy cache for ResubmitProcessAsync's completion handler.
    ''' </summary>
    Private ResubmitProcessOperationCompleted As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Lazy cache for GetNoofPagesAsync's completion handler.
    ''' </summary>
    Private GetNoofPagesOperationCompleted As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Lazy cache for TotalPagesAddedBinderAsync's completion handler.
    ''' </summary>
    Private TotalPagesAddedBinderOperationCompleted As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Lazy cache for GetPublicationDataAsync's completion handler.
    ''' </summary>
    Private GetPublicationDataOperationCompleted As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Lazy cache for CreatePagesAndThumbnailAsync's completion handler.
    ''' </summary>
    Private CreatePagesAndThumbnailOperationCompleted As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Lazy cache for UploadFileAsync's completion handler.
    ''' </summary>
    Private UploadFileOperationCompleted As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Lazy cache for UpdateBinderfileDetailsAsync's completion handler.
    ''' </summary>
    Private UpdateBinderfileDetailsOperationCompleted As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Lazy cache for UpdateFileAsync's completion handler.
    ''' </summary>
    Private UpdateFileOperationCompleted As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Lazy cache for GetTemplateDataAsync's completion handler.
    ''' </summary>
    Private GetTemplateDataOperationCompleted As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' True once credentials count as chosen on purpose: either an explicit UseDefaultCredentials
    ''' assignment happened, or the constructor found a non-local endpoint. While it is False, the
    ''' Url setter may switch default credentials off by itself.
    ''' </summary>
    Private useDefaultCredentialsSetExplicitly As Boolean
    
    ''' <summary>
    ''' Stores the configured endpoint through the shadowed Url setter, then decides credentials
    ''' from that endpoint alone.
    ''' </summary>
    Public Sub New()
        MyBase.New
        ' Changing the endpoint means changing the settings entry, not code. An entry that is not
        ' an absolute URI makes the Uri constructor in IsLocalFileSystemWebService throw, so the
        ' client cannot be created.
        Me.Url = My.MySettings.Default.DORLEVIKClasses_localhost_AddImages
        ' A localhost endpoint on port 1024 or above gets the current user's default credentials
        ' automatically. Any other endpoint keeps the base default and marks the choice as made.
        If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
            ' The shadowed setter sets useDefaultCredentialsSetExplicitly to True as a side
            ' effect, so the next line must follow this one. Swapping them would leave the flag
            ' True, which locks credentials on and stops the Url setter from ever clearing them.
            Me.UseDefaultCredentials = true
            Me.useDefaultCredentialsSetExplicitly = false
        Else
            ' Marking a non-local start as explicit means a later move to a localhost URL does not
            ' grant default credentials either. Only this constructor grants them automatically.
            Me.useDefaultCredentialsSetExplicitly = true
        End If
    End Sub
    
    ''' <summary>
    ''' Shadows the base Url so that endpoint changes can revoke automatically granted credentials.
    ''' Code that sets Url through a variable typed as the base protocol class reaches the base
    ''' property directly and skips this check.
    ''' </summary>
    Public Shadows Property Url() As String
        Get
            Return MyBase.Url
        End Get
        Set
            ' Credentials are cleared only when all three conditions hold: the current URL is
            ' local, the flag is still False, and the new URL is not local. Example: a client
            ' built with localhost on port 8080 has default credentials and the flag False.
            ' Setting Url to any other host clears them, while setting it to localhost on port
            ' 9090 keeps them. After any explicit UseDefaultCredentials assignment, no Url change
            ' touches them.
            If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                        AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                        AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                ' Writes through MyBase so the flag stays False; the shadowed property would mark
                ' this as an explicit choice. Once cleared here, pointing the client back at
                ' localhost does not turn credentials on again.
                MyBase.UseDefaultCredentials = false
            End If
            ' Stored after the check because the check reads the old value from MyBase.Url.
            MyBase.Url = value
        End Set
    End Property
    
    ''' <summary>
    ''' Any assignment through this property, True or False, records a deliberate choice, which
    ''' turns off the automatic clearing in the Url setter. Like Url, it is bypassed when set
    ''' through a base-class-typed reference.
    ''' </summary>
    Public Shadows Property UseDefaultCredentials() As Boolean
        Get
            Return MyBase.UseDefaultCredentials
        End Get
        Set
            MyBase.UseDefaultCredentials = value
            ' Set after the base value is written. The constructor relies on resetting this flag
            ' immediately after its own assignment.
            Me.useDefaultCredentialsSetExplicitly = true
        End Set
    End Property
    
    ''' <summary>
    ''' Raised by OnCompareGUIDOperationCompleted when a CompareGUIDAsync call finishes, fails or is
    ''' cancelled. Faults from the remote call are not thrown to the code that started the call, so
    ''' handlers must inspect the error and cancelled state in the event arguments.
    ''' </summary>
    Public Event CompareGUIDCompleted As CompareGUIDCompletedEventHandler
    
    ''' <summary>
    ''' Raised for AddImagesValidityAsync. Only handlers attached before the reply arrives are
    ''' called.
    ''' </summary>
    Public Event AddImagesValidityCompleted As AddImagesValidityCompletedEventHandler
    
    ''' <summary>
    ''' Raised for SubmitEngagementAsync. The result it carries is untyped, like SubmitEngagement's
    ''' return value.
    ''' </summary>
    Public Event SubmitEngagementCompleted As SubmitEngagementCompletedEventHandler
    
    ''' <summary>
    ''' Raised for CheckJobsStatusAsync.
    ''' </summary>
    Public Event CheckJobsStatusCompleted As CheckJobsStatusCompletedEventHandler
    
    ''' <summary>
    ''' Raised for AddWorksheetAsync.
    ''' </summary>
    Public Event AddWorksheetCompleted As AddWorksheetCompletedEventHandler
    
    ''' <summary>
    ''' Raised for CheckResubmitValidityAsync.
    ''' </summary>
    Public Event CheckResubmitValidityCompleted As CheckResubmitValidityCompletedEventHandler
    
    ''' <summary>
    ''' Raised for GetProcessedbyAsync, carrying a DataSet result.
    ''' </summary>
    Public Event GetProcessedbyCompleted As GetProcessedbyCompletedEventHandler
    
    ''' <summary>
    ''' Raised for ResubmitProcessAsync, carrying an untyped result.
    ''' </summary>
    Public Event ResubmitProcessCompleted As ResubmitProcessCompletedEventHandler
    
    ''' <summary>
    ''' Raised for GetNoofPagesAsync.
    ''' </summary>
    Public Event GetNoofPagesCompleted As GetNoofPagesCompletedEventHandler
    
    ''' <summary>
    ''' Raised for TotalPagesAddedBinderAsync.
    ''' </summary>
    Public Event TotalPagesAddedBinderCompleted As TotalPagesAddedBinderCompletedEventHandler
    
    ''' <summary>
    ''' Raised for GetPublicationDataAsync.
    ''' </summary>
    Public Event GetPublicationDataCompleted As GetPublicationDataCompletedEventHandler
    
    ''' <summary>
    ''' Raised for CreatePagesAndThumbnailAsync, carrying the returned byte array.
    ''' </summary>
    Public Event CreatePagesAndThumbnailCompleted As CreatePagesAndThumbnailCompletedEventHandler
    
    ''' <summary>
    ''' Raised for UploadFileAsync.
    ''' </summary>
    Public Event UploadFileCompleted As UploadFileCompletedEventHandler
    
    ''' <summary>
    ''' Raised for UpdateBinderfileDetailsAsync.
    ''' </summary>
    Public Event UpdateBinderfileDetailsCompleted As UpdateBinderfileDetailsCompletedEventHandler
    
    ''' <summary>
    ''' Raised for UpdateFileAsync.
    ''' </summary>
    Public Event UpdateFileCompleted As UpdateFileCompletedEventHandler
    
    ''' <summary>
    ''' Raised for GetTemplateDataAsync.
    ''' </summary>
    Public Event GetTemplateDataCompleted As GetTemplateDataCompletedEventHandler
    
    ''' <summary>
    ''' Blocking call. Invoke finds this method by the name in its first argument, so that string
    ''' must match the VB method name. It then writes the array entries as child elements named
    ''' after this method's parameters, in order, so renaming a parameter changes the element the
    ''' server reads. A SOAP fault or a transport failure is thrown from Invoke rather than
    ''' returned.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CompareGUID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function CompareGUID(ByVal strGuid As String) As Boolean
        Dim results() As Object = Me.Invoke("CompareGUID", New Object() {strGuid})
        ' If results(0) is Nothing, VB's conversion yields False instead of throwing, so False
        ' does not by itself show that the server answered.
        Return CType(results(0),Boolean)
    End Function
    
    ''' <summary>
    ''' Starts the same request without blocking. BeginInvoke looks up CompareGUID's signature to
    ''' name the array entries, so this array must stay in step with it. The IAsyncResult must be
    ''' passed to EndCompareGUID to obtain the value or the error.
    ''' </summary>
    Public Function BeginCompareGUID(ByVal strGuid As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("CompareGUID", New Object() {strGuid}, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' EndInvoke waits if the call is still running and rethrows any fault or transport error
    ''' captured while it ran.
    ''' </summary>
    Public Function EndCompareGUID(ByVal asyncResult As System.IAsyncResult) As Boolean
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),Boolean)
    End Function
    
    ''' <summary>
    ''' Passes Nothing as userState, so a call started this way cannot be singled out by CancelAsync
    ''' or told apart from others in the completion handler.
    ''' </summary>
    Public Overloads Sub CompareGUIDAsync(ByVal strGuid As String)
        Me.CompareGUIDAsync(strGuid, Nothing)
    End Sub
    
    ''' <summary>
    ''' Reports its outcome only through CompareGUIDCompleted. InvokeAsync captures the
    ''' synchronization context current at this call, so on a UI thread the event is raised back on
    ''' that thread.
    ''' </summary>
    Public Overloads Sub CompareGUIDAsync(ByVal strGuid As String, ByVal userState As Object)
        If (Me.CompareGUIDOperationCompleted Is Nothing) Then
            Me.CompareGUIDOperationCompleted = AddressOf Me.OnCompareGUIDOperationCompleted
        End If
        ' userState travels unchanged to the event arguments and is the key CancelAsync uses to
        ' find this pending call.
        Me.InvokeAsync("CompareGUID", New Object() {strGuid}, Me.CompareGUIDOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Receives the base class's InvokeCompletedEventArgs typed as Object, because
    ''' SendOrPostCallback takes Object. It repackages results, error, cancelled flag and user state
    ''' into this operation's own event arguments.
    ''' </summary>
    Private Sub OnCompareGUIDOperationCompleted(ByVal arg As Object)
        ' CompareGUIDCompletedEvent is the delegate field VB declares behind the
        ' CompareGUIDCompleted event. Testing it skips building event arguments when nobody has
        ' subscribed.
        If (Not (Me.CompareGUIDCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent CompareGUIDCompleted(Me, New CompareGUIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Sends the session id and two integer ids and returns the server's string reply unchanged. A
    ''' Nothing result stays Nothing, so callers comparing the text should allow for it.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddImagesValidity", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function AddImagesValidity(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal intDomainId As Integer) As String
        Dim results() As Object = Me.Invoke("AddImagesValidity", New Object() {sessionid, intEngagementID, intDomainId})
        Return CType(results(0),String)
    End Function
    
    ''' <summary>
    ''' Same three values, in the same order as the synchronous method, because that method's
    ''' parameter names label them on the wire.
    ''' </summary>
    Public Function BeginAddImagesValidity(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal intDomainId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("AddImagesValidity", New Object() {sessionid, intEngagementID, intDomainId}, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Rethrows any error captured during the call, then returns the string exactly as received.
    ''' </summary>
    Public Function EndAddImagesValidity(ByVal asyncResult As System.IAsyncResult) As String
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),String)
    End Function
    
    Public Overloads Sub AddImagesValidityAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal intDomainId As Integer)
        Me.AddImagesValidityAsync(sessionid, intEngagementID, intDomainId, Nothing)
    End Sub
    
    ''' <summary>
    ''' Creates the completion delegate once per instance. Later calls reuse it and differ only in
    ''' their arguments and userState.
    ''' </summary>
    Public Overloads Sub AddImagesValidityAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal intDomainId As Integer, ByVal userState As Object)
        If (Me.AddImagesValidityOperationCompleted Is Nothing) Then
            Me.AddImagesValidityOperationCompleted = AddressOf Me.OnAddImagesValidityOperationCompleted
        End If
        ' Argument order must mirror AddImagesValidity's parameter list: sessionid,
        ' intEngagementID, intDomainId.
        Me.InvokeAsync("AddImagesValidity", New Object() {sessionid, intEngagementID, intDomainId}, Me.AddImagesValidityOperationCompleted, userState)
    End Sub
    
    Private Sub OnAddImagesValidityOperationCompleted(ByVal arg As Object)
        If (Not (Me.AddImagesValidityCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent AddImagesValidityCompleted(Me, New AddImagesValidityCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Eight arguments with three strings in a row, then two Integers and a Boolean. Positional
    ''' slips between neighbours of the same type compile and send wrong values. The reply is
    ''' declared as Object, so results(0) is returned uncast and its runtime type is whatever the
    ''' XML serializer built from the reply. Callers must check it before casting.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SubmitEngagement", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function SubmitEngagement(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal ChkNotifybymailValue As String, ByVal ChkMakeCCtoownerValue As String, ByVal strNeedsRENVIVAN As String, ByVal intSPVprocessedBy As Integer, ByVal intReturnSentForOCR As Integer, ByVal blnonlyExcelUploaded As Boolean) As Object
        Dim results() As Object = Me.Invoke("SubmitEngagement", New Object() {sessionid, intEngagementID, ChkNotifybymailValue, ChkMakeCCtoownerValue, strNeedsRENVIVAN, intSPVprocessedBy, intReturnSentForOCR, blnonlyExcelUploaded})
        Return results(0)
    End Function
    
    ''' <summary>
    ''' Carries the eight values in SubmitEngagement's order. Adding a parameter there means adding
    ''' it at the same position here and in SubmitEngagementAsync.
    ''' </summary>
    Public Function BeginSubmitEngagement(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal ChkNotifybymailValue As String, ByVal ChkMakeCCtoownerValue As String, ByVal strNeedsRENVIVAN As String, ByVal intSPVprocessedBy As Integer, ByVal intReturnSentForOCR As Integer, ByVal blnonlyExcelUploaded As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("SubmitEngagement", New Object() {sessionid, intEngagementID, ChkNotifybymailValue, ChkMakeCCtoownerValue, strNeedsRENVIVAN, intSPVprocessedBy, intReturnSentForOCR, blnonlyExcelUploaded}, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Returns results(0) uncast, like the synchronous form, so the same type check is needed by
    ''' callers.
    ''' </summary>
    Public Function EndSubmitEngagement(ByVal asyncResult As System.IAsyncResult) As Object
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return results(0)
    End Function
    
    Public Overloads Sub SubmitEngagementAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal ChkNotifybymailValue As String, ByVal ChkMakeCCtoownerValue As String, ByVal strNeedsRENVIVAN As String, ByVal intSPVprocessedBy As Integer, ByVal intReturnSentForOCR As Integer, ByVal blnonlyExcelUploaded As Boolean)
        Me.SubmitEngagementAsync(sessionid, intEngagementID, ChkNotifybymailValue, ChkMakeCCtoownerValue, strNeedsRENVIVAN, intSPVprocessedBy, intReturnSentForOCR, blnonlyExcelUploaded, Nothing)
    End Sub
    
    ''' <summary>
    ''' The ninth argument, userState, is only passed back in the event arguments and is not sent to
    ''' the server.
    ''' </summary>
    Public Overloads Sub SubmitEngagementAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal ChkNotifybymailValue As String, ByVal ChkMakeCCtoownerValue As String, ByVal strNeedsRENVIVAN As String, ByVal intSPVprocessedBy As Integer, ByVal intReturnSentForOCR As Integer, ByVal blnonlyExcelUploaded As Boolean, ByVal userState As Object)
        If (Me.SubmitEngagementOperationCompleted Is Nothing) Then
            Me.SubmitEngagementOperationCompleted = AddressOf Me.OnSubmitEngagementOperationCompleted
        End If
        Me.InvokeAsync("SubmitEngagement", New Object() {sessionid, intEngagementID, ChkNotifybymailValue, ChkMakeCCtoownerValue, strNeedsRENVIVAN, intSPVprocessedBy, intReturnSentForOCR, blnonlyExcelUploaded}, Me.SubmitEngagementOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Builds SubmitEngagementCompletedEventArgs from the captured results array; a failed call
    ''' arrives here with Error set instead of throwing.
    ''' </summary>
    Private Sub OnSubmitEngagementOperationCompleted(ByVal arg As Object)
        If (Not (Me.SubmitEngagementCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent SubmitEngagementCompleted(Me, New SubmitEngagementCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Two-argument query whose string reply is returned without conversion. Each call is a
    ''' separate HTTP request, so a caller invoking it repeatedly must be ready for a transport or
    ''' SOAP error on any one of them.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckJobsStatus", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function CheckJobsStatus(ByVal sessionid As String, ByVal intEngagementID As Integer) As String
        Dim results() As Object = Me.Invoke("CheckJobsStatus", New Object() {sessionid, intEngagementID})
        Return CType(results(0),String)
    End Function
    
    ''' <summary>
    ''' Same two values as CheckJobsStatus, in the same order.
    ''' </summary>
    Public Function BeginCheckJobsStatus(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("CheckJobsStatus", New Object() {sessionid, intEngagementID}, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Waits for and returns the string reply, or rethrows the call's error.
    ''' </summary>
    Public Function EndCheckJobsStatus(ByVal asyncResult As System.IAsyncResult) As String
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),String)
    End Function
    
    Public Overloads Sub CheckJobsStatusAsync(ByVal sessionid As String, ByVal intEngagementID As Integer)
        Me.CheckJobsStatusAsync(sessionid, intEngagementID, Nothing)
    End Sub
    
    ''' <summary>
    ''' CheckJobsStatusCompleted fires once per call started here, each carrying its own userState.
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
    ''' strNewsheet is a String array serialized as a nested list of string elements, in array
    ''' order, inside its own parameter element. The string reply is returned as received.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddWorksheet", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function AddWorksheet(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal strWorksheet As String, ByVal strNewsheet() As String) As String
        Dim results() As Object = Me.Invoke("AddWorksheet", New Object() {sessionid, intEngagementID, strWorksheet, strNewsheet})
        Return CType(results(0),String)
    End Function
    
    ''' <summary>
    ''' The array parameter is placed in the object array as one entry, not spread out, matching
    ''' AddWorksheet's fourth parameter.
    ''' </summary>
    Public Function BeginAddWorksheet(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal strWorksheet As String, ByVal strNewsheet() As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("AddWorksheet", New Object() {sessionid, intEngagementID, strWorksheet, strNewsheet}, callback, asyncState)
    End Function
    
    Public Function EndAddWorksheet(ByVal asyncResult As System.IAsyncResult) As String
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),String)
    End Function
    
    Public Overloads Sub AddWorksheetAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal strWorksheet As String, ByVal strNewsheet() As String)
        Me.AddWorksheetAsync(sessionid, intEngagementID, strWorksheet, strNewsheet, Nothing)
    End Sub
    
    ''' <summary>
    ''' The strNewsheet array is only referenced in the request array, so changing its contents
    ''' before the request is written can change what is sent.
    ''' </summary>
    Public Overloads Sub AddWorksheetAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal strWorksheet As String, ByVal strNewsheet() As String, ByVal userState As Object)
        If (Me.AddWorksheetOperationCompleted Is Nothing) Then
            Me.AddWorksheetOperationCompleted = AddressOf Me.OnAddWorksheetOperationCompleted
        End If
        Me.InvokeAsync("AddWorksheet", New Object() {sessionid, intEngagementID, strWorksheet, strNewsheet}, Me.AddWorksheetOperationCompleted, userState)
    End Sub
    
    Private Sub OnAddWorksheetOperationCompleted(ByVal arg As Object)
        If (Not (Me.AddWorksheetCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent AddWorksheetCompleted(Me, New AddWorksheetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' blnBinder travels as the XML Schema boolean text true or false. The reply is a plain string
    ''' returned unchanged.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckResubmitValidity", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function CheckResubmitValidity(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal blnBinder As Boolean) As String
        Dim results() As Object = Me.Invoke("CheckResubmitValidity", New Object() {sessionid, intEngagementID, blnBinder})
        Return CType(results(0),String)
    End Function
    
    ''' <summary>
    ''' Keeps sessionid, intEngagementID, blnBinder in the synchronous method's order.
    ''' </summary>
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
    
    ''' <summary>
    ''' The completion event carries the same string the blocking form would return, or the error
    ''' instead.
    ''' </summary>
    Public Overloads Sub CheckResubmitValidityAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal blnBinder As Boolean, ByVal userState As Object)
        If (Me.CheckResubmitValidityOperationCompleted Is Nothing) Then
            Me.CheckResubmitValidityOperationCompleted = AddressOf Me.OnCheckResubmitValidityOperationCompleted
        End If
        Me.InvokeAsync("CheckResubmitValidity", New Object() {sessionid, intEngagementID, blnBinder}, Me.CheckResubmitValidityOperationCompleted, userState)
    End Sub
    
    Private Sub OnCheckResubmitValidityOperationCompleted(ByVal arg As Object)
        If (Not (Me.CheckResubmitValidityCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent CheckResubmitValidityCompleted(Me, New CheckResubmitValidityCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' The DataSet is rebuilt on the client from the schema and rows in the reply, so its tables
    ''' and columns are whatever the server sends. CType here only checks the type, and a Nothing
    ''' result stays Nothing.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProcessedby", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetProcessedby(ByVal sessionid As String, ByVal intEngagementID As Integer) As System.Data.DataSet
        Dim results() As Object = Me.Invoke("GetProcessedby", New Object() {sessionid, intEngagementID})
        Return CType(results(0),System.Data.DataSet)
    End Function
    
    ''' <summary>
    ''' Same two values as GetProcessedby.
    ''' </summary>
    Public Function BeginGetProcessedby(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("GetProcessedby", New Object() {sessionid, intEngagementID}, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Returns the deserialized DataSet, or rethrows the call's error.
    ''' </summary>
    Public Function EndGetProcessedby(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),System.Data.DataSet)
    End Function
    
    Public Overloads Sub GetProcessedbyAsync(ByVal sessionid As String, ByVal intEngagementID As Integer)
        Me.GetProcessedbyAsync(sessionid, intEngagementID, Nothing)
    End Sub
    
    ''' <summary>
    ''' The DataSet reaches the handler through GetProcessedbyCompletedEventArgs, built from the
    ''' captured results array.
    ''' </summary>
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
    ''' Unlike most operations here, the engagement id is the third argument, after strBinderTofull.
    ''' With implicit conversions, a call written in the usual sessionid, intEngagementID order may
    ''' still compile. The reply is Object and is returned uncast.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ResubmitProcess", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function ResubmitProcess(ByVal sessionid As String, ByVal strBinderTofull As String, ByVal intEngagementID As Integer, ByVal strSC As String, ByVal blnAllFileUploaded As Boolean, ByVal strNotesAdded As String, ByVal intUserid As Integer) As Object
        Dim results() As Object = Me.Invoke("ResubmitProcess", New Object() {sessionid, strBinderTofull, intEngagementID, strSC, blnAllFileUploaded, strNotesAdded, intUserid})
        Return results(0)
    End Function
    
    ''' <summary>
    ''' Seven values in ResubmitProcess's order, including the engagement id in third place.
    ''' </summary>
    Public Function BeginResubmitProcess(ByVal sessionid As String, ByVal strBinderTofull As String, ByVal intEngagementID As Integer, ByVal strSC As String, ByVal blnAllFileUploaded As Boolean, ByVal strNotesAdded As String, ByVal intUserid As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("ResubmitProcess", New Object() {sessionid, strBinderTofull, intEngagementID, strSC, blnAllFileUploaded, strNotesAdded, intUserid}, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Returns results(0) uncast; callers must check its runtime type.
    ''' </summary>
    Public Function EndResubmitProcess(ByVal asyncResult As System.IAsyncResult) As Object
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return results(0)
    End Function
    
    Public Overloads Sub ResubmitProcessAsync(ByVal sessionid As String, ByVal strBinderTofull As String, ByVal intEngagementID As Integer, ByVal strSC As String, ByVal blnAllFileUploaded As Boolean, ByVal strNotesAdded As String, ByVal intUserid As Integer)
        Me.ResubmitProcessAsync(sessionid, strBinderTofull, intEngagementID, strSC, blnAllFileUploaded, strNotesAdded, intUserid, Nothing)
    End Sub
    
    ''' <summary>
    ''' intUserid and strNotesAdded sit in the last two positions of this array, matching the
    ''' synchronous signature.
    ''' </summary>
    Public Overloads Sub ResubmitProcessAsync(ByVal sessionid As String, ByVal strBinderTofull As String, ByVal intEngagementID As Integer, ByVal strSC As String, ByVal blnAllFileUploaded As Boolean, ByVal strNotesAdded As String, ByVal intUserid As Integer, ByVal userState As Object)
        If (Me.ResubmitProcessOperationCompleted Is Nothing) Then
            Me.ResubmitProcessOperationCompleted = AddressOf Me.OnResubmitProcessOperationCompleted
        End If
        Me.InvokeAsync("ResubmitProcess", New Object() {sessionid, strBinderTofull, intEngagementID, strSC, blnAllFileUploaded, strNotesAdded, intUserid}, Me.ResubmitProcessOperationCompleted, userState)
    End Sub
    
    Private Sub OnResubmitProcessOperationCompleted(ByVal arg As Object)
        If (Not (Me.ResubmitProcessCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent ResubmitProcessCompleted(Me, New ResubmitProcessCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Returns a DataSet rebuilt from the reply; its layout is set by the server.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetNoofPages", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetNoofPages(ByVal sessionid As String, ByVal intEngagementID As Integer) As System.Data.DataSet
        Dim results() As Object = Me.Invoke("GetNoofPages", New Object() {sessionid, intEngagementID})
        Return CType(results(0),System.Data.DataSet)
    End Function
    
    ''' <summary>
    ''' Same two values as GetNoofPages.
    ''' </summary>
    Public Function BeginGetNoofPages(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("GetNoofPages", New Object() {sessionid, intEngagementID}, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Waits for and returns the DataSet, or rethrows the call's error.
    ''' </summary>
    Public Function EndGetNoofPages(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),System.Data.DataSet)
    End Function
    
    Public Overloads Sub GetNoofPagesAsync(ByVal sessionid As String, ByVal intEngagementID As Integer)
        Me.GetNoofPagesAsync(sessionid, intEngagementID, Nothing)
    End Sub
    
    ''' <summary>
    ''' Result delivered through GetNoofPagesCompleted.
    ''' </summary>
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
    ''' intPages is a Short, so only values from -32,768 to 32,767 can be passed. A caller holding
    ''' an Integer such as 40,000 gets an overflow error from VB's checked conversion before any
    ''' request is made. The reply is converted to Boolean, and Nothing becomes False.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/TotalPagesAddedBinder", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function TotalPagesAddedBinder(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal intPages As Short) As Boolean
        Dim results() As Object = Me.Invoke("TotalPagesAddedBinder", New Object() {sessionid, intEngagementID, intPages})
        Return CType(results(0),Boolean)
    End Function
    
    ''' <summary>
    ''' intPages keeps its Short type in the array, so it is serialized as an XML short.
    ''' </summary>
    Public Function BeginTotalPagesAddedBinder(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal intPages As Short, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("TotalPagesAddedBinder", New Object() {sessionid, intEngagementID, intPages}, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Same Boolean conversion as the blocking form.
    ''' </summary>
    Public Function EndTotalPagesAddedBinder(ByVal asyncResult As System.IAsyncResult) As Boolean
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),Boolean)
    End Function
    
    Public Overloads Sub TotalPagesAddedBinderAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal intPages As Short)
        Me.TotalPagesAddedBinderAsync(sessionid, intEngagementID, intPages, Nothing)
    End Sub
    
    ''' <summary>
    ''' The Short page count is boxed into the request array with the other two values.
    ''' </summary>
    Public Overloads Sub TotalPagesAddedBinderAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal intPages As Short, ByVal userState As Object)
        If (Me.TotalPagesAddedBinderOperationCompleted Is Nothing) Then
            Me.TotalPagesAddedBinderOperationCompleted = AddressOf Me.OnTotalPagesAddedBinderOperationCompleted
        End If
        Me.InvokeAsync("TotalPagesAddedBinder", New Object() {sessionid, intEngagementID, intPages}, Me.TotalPagesAddedBinderOperationCompleted, userState)
    End Sub
    
    Private Sub OnTotalPagesAddedBinderOperationCompleted(ByVal arg As Object)
        If (Not (Me.TotalPagesAddedBinderCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent TotalPagesAddedBinderCompleted(Me, New TotalPagesAddedBinderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Returns a DataSet rebuilt from the reply; its tables are whatever the server sends.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPublicationData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetPublicationData(ByVal sessionid As String, ByVal intEngagementID As Integer) As System.Data.DataSet
        Dim results() As Object = Me.Invoke("GetPublicationData", New Object() {sessionid, intEngagementID})
        Return CType(results(0),System.Data.DataSet)
    End Function
    
    ''' <summary>
    ''' Same two values as GetPublicationData.
    ''' </summary>
    Public Function BeginGetPublicationData(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("GetPublicationData", New Object() {sessionid, intEngagementID}, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Waits for and returns the DataSet, or rethrows the call's error.
    ''' </summary>
    Public Function EndGetPublicationData(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),System.Data.DataSet)
    End Function
    
    Public Overloads Sub GetPublicationDataAsync(ByVal sessionid As String, ByVal intEngagementID As Integer)
        Me.GetPublicationDataAsync(sessionid, intEngagementID, Nothing)
    End Sub
    
    ''' <summary>
    ''' Result delivered through GetPublicationDataCompleted.
    ''' </summary>
    Public Overloads Sub GetPublicationDataAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal userState As Object)
        If (Me.GetPublicationDataOperationCompleted Is Nothing) Then
            Me.GetPublicationDataOperationCompleted = AddressOf Me.OnGetPublicationDataOperationCompleted
        End If
        Me.InvokeAsync("GetPublicationData", New Object() {sessionid, intEngagementID}, Me.GetPublicationDataOperationCompleted, userState)
    End Sub
    
    Private Sub OnGetPublicationDataOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetPublicationDataCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetPublicationDataCompleted(Me, New GetPublicationDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' The whole file is held in memory and sent base64-encoded inside the request, with the reply
    ''' bytes decoded the same way. Base64 turns every 3 bytes into 4 characters, so a
    ''' 3,000,000-byte file becomes 4,000,000 characters of XML. The byte array is placed at
    ''' position two of the request array, matching the parameter list.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CreatePagesAndThumbnail", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function CreatePagesAndThumbnail(ByVal sessionid As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal arrFileData() As Byte, ByVal FileType As String, ByVal intEngagementID As Integer, ByVal strdomain As String, ByVal intSecNo As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
        Dim results() As Object = Me.Invoke("CreatePagesAndThumbnail", New Object() {sessionid, arrFileData, FileType, intEngagementID, strdomain, intSecNo})
        Return CType(results(0),Byte())
    End Function
    
    ''' <summary>
    ''' Same six values. The base64 encoding is taken from CreatePagesAndThumbnail's attributes,
    ''' which is why this signature carries none.
    ''' </summary>
    Public Function BeginCreatePagesAndThumbnail(ByVal sessionid As String, ByVal arrFileData() As Byte, ByVal FileType As String, ByVal intEngagementID As Integer, ByVal strdomain As String, ByVal intSecNo As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("CreatePagesAndThumbnail", New Object() {sessionid, arrFileData, FileType, intEngagementID, strdomain, intSecNo}, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Returns the decoded reply bytes, or Nothing if results(0) is Nothing.
    ''' </summary>
    Public Function EndCreatePagesAndThumbnail(ByVal asyncResult As System.IAsyncResult) As Byte()
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),Byte())
    End Function
    
    Public Overloads Sub CreatePagesAndThumbnailAsync(ByVal sessionid As String, ByVal arrFileData() As Byte, ByVal FileType As String, ByVal intEngagementID As Integer, ByVal strdomain As String, ByVal intSecNo As Integer)
        Me.CreatePagesAndThumbnailAsync(sessionid, arrFileData, FileType, intEngagementID, strdomain, intSecNo, Nothing)
    End Sub
    
    ''' <summary>
    ''' For large files this keeps a UI thread responsive, since encoding and transfer happen off
    ''' the calling thread and only the completion event returns to it.
    ''' </summary>
    Public Overloads Sub CreatePagesAndThumbnailAsync(ByVal sessionid As String, ByVal arrFileData() As Byte, ByVal FileType As String, ByVal intEngagementID As Integer, ByVal strdomain As String, ByVal intSecNo As Integer, ByVal userState As Object)
        If (Me.CreatePagesAndThumbnailOperationCompleted Is Nothing) Then
            Me.CreatePagesAndThumbnailOperationCompleted = AddressOf Me.OnCreatePagesAndThumbnailOperationCompleted
        End If
        Me.InvokeAsync("CreatePagesAndThumbnail", New Object() {sessionid, arrFileData, FileType, intEngagementID, strdomain, intSecNo}, Me.CreatePagesAndThumbnailOperationCompleted, userState)
    End Sub
    
    Private Sub OnCreatePagesAndThumbnailOperationCompleted(ByVal arg As Object)
        If (Not (Me.CreatePagesAndThumbnailCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent CreatePagesAndThumbnailCompleted(Me, New CreatePagesAndThumbnailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' arrFileData is sent base64-encoded, so a 1,500-byte chunk becomes 2,000 characters on the
    ''' wire. blnCreateFile travels as XML boolean text. The reply is Object and is returned uncast.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UploadFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function UploadFile(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal strFileName As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal arrFileData() As Byte, ByVal blnCreateFile As Boolean) As Object
        Dim results() As Object = Me.Invoke("UploadFile", New Object() {sessionid, intEngagementID, strFileName, arrFileData, blnCreateFile})
        Return results(0)
    End Function
    
    ''' <summary>
    ''' Five values in UploadFile's order; the byte array is encoded using the synchronous method's
    ''' attribute.
    ''' </summary>
    Public Function BeginUploadFile(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal strFileName As String, ByVal arrFileData() As Byte, ByVal blnCreateFile As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("UploadFile", New Object() {sessionid, intEngagementID, strFileName, arrFileData, blnCreateFile}, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Returns results(0) uncast, or rethrows the call's error.
    ''' </summary>
    Public Function EndUploadFile(ByVal asyncResult As System.IAsyncResult) As Object
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return results(0)
    End Function
    
    Public Overloads Sub UploadFileAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal strFileName As String, ByVal arrFileData() As Byte, ByVal blnCreateFile As Boolean)
        Me.UploadFileAsync(sessionid, intEngagementID, strFileName, arrFileData, blnCreateFile, Nothing)
    End Sub
    
    ''' <summary>
    ''' The file bytes stay referenced by this request until it is sent, so the caller should not
    ''' reuse the buffer for the next chunk before the completion event.
    ''' </summary>
    Public Overloads Sub UploadFileAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal strFileName As String, ByVal arrFileData() As Byte, ByVal blnCreateFile As Boolean, ByVal userState As Object)
        If (Me.UploadFileOperationCompleted Is Nothing) Then
            Me.UploadFileOperationCompleted = AddressOf Me.OnUploadFileOperationCompleted
        End If
        Me.InvokeAsync("UploadFile", New Object() {sessionid, intEngagementID, strFileName, arrFileData, blnCreateFile}, Me.UploadFileOperationCompleted, userState)
    End Sub
    
    Private Sub OnUploadFileOperationCompleted(ByVal arg As Object)
        If (Not (Me.UploadFileCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent UploadFileCompleted(Me, New UploadFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Filetype and intSocDocType are Short despite their names, while intnoofPages and intISEmail
    ''' are Integer, so each needs a value that fits its type. The reply is converted to Boolean,
    ''' and Nothing becomes False.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateBinderfileDetails", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function UpdateBinderfileDetails(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal strfilename As String, ByVal intnoofPages As Integer, ByVal Filetype As Short, ByVal intSocDocType As Short, ByVal intISEmail As Integer) As Boolean
        Dim results() As Object = Me.Invoke("UpdateBinderfileDetails", New Object() {sessionid, intEngagementID, strfilename, intnoofPages, Filetype, intSocDocType, intISEmail})
        Return CType(results(0),Boolean)
    End Function
    
    ''' <summary>
    ''' Seven values in UpdateBinderfileDetails's order, keeping the two Short values in positions
    ''' five and six.
    ''' </summary>
    Public Function BeginUpdateBinderfileDetails(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal strfilename As String, ByVal intnoofPages As Integer, ByVal Filetype As Short, ByVal intSocDocType As Short, ByVal intISEmail As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("UpdateBinderfileDetails", New Object() {sessionid, intEngagementID, strfilename, intnoofPages, Filetype, intSocDocType, intISEmail}, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Same Boolean conversion as the blocking form.
    ''' </summary>
    Public Function EndUpdateBinderfileDetails(ByVal asyncResult As System.IAsyncResult) As Boolean
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),Boolean)
    End Function
    
    Public Overloads Sub UpdateBinderfileDetailsAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal strfilename As String, ByVal intnoofPages As Integer, ByVal Filetype As Short, ByVal intSocDocType As Short, ByVal intISEmail As Integer)
        Me.UpdateBinderfileDetailsAsync(sessionid, intEngagementID, strfilename, intnoofPages, Filetype, intSocDocType, intISEmail, Nothing)
    End Sub
    
    ''' <summary>
    ''' The completion event carries the Boolean result, or the error instead.
    ''' </summary>
    Public Overloads Sub UpdateBinderfileDetailsAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal strfilename As String, ByVal intnoofPages As Integer, ByVal Filetype As Short, ByVal intSocDocType As Short, ByVal intISEmail As Integer, ByVal userState As Object)
        If (Me.UpdateBinderfileDetailsOperationCompleted Is Nothing) Then
            Me.UpdateBinderfileDetailsOperationCompleted = AddressOf Me.OnUpdateBinderfileDetailsOperationCompleted
        End If
        Me.InvokeAsync("UpdateBinderfileDetails", New Object() {sessionid, intEngagementID, strfilename, intnoofPages, Filetype, intSocDocType, intISEmail}, Me.UpdateBinderfileDetailsOperationCompleted, userState)
    End Sub
    
    Private Sub OnUpdateBinderfileDetailsOperationCompleted(ByVal arg As Object)
        If (Not (Me.UpdateBinderfileDetailsCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent UpdateBinderfileDetailsCompleted(Me, New UpdateBinderfileDetailsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Nine arguments in a fixed order, three of them strings next to each other (strsendocr,
    ''' strFileName, strSendRENVIVAN). Swapping two of these still compiles but sends wrong data. The
    ''' string reply is returned as received.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function UpdateFile(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal intUserID As Integer, ByVal strsendocr As String, ByVal strFileName As String, ByVal strSendRENVIVAN As String, ByVal strFilePath As String, ByVal blnonlyExcel As Boolean, ByVal intnoofExcelSheets As Integer) As String
        Dim results() As Object = Me.Invoke("UpdateFile", New Object() {sessionid, intEngagementID, intUserID, strsendocr, strFileName, strSendRENVIVAN, strFilePath, blnonlyExcel, intnoofExcelSheets})
        Return CType(results(0),String)
    End Function
    
    ''' <summary>
    ''' BeginUpdateFile and UpdateFileAsync build the same nine-entry array. A parameter added to
    ''' UpdateFile must be added at the same position in both, or the asynchronous forms send values
    ''' under the wrong element names.
    ''' </summary>
    Public Function BeginUpdateFile(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal intUserID As Integer, ByVal strsendocr As String, ByVal strFileName As String, ByVal strSendRENVIVAN As String, ByVal strFilePath As String, ByVal blnonlyExcel As Boolean, ByVal intnoofExcelSheets As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("UpdateFile", New Object() {sessionid, intEngagementID, intUserID, strsendocr, strFileName, strSendRENVIVAN, strFilePath, blnonlyExcel, intnoofExcelSheets}, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Waits for and returns the string reply, or rethrows the call's error.
    ''' </summary>
    Public Function EndUpdateFile(ByVal asyncResult As System.IAsyncResult) As String
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),String)
    End Function
    
    Public Overloads Sub UpdateFileAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal intUserID As Integer, ByVal strsendocr As String, ByVal strFileName As String, ByVal strSendRENVIVAN As String, ByVal strFilePath As String, ByVal blnonlyExcel As Boolean, ByVal intnoofExcelSheets As Integer)
        Me.UpdateFileAsync(sessionid, intEngagementID, intUserID, strsendocr, strFileName, strSendRENVIVAN, strFilePath, blnonlyExcel, intnoofExcelSheets, Nothing)
    End Sub
    
    ''' <summary>
    ''' userState is the tenth argument and is never sent; it only identifies this call to
    ''' CancelAsync and to the handler.
    ''' </summary>
    Public Overloads Sub UpdateFileAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal intUserID As Integer, ByVal strsendocr As String, ByVal strFileName As String, ByVal strSendRENVIVAN As String, ByVal strFilePath As String, ByVal blnonlyExcel As Boolean, ByVal intnoofExcelSheets As Integer, ByVal userState As Object)
        If (Me.UpdateFileOperationCompleted Is Nothing) Then
            Me.UpdateFileOperationCompleted = AddressOf Me.OnUpdateFileOperationCompleted
        End If
        Me.InvokeAsync("UpdateFile", New Object() {sessionid, intEngagementID, intUserID, strsendocr, strFileName, strSendRENVIVAN, strFilePath, blnonlyExcel, intnoofExcelSheets}, Me.UpdateFileOperationCompleted, userState)
    End Sub
    
    Private Sub OnUpdateFileOperationCompleted(ByVal arg As Object)
        If (Not (Me.UpdateFileCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent UpdateFileCompleted(Me, New UpdateFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Returns a DataSet rebuilt from the reply; its tables are whatever the server sends.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTemplateData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetTemplateData(ByVal sessionid As String, ByVal intEngagementID As Integer) As System.Data.DataSet
        Dim results() As Object = Me.Invoke("GetTemplateData", New Object() {sessionid, intEngagementID})
        Return CType(results(0),System.Data.DataSet)
    End Function
    
    ''' <summary>
    ''' Same two values as GetTemplateData.
    ''' </summary>
    Public Function BeginGetTemplateData(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("GetTemplateData", New Object() {sessionid, intEngagementID}, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Waits for and returns the DataSet, or rethrows the call's error.
    ''' </summary>
    Public Function EndGetTemplateData(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),System.Data.DataSet)
    End Function
    
    Public Overloads Sub GetTemplateDataAsync(ByVal sessionid As String, ByVal intEngagementID As Integer)
        Me.GetTemplateDataAsync(sessionid, intEngagementID, Nothing)
    End Sub
    
    ''' <summary>
    ''' Result delivered through GetTemplateDataCompleted.
    ''' </summary>
    Public Overloads Sub GetTemplateDataAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal userState As Object)
        If (Me.GetTemplateDataOperationCompleted Is Nothing) Then
            Me.GetTemplateDataOperationCompleted = AddressOf Me.OnGetTemplateDataOperationCompleted
        End If
        Me.InvokeAsync("GetTemplateData", New Object() {sessionid, intEngagementID}, Me.GetTemplateDataOperationCompleted, userState)
    End Sub
    
    Private Sub OnGetTemplateDataOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetTemplateDataCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetTemplateDataCompleted(Me, New GetTemplateDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Cancels the pending event-style call registered under userState. Its Completed event is
    ''' still raised with Cancelled set, so handlers must check that flag before reading results.
    ''' Blocking calls and Begin/End calls are not registered under a userState and are not
    ''' affected.
    ''' </summary>
    Public Shadows Sub CancelAsync(ByVal userState As Object)
        MyBase.CancelAsync(userState)
    End Sub
    
    ''' <summary>
    ''' Decides whether a URL points at a local development server: the host named localhost on a
    ''' port of 1024 or above. Both the constructor and the Url setter use it.
    ''' </summary>
    Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
        ' Nothing and the empty string return False before reaching the Uri constructor, which
        ' would throw on them.
        If ((url Is Nothing)  _
                    OrElse (url Is String.Empty)) Then
            Return false
        End If
        ' A string that is not an absolute URI throws here, and the exception surfaces from the
        ' constructor or Url setter that called this.
        Dim wsUri As System.Uri = New System.Uri(url)
        ' Only the host text is compared, ignoring case. LOCALHOST on port 8080 counts as local,
        ' but a numeric loopback address, or localhost on port 80 (the default when an http URL
        ' gives no port), does not.
        If ((wsUri.Port >= 1024)  _
                    AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
            Return true
        End If
        Return false
    End Function
End Class

End Namespace
