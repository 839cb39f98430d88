' Wraps a remote SOAP image service as a client built on SoapHttpClientProtocol. It offers eight
' remote operations, each callable three ways: a blocking call through Invoke, a Begin/End pair
' returning IAsyncResult, and an XxxAsync method whose completion raises an XxxCompleted event.
' Every style sends its arguments as a positional object array and reads the single return value
' from element 0 of the result array, cast to the operation's declared type. One endpoint URL and
' one credentials setting serve all calls; the Url and UseDefaultCredentials shadows share a
' private flag so a local endpoint gets default credentials until the caller decides otherwise.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization
Namespace ImageManager
    
    ''' <summary>
    ''' The binding name and namespace, together with each method's SOAP action and request and
    ''' response namespaces, must match the service description exactly; changing any of them means
    ''' requests no longer match the operations the server exposes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="SPImageServiceSoap", [Namespace]:="http://tempuri.org/SPWebService_1._0/SPImageService1")>  _
    Public Class SPImageService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each of the eight SendOrPostCallback fields holds the completion handler for one
        ''' operation; it stays Nothing until that operation's event-style method first runs, and
        ''' after that the same delegate is passed to every InvokeAsync call for that operation.
        ''' </summary>
        Private GetDomainEngagementOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetEngagementImagesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckURLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckEngagementImagesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetVersionsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ConvertFileInBytesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetSessionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CompareGUIDOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True when the caller chose UseDefaultCredentials, False when only the constructor
        ''' switched it on for a local endpoint; the Url setter reads it to decide whether moving
        ''' away from a local endpoint should turn default credentials back off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' Assigning through the shadowed Url property runs the setter's local-to-remote check
            ' before the value is stored.
            Me.Url = "http://imageserver.example/WebService2006/spImageservice.asmx"
            ' A URL counts as local when its host name is localhost and its port is at least 1024,
            ' as IsLocalFileSystemWebService decides.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Setting the shadowed property also sets the flag to True, so the next line must
                ' follow it to mark this choice as automatic; swapping the two lines would leave
                ' the flag True, and the Url setter would then never clear these credentials.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a remote endpoint the flag is set True, so no later Url change alters the
                ' credential setting on its own.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Default credentials are cleared only when all three conditions hold: the current
                ' URL is local, the credentials were switched on automatically, and the new URL is
                ' not local. Example: constructed for host localhost on port 8080, credentials are
                ' on and the flag is False; assigning a URL on another host clears them, while
                ' assigning localhost on port 9000 leaves them on. Because AndAlso short-circuits,
                ' the new value is parsed only when the first two conditions hold.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writing to MyBase directly instead of through the shadow keeps the flag
                    ' False, so the setting remains under automatic control afterwards.
                    MyBase.UseDefaultCredentials = false
                End If
                ' When the current URL is local and the credentials are automatic, the new value
                ' has already been parsed as a Uri above. A string that is not an absolute URI
                ' therefore throws before this assignment, and the stored URL stays unchanged.
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any explicit assignment, True or False, marks the setting as the caller's, so
                ' the Url setter will not reset it again.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event GetDomainEngagementCompleted As GetDomainEngagementCompletedEventHandler
        
        '''<remarks/>
        Public Event GetEngagementImagesCompleted As GetEngagementImagesCompletedEventHandler
        
        '''<remarks/>
        Public Event CheckURLCompleted As CheckURLCompletedEventHandler
        
        '''<remarks/>
        Public Event CheckEngagementImagesCompleted As CheckEngagementImagesCompletedEventHandler
        
        '''<remarks/>
        Public Event GetVersionsCompleted As GetVersionsCompletedEventHandler
        
        '''<remarks/>
        Public Event ConvertFileInBytesCompleted As ConvertFileInBytesCompletedEventHandler
        
        '''<remarks/>
        Public Event SetSessionCompleted As SetSessionCompletedEventHandler
        
        '''<remarks/>
        Public Event CompareGUIDCompleted As CompareGUIDCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPImageService1/GetDomainEngagement", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPImageService1", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPImageService1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDomainEngagement(ByVal strGUID As String, ByVal arrstrData() As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Invoke finds this method by name on the class and serializes the arguments in the
            ' order of its parameters. The array order must therefore match the parameter list,
            ' and the string must keep matching the method name. A SOAP fault returned by the
            ' server is thrown here as a SoapException.
            Dim results() As Object = Me.Invoke("GetDomainEngagement", New Object() {strGUID, arrstrData})
            ' The response element is base64 text, which is decoded into the returned byte array.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Function BeginGetDomainEngagement(ByVal strGUID As String, ByVal arrstrData() As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Sends the request without blocking; callback runs when the response arrives, and
            ' asyncState comes back on the IAsyncResult for the caller's own bookkeeping.
            Return Me.BeginInvoke("GetDomainEngagement", New Object() {strGUID, arrstrData}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetDomainEngagement(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Must receive the IAsyncResult returned by BeginGetDomainEngagement; EndInvoke waits
            ' for the call to finish and throws any error it produced, so failures appear here
            ' rather than at Begin.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDomainEngagementAsync(ByVal strGUID As String, ByVal arrstrData() As String)
            ' Passes Nothing as the user state, so handlers of the completed event cannot tell
            ' overlapping calls made through this overload apart.
            Me.GetDomainEngagementAsync(strGUID, arrstrData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDomainEngagementAsync(ByVal strGUID As String, ByVal arrstrData() As String, ByVal userState As Object)
            ' The delegate is built once per instance, on the first event-style call of this
            ' operation, and reused after that.
            If (Me.GetDomainEngagementOperationCompleted Is Nothing) Then
                Me.GetDomainEngagementOperationCompleted = AddressOf Me.OnGetDomainEngagementOperationCompleted
            End If
            ' InvokeAsync captures the caller's synchronization context, so the completion
            ' callback, and with it the event, runs on that context, for example a forms
            ' application's UI thread.
            Me.InvokeAsync("GetDomainEngagement", New Object() {strGUID, arrstrData}, Me.GetDomainEngagementOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when InvokeAsync finishes. Its argument is an InvokeCompletedEventArgs carrying the
        ''' result array, any error, the cancelled flag and the user state.
        ''' </summary>
        Private Sub OnGetDomainEngagementOperationCompleted(ByVal arg As Object)
            ' GetDomainEngagementCompletedEvent is the hidden backing delegate VB creates for the
            ' event; when no handler is attached, the outcome is dropped without building event
            ' arguments.
            If (Not (Me.GetDomainEngagementCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The whole result array, the error, the cancelled flag and the user state are
                ' handed to the event arguments, so handlers read the outcome, including failure
                ' or cancellation, from them.
                RaiseEvent GetDomainEngagementCompleted(Me, New GetDomainEngagementCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPImageService1/GetEngagementImages", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPImageService1", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPImageService1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetEngagementImages(ByVal strGUID As String,  _
                    <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal bytEng() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' bytEng is sent as base64 text, the same encoding used for the returned array.
            Dim results() As Object = Me.Invoke("GetEngagementImages", New Object() {strGUID, bytEng})
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Function BeginGetEngagementImages(ByVal strGUID As String, ByVal bytEng() As Byte, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The argument array must stay in the order strGUID, bytEng to match the parameters
            ' Invoke serializes against.
            Return Me.BeginInvoke("GetEngagementImages", New Object() {strGUID, bytEng}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetEngagementImages(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Pairs only with an IAsyncResult from BeginGetEngagementImages; a server or transport
            ' error is thrown here.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetEngagementImagesAsync(ByVal strGUID As String, ByVal bytEng() As Byte)
            ' Uses a Nothing user state, like the other short overloads.
            Me.GetEngagementImagesAsync(strGUID, bytEng, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetEngagementImagesAsync(ByVal strGUID As String, ByVal bytEng() As Byte, ByVal userState As Object)
            If (Me.GetEngagementImagesOperationCompleted Is Nothing) Then
                Me.GetEngagementImagesOperationCompleted = AddressOf Me.OnGetEngagementImagesOperationCompleted
            End If
            ' Handlers of GetEngagementImagesCompleted get userState back unchanged, which lets
            ' one handler match replies to the requests that produced them.
            Me.InvokeAsync("GetEngagementImages", New Object() {strGUID, bytEng}, Me.GetEngagementImagesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetEngagementImagesOperationCompleted(ByVal arg As Object)
            ' Skips building event arguments when no handler is attached.
            If (Not (Me.GetEngagementImagesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetEngagementImagesCompleted(Me, New GetEngagementImagesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPImageService1/CheckURL", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPImageService1", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPImageService1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckURL(ByVal intEngID As Integer, ByVal intKey As Integer) As String
            ' The two integers go in the order intEngID, intKey, and the string reply becomes the
            ' return value.
            Dim results() As Object = Me.Invoke("CheckURL", New Object() {intEngID, intKey})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginCheckURL(ByVal intEngID As Integer, ByVal intKey As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same positional argument order as the blocking CheckURL.
            Return Me.BeginInvoke("CheckURL", New Object() {intEngID, intKey}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndCheckURL(ByVal asyncResult As System.IAsyncResult) As String
            ' Throws here if the call failed; otherwise returns the string from element 0.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckURLAsync(ByVal intEngID As Integer, ByVal intKey As Integer)
            Me.CheckURLAsync(intEngID, intKey, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckURLAsync(ByVal intEngID As Integer, ByVal intKey As Integer, ByVal userState As Object)
            If (Me.CheckURLOperationCompleted Is Nothing) Then
                Me.CheckURLOperationCompleted = AddressOf Me.OnCheckURLOperationCompleted
            End If
            ' The completion delegate prepared above is shared by every CheckURLAsync call on this
            ' instance.
            Me.InvokeAsync("CheckURL", New Object() {intEngID, intKey}, Me.CheckURLOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckURLOperationCompleted(ByVal arg As Object)
            ' Raises CheckURLCompleted only when a handler is attached.
            If (Not (Me.CheckURLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckURLCompleted(Me, New CheckURLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPImageService1/CheckEngagementImages", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPImageService1", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPImageService1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckEngagementImages(ByVal intEng As Integer, ByVal strDomainAbbreviation As String, ByVal intkey As Integer) As Boolean
            ' Three positional arguments; reordering intEng, strDomainAbbreviation and intkey here
            ' without changing the parameter list would put each value under the wrong request
            ' element.
            Dim results() As Object = Me.Invoke("CheckEngagementImages", New Object() {intEng, strDomainAbbreviation, intkey})
            ' Option Strict On requires the explicit CType because the result array holds Object
            ' values.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginCheckEngagementImages(ByVal intEng As Integer, ByVal strDomainAbbreviation As String, ByVal intkey As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The argument order must match the blocking method's parameter list.
            Return Me.BeginInvoke("CheckEngagementImages", New Object() {intEng, strDomainAbbreviation, intkey}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndCheckEngagementImages(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Must be given the IAsyncResult from BeginCheckEngagementImages.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckEngagementImagesAsync(ByVal intEng As Integer, ByVal strDomainAbbreviation As String, ByVal intkey As Integer)
            Me.CheckEngagementImagesAsync(intEng, strDomainAbbreviation, intkey, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckEngagementImagesAsync(ByVal intEng As Integer, ByVal strDomainAbbreviation As String, ByVal intkey As Integer, ByVal userState As Object)
            If (Me.CheckEngagementImagesOperationCompleted Is Nothing) Then
                Me.CheckEngagementImagesOperationCompleted = AddressOf Me.OnCheckEngagementImagesOperationCompleted
            End If
            ' The user state passed here comes back on CheckEngagementImagesCompleted.
            Me.InvokeAsync("CheckEngagementImages", New Object() {intEng, strDomainAbbreviation, intkey}, Me.CheckEngagementImagesOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckEngagementImagesOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckEngagementImagesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckEngagementImagesCompleted(Me, New CheckEngagementImagesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPImageService1/GetVersions", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPImageService1", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPImageService1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetVersions() As String()
            ' New Object(-1) {} is an empty array, because VB array bounds name the last index;
            ' the operation takes no parameters, but Invoke still needs an array.
            Dim results() As Object = Me.Invoke("GetVersions", New Object(-1) {})
            ' The string array is returned as the server sent it; its length depends only on the
            ' reply.
            Return CType(results(0),String())
        End Function
        
        '''<remarks/>
        Public Function BeginGetVersions(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Uses the same empty argument array as the blocking form.
            Return Me.BeginInvoke("GetVersions", New Object(-1) {}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetVersions(ByVal asyncResult As System.IAsyncResult) As String()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetVersionsAsync()
            Me.GetVersionsAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetVersionsAsync(ByVal userState As Object)
            If (Me.GetVersionsOperationCompleted Is Nothing) Then
                Me.GetVersionsOperationCompleted = AddressOf Me.OnGetVersionsOperationCompleted
            End If
            ' Sends an empty argument array, matching the parameterless operation.
            Me.InvokeAsync("GetVersions", New Object(-1) {}, Me.GetVersionsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetVersionsOperationCompleted(ByVal arg As Object)
            ' Raises GetVersionsCompleted only when a handler is attached.
            If (Not (Me.GetVersionsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetVersionsCompleted(Me, New GetVersionsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPImageService1/ConvertFileInBytes", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPImageService1", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPImageService1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ConvertFileInBytes(ByVal strGuid As String, ByVal Filename As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' strGuid and Filename are sent in that order, and the base64 reply is decoded into
            ' the returned bytes.
            Dim results() As Object = Me.Invoke("ConvertFileInBytes", New Object() {strGuid, Filename})
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Function BeginConvertFileInBytes(ByVal strGuid As String, ByVal Filename As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The argument order must match ConvertFileInBytes.
            Return Me.BeginInvoke("ConvertFileInBytes", New Object() {strGuid, Filename}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndConvertFileInBytes(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Must receive the IAsyncResult from BeginConvertFileInBytes; errors are thrown here.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub ConvertFileInBytesAsync(ByVal strGuid As String, ByVal Filename As String)
            Me.ConvertFileInBytesAsync(strGuid, Filename, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ConvertFileInBytesAsync(ByVal strGuid As String, ByVal Filename As String, ByVal userState As Object)
            If (Me.ConvertFileInBytesOperationCompleted Is Nothing) Then
                Me.ConvertFileInBytesOperationCompleted = AddressOf Me.OnConvertFileInBytesOperationCompleted
            End If
            ' The user state passed here comes back on ConvertFileInBytesCompleted.
            Me.InvokeAsync("ConvertFileInBytes", New Object() {strGuid, Filename}, Me.ConvertFileInBytesOperationCompleted, userState)
        End Sub
        
        Private Sub OnConvertFileInBytesOperationCompleted(ByVal arg As Object)
            If (Not (Me.ConvertFileInBytesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ConvertFileInBytesCompleted(Me, New ConvertFileInBytesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPImageService1/SetSession", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPImageService1", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPImageService1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetSession(ByVal strGuid As String) As Boolean
            ' Even with a single argument, Invoke takes a one-element object array.
            Dim results() As Object = Me.Invoke("SetSession", New Object() {strGuid})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginSetSession(ByVal strGuid As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The array holds only strGuid, matching SetSession's single parameter.
            Return Me.BeginInvoke("SetSession", New Object() {strGuid}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSetSession(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Must receive the IAsyncResult from BeginSetSession.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SetSessionAsync(ByVal strGuid As String)
            Me.SetSessionAsync(strGuid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetSessionAsync(ByVal strGuid As String, ByVal userState As Object)
            If (Me.SetSessionOperationCompleted Is Nothing) Then
                Me.SetSessionOperationCompleted = AddressOf Me.OnSetSessionOperationCompleted
            End If
            ' The user state passed here comes back on SetSessionCompleted.
            Me.InvokeAsync("SetSession", New Object() {strGuid}, Me.SetSessionOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetSessionOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetSessionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetSessionCompleted(Me, New SetSessionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPImageService1/CompareGUID", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPImageService1", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPImageService1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CompareGUID(ByVal strGuid As String) As Boolean
            ' Same one-argument shape as SetSession; the reply is unboxed to Boolean.
            Dim results() As Object = Me.Invoke("CompareGUID", New Object() {strGuid})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginCompareGUID(ByVal strGuid As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The array holds only strGuid, matching CompareGUID's single parameter.
            Return Me.BeginInvoke("CompareGUID", New Object() {strGuid}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndCompareGUID(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Must receive the IAsyncResult from BeginCompareGUID; errors from the call are thrown
            ' here.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CompareGUIDAsync(ByVal strGuid As String)
            Me.CompareGUIDAsync(strGuid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CompareGUIDAsync(ByVal strGuid As String, ByVal userState As Object)
            If (Me.CompareGUIDOperationCompleted Is Nothing) Then
                Me.CompareGUIDOperationCompleted = AddressOf Me.OnCompareGUIDOperationCompleted
            End If
            ' The user state passed here comes back on CompareGUIDCompleted.
            Me.InvokeAsync("CompareGUID", New Object() {strGuid}, Me.CompareGUIDOperationCompleted, userState)
        End Sub
        
        Private Sub OnCompareGUIDOperationCompleted(ByVal arg As Object)
            If (Not (Me.CompareGUIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CompareGUIDCompleted(Me, New CompareGUIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Passes the user state that was given to an XxxAsync call, so the base class can find
            ' and stop that pending request; the state must be the same object that call received.
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A Nothing or empty string counts as not local.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed string makes the Uri constructor throw UriFormatException,
            ' and the exception propagates out of the Url setter or the constructor.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
