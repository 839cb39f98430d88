' Wraps six SOAP operations of a remote RDC web service in a client proxy, so callers can read and
' write engagement data as byte arrays, compare a GUID, check a form type and fetch page images.
' Each operation can be called in three ways: blocking through Invoke, as a Begin/End pair over
' BeginInvoke/EndInvoke, or through an event-based Async pair. The Async pair routes completion
' through a lazily created private callback, which raises the matching Completed event. The
' completion argument classes keep the raw results array and hand out its first element only after
' checking for an error or a cancellation. The Url and UseDefaultCredentials properties share one
' flag, which decides whether moving off a local endpoint turns default credentials off.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace RDC
    
    ''' <summary>
    ''' The binding name and namespace say which SOAP binding this proxy speaks, and each
    ''' operation's SOAP action and request and response namespaces below sit under that same
    ''' namespace. The server must publish matching names, or it cannot dispatch the requests.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="SPRDCServiceSoap", [Namespace]:="http://tempuri.org/SPWebService_1._0/SPRDCService")>  _
    Public Class SPRDCService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callbacks, one per operation. Each is created on the first Async call for its
        ''' operation and reused afterward, so every later call passes the same delegate instead of
        ''' allocating a new one.
        ''' </summary>
        Private PopulateEngagementRDCOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveRDCEngagementOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CompareGUIDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendFormForOCRAndSubmitRDCEngagementOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckFormTypeForSendForOCROperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetImageOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Becomes true when the caller assigns UseDefaultCredentials, or when the constructor's
        ''' URL is not local. The Url setter may turn default credentials off only while this stays
        ''' false.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Sets the default endpoint and decides whether default credentials were chosen
        ''' automatically. Callers that talk to another server must assign Url after construction.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.Url = "http://localhost/WS2010/SPRDCService.asmx"
            ' The default URL gives no port, so Uri.Port is 80 for http. That is below 1024, so
            ' IsLocalFileSystemWebService returns false and the Else branch runs, marking
            ' credentials as explicitly settled and leaving UseDefaultCredentials at the base
            ' class default.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that assignment can adjust credentials first. Because this is
        ''' Shadows and not Overrides, code that holds the object through a base-class reference
        ''' sets MyBase.Url directly and skips this logic.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Turns default credentials off only when all three hold: the current URL is
                ' local, the credentials were switched on automatically, and the new URL is not
                ' local. For example, with a current URL on the local host at port 8080, the flag
                ' false, and a new value naming another host, default credentials are switched
                ' off. The old URL is read from MyBase.Url before the assignment below. Moving
                ' that assignment earlier would make both tests look at the new value.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes through MyBase instead of Me, so the flag stays false. Writing
                    ' through Me would run the shadowing setter and mark the choice as explicit.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any assignment here counts as an explicit choice, so later Url changes no longer touch
        ''' credentials.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Completed events fire only for calls started through the Async methods. The Begin/End
        ''' and blocking methods never raise them.
        ''' </summary>
        Public Event PopulateEngagementRDCCompleted As PopulateEngagementRDCCompletedEventHandler
        
        Public Event SaveRDCEngagementCompleted As SaveRDCEngagementCompletedEventHandler
        
        Public Event CompareGUIDCompleted As CompareGUIDCompletedEventHandler
        
        Public Event SendFormForOCRAndSubmitRDCEngagementCompleted As SendFormForOCRAndSubmitRDCEngagementCompletedEventHandler
        
        Public Event CheckFormTypeForSendForOCRCompleted As CheckFormTypeForSendForOCRCompletedEventHandler
        
        Public Event GetImageCompleted As GetImageCompletedEventHandler
        
        ''' <summary>
        ''' Document/literal, wrapped style: the request body is one element named after the
        ''' operation, and each parameter becomes a child element named after its parameter here.
        ''' Renaming a parameter therefore changes the message that goes over the wire.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPRDCService/PopulateEngagementRDC", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPRDCService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPRDCService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PopulateEngagementRDC(ByVal strGuid As String, ByVal strOperationType As String, ByVal intLoginUserID As Integer, ByVal strFromSC As String, ByVal blnFDTData As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Invoke serializes the argument array in the order of the method's parameters and
            ' blocks until the response arrives. results(0) holds the return value, already
            ' decoded from base64 into a Byte array. SOAP faults and transport errors surface here
            ' as exceptions.
            Dim results() As Object = Me.Invoke("PopulateEngagementRDC", New Object() {strGuid, strOperationType, intLoginUserID, strFromSC, blnFDTData})
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Starts the same request without blocking. The callback runs when the response arrives,
        ''' and the returned IAsyncResult must be passed to EndPopulateEngagementRDC to obtain the
        ''' bytes or the exception.
        ''' </summary>
        Public Function BeginPopulateEngagementRDC(ByVal strGuid As String, ByVal strOperationType As String, ByVal intLoginUserID As Integer, ByVal strFromSC As String, ByVal blnFDTData As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("PopulateEngagementRDC", New Object() {strGuid, strOperationType, intLoginUserID, strFromSC, blnFDTData}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' EndInvoke waits for the call if it is still running and rethrows any error from it, so a
        ''' failure started by the Begin call appears here.
        ''' </summary>
        Public Function EndPopulateEngagementRDC(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as the user state, so this call cannot be
        ''' singled out later through CancelAsync.
        ''' </summary>
        Public Overloads Sub PopulateEngagementRDCAsync(ByVal strGuid As String, ByVal strOperationType As String, ByVal intLoginUserID As Integer, ByVal strFromSC As String, ByVal blnFDTData As Boolean)
            Me.PopulateEngagementRDCAsync(strGuid, strOperationType, intLoginUserID, strFromSC, blnFDTData, Nothing)
        End Sub
        
        Public Overloads Sub PopulateEngagementRDCAsync(ByVal strGuid As String, ByVal strOperationType As String, ByVal intLoginUserID As Integer, ByVal strFromSC As String, ByVal blnFDTData As Boolean, ByVal userState As Object)
            ' Creates the completion delegate on first use only; each later call reuses the stored
            ' delegate.
            If (Me.PopulateEngagementRDCOperationCompleted Is Nothing) Then
                Me.PopulateEngagementRDCOperationCompleted = AddressOf Me.OnPopulateEngagementRDCOperationCompleted
            End If
            ' InvokeAsync captures the caller's synchronization context, so the completion
            ' callback, and therefore the Completed event, runs on that context, such as a UI
            ' thread.
            Me.InvokeAsync("PopulateEngagementRDC", New Object() {strGuid, strOperationType, intLoginUserID, strFromSC, blnFDTData}, Me.PopulateEngagementRDCOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the completion from InvokeAsync. PopulateEngagementRDCCompletedEvent is the
        ''' backing field Visual Basic creates for the event. When no handler is attached, the
        ''' result is simply dropped.
        ''' </summary>
        Private Sub OnPopulateEngagementRDCOperationCompleted(ByVal arg As Object)
            If (Not (Me.PopulateEngagementRDCCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Hands on the whole results array together with the error and the cancel flag.
                ' Nothing is unwrapped yet, so an error is thrown only when a handler reads
                ' Result.
                RaiseEvent PopulateEngagementRDCCompleted(Me, New PopulateEngagementRDCCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same wrapped literal shape as the other operations. bytEng is carried as a base64
        ''' element, and the server's reply is decoded back into a Byte array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPRDCService/SaveRDCEngagement", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPRDCService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPRDCService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveRDCEngagement(ByVal strGuid As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal bytEng() As Byte, ByVal strOperation As String, ByVal strAction As String, ByVal strFromSc As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The five arguments must stay in parameter order, because Invoke pairs each array
            ' slot with a parameter of this method.
            Dim results() As Object = Me.Invoke("SaveRDCEngagement", New Object() {strGuid, bytEng, strOperation, strAction, strFromSc})
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Begin/End pair for SaveRDCEngagement. The Byte array is serialized when the request is
        ''' written, so the caller should leave it unchanged until the call completes.
        ''' </summary>
        Public Function BeginSaveRDCEngagement(ByVal strGuid As String, ByVal bytEng() As Byte, ByVal strOperation As String, ByVal strAction As String, ByVal strFromSc As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SaveRDCEngagement", New Object() {strGuid, bytEng, strOperation, strAction, strFromSc}, callback, asyncState)
        End Function
        
        Public Function EndSaveRDCEngagement(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Overload without user state; it forwards Nothing to the full overload below.
        ''' </summary>
        Public Overloads Sub SaveRDCEngagementAsync(ByVal strGuid As String, ByVal bytEng() As Byte, ByVal strOperation As String, ByVal strAction As String, ByVal strFromSc As String)
            Me.SaveRDCEngagementAsync(strGuid, bytEng, strOperation, strAction, strFromSc, Nothing)
        End Sub
        
        Public Overloads Sub SaveRDCEngagementAsync(ByVal strGuid As String, ByVal bytEng() As Byte, ByVal strOperation As String, ByVal strAction As String, ByVal strFromSc As String, ByVal userState As Object)
            ' The completion delegate is created once here and reused on every later call.
            If (Me.SaveRDCEngagementOperationCompleted Is Nothing) Then
                Me.SaveRDCEngagementOperationCompleted = AddressOf Me.OnSaveRDCEngagementOperationCompleted
            End If
            Me.InvokeAsync("SaveRDCEngagement", New Object() {strGuid, bytEng, strOperation, strAction, strFromSc}, Me.SaveRDCEngagementOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveRDCEngagementOperationCompleted(ByVal arg As Object)
            ' Raises SaveRDCEngagementCompleted only when a handler is attached; otherwise the
            ' reply is ignored.
            If (Not (Me.SaveRDCEngagementCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveRDCEngagementCompleted(Me, New SaveRDCEngagementCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Operation that takes only the GUID string and returns a Boolean from the server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPRDCService/CompareGUID", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPRDCService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPRDCService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CompareGUID(ByVal strGuid As String) As Boolean
            ' If the response holds no value, CType of Nothing to Boolean yields False in Visual
            ' Basic, so an empty reply reads the same as a negative answer.
            Dim results() As Object = Me.Invoke("CompareGUID", New Object() {strGuid})
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginCompareGUID(ByVal strGuid As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("CompareGUID", New Object() {strGuid}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' EndInvoke rethrows any error from the call before the Boolean is unboxed.
        ''' </summary>
        Public Function EndCompareGUID(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub CompareGUIDAsync(ByVal strGuid As String)
            Me.CompareGUIDAsync(strGuid, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy delegate setup as the other Async methods, keyed to this operation's own
        ''' field.
        ''' </summary>
        Public Overloads Sub CompareGUIDAsync(ByVal strGuid As String, ByVal userState As Object)
            If (Me.CompareGUIDOperationCompleted Is Nothing) Then
                Me.CompareGUIDOperationCompleted = AddressOf Me.OnCompareGUIDOperationCompleted
            End If
            Me.InvokeAsync("CompareGUID", New Object() {strGuid}, Me.CompareGUIDOperationCompleted, userState)
        End Sub
        
        Private Sub OnCompareGUIDOperationCompleted(ByVal arg As Object)
            ' The completion is dropped unless a handler is subscribed to CompareGUIDCompleted.
            If (Not (Me.CompareGUIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CompareGUIDCompleted(Me, New CompareGUIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the same five inputs as SaveRDCEngagement but calls its own SOAP action, so the
        ''' server decides what happens differently. It also returns a base64 Byte array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPRDCService/SendFormForOCRAndSubmitRDCEngagement", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPRDCService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPRDCService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendFormForOCRAndSubmitRDCEngagement(ByVal strGuid As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal bytEng() As Byte, ByVal strOperation As String, ByVal strAction As String, ByVal strFromSc As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The argument array follows the parameter order, and the returned array comes from
            ' results(0).
            Dim results() As Object = Me.Invoke("SendFormForOCRAndSubmitRDCEngagement", New Object() {strGuid, bytEng, strOperation, strAction, strFromSc})
            Return CType(results(0),Byte())
        End Function
        
        Public Function BeginSendFormForOCRAndSubmitRDCEngagement(ByVal strGuid As String, ByVal bytEng() As Byte, ByVal strOperation As String, ByVal strAction As String, ByVal strFromSc As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SendFormForOCRAndSubmitRDCEngagement", New Object() {strGuid, bytEng, strOperation, strAction, strFromSc}, callback, asyncState)
        End Function
        
        Public Function EndSendFormForOCRAndSubmitRDCEngagement(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards to the overload below with no user state.
        ''' </summary>
        Public Overloads Sub SendFormForOCRAndSubmitRDCEngagementAsync(ByVal strGuid As String, ByVal bytEng() As Byte, ByVal strOperation As String, ByVal strAction As String, ByVal strFromSc As String)
            Me.SendFormForOCRAndSubmitRDCEngagementAsync(strGuid, bytEng, strOperation, strAction, strFromSc, Nothing)
        End Sub
        
        Public Overloads Sub SendFormForOCRAndSubmitRDCEngagementAsync(ByVal strGuid As String, ByVal bytEng() As Byte, ByVal strOperation As String, ByVal strAction As String, ByVal strFromSc As String, ByVal userState As Object)
            ' Stores the completion delegate on first use, as the other Async methods do.
            If (Me.SendFormForOCRAndSubmitRDCEngagementOperationCompleted Is Nothing) Then
                Me.SendFormForOCRAndSubmitRDCEngagementOperationCompleted = AddressOf Me.OnSendFormForOCRAndSubmitRDCEngagementOperationCompleted
            End If
            Me.InvokeAsync("SendFormForOCRAndSubmitRDCEngagement", New Object() {strGuid, bytEng, strOperation, strAction, strFromSc}, Me.SendFormForOCRAndSubmitRDCEngagementOperationCompleted, userState)
        End Sub
        
        Private Sub OnSendFormForOCRAndSubmitRDCEngagementOperationCompleted(ByVal arg As Object)
            ' Raises SendFormForOCRAndSubmitRDCEngagementCompleted only when it has at least one
            ' handler.
            If (Not (Me.SendFormForOCRAndSubmitRDCEngagementCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SendFormForOCRAndSubmitRDCEngagementCompleted(Me, New SendFormForOCRAndSubmitRDCEngagementCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The six parameters are sent as child elements named exactly as spelled here, including
        ''' EngagementTypeID, which has no prefix. The names must match what the server expects.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPRDCService/CheckFormTypeForSendForOCR", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPRDCService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPRDCService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckFormTypeForSendForOCR(ByVal strGuid As String, ByVal EngagementTypeID As Integer, ByVal intTaxYear As Integer, ByVal intTaxSoftwareID As Integer, ByVal intFormTypeID As Integer, ByVal intRDCJobID As Integer) As Boolean
            ' Integers are sent in parameter order. The Boolean result is unboxed from results(0),
            ' and an empty value becomes False.
            Dim results() As Object = Me.Invoke("CheckFormTypeForSendForOCR", New Object() {strGuid, EngagementTypeID, intTaxYear, intTaxSoftwareID, intFormTypeID, intRDCJobID})
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginCheckFormTypeForSendForOCR(ByVal strGuid As String, ByVal EngagementTypeID As Integer, ByVal intTaxYear As Integer, ByVal intTaxSoftwareID As Integer, ByVal intFormTypeID As Integer, ByVal intRDCJobID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("CheckFormTypeForSendForOCR", New Object() {strGuid, EngagementTypeID, intTaxYear, intTaxSoftwareID, intFormTypeID, intRDCJobID}, callback, asyncState)
        End Function
        
        Public Function EndCheckFormTypeForSendForOCR(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards to the overload below with Nothing as the user state.
        ''' </summary>
        Public Overloads Sub CheckFormTypeForSendForOCRAsync(ByVal strGuid As String, ByVal EngagementTypeID As Integer, ByVal intTaxYear As Integer, ByVal intTaxSoftwareID As Integer, ByVal intFormTypeID As Integer, ByVal intRDCJobID As Integer)
            Me.CheckFormTypeForSendForOCRAsync(strGuid, EngagementTypeID, intTaxYear, intTaxSoftwareID, intFormTypeID, intRDCJobID, Nothing)
        End Sub
        
        Public Overloads Sub CheckFormTypeForSendForOCRAsync(ByVal strGuid As String, ByVal EngagementTypeID As Integer, ByVal intTaxYear As Integer, ByVal intTaxSoftwareID As Integer, ByVal intFormTypeID As Integer, ByVal intRDCJobID As Integer, ByVal userState As Object)
            ' Lazily stores the completion delegate for this operation.
            If (Me.CheckFormTypeForSendForOCROperationCompleted Is Nothing) Then
                Me.CheckFormTypeForSendForOCROperationCompleted = AddressOf Me.OnCheckFormTypeForSendForOCROperationCompleted
            End If
            Me.InvokeAsync("CheckFormTypeForSendForOCR", New Object() {strGuid, EngagementTypeID, intTaxYear, intTaxSoftwareID, intFormTypeID, intRDCJobID}, Me.CheckFormTypeForSendForOCROperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckFormTypeForSendForOCROperationCompleted(ByVal arg As Object)
            ' Raises CheckFormTypeForSendForOCRCompleted only when a handler is attached.
            If (Not (Me.CheckFormTypeForSendForOCRCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckFormTypeForSendForOCRCompleted(Me, New CheckFormTypeForSendForOCRCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fetches one page's image as a base64 Byte array. blnIsThumbnail is passed through to the
        ''' server unchanged.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPRDCService/GetImage", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPRDCService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPRDCService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetImage(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementPageID As Integer, ByVal blnIsThumbnail As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The four arguments go out in parameter order, and results(0) is the decoded image
            ' bytes.
            Dim results() As Object = Me.Invoke("GetImage", New Object() {strGuid, intEngagementID, intEngagementPageID, blnIsThumbnail})
            Return CType(results(0),Byte())
        End Function
        
        Public Function BeginGetImage(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementPageID As Integer, ByVal blnIsThumbnail As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetImage", New Object() {strGuid, intEngagementID, intEngagementPageID, blnIsThumbnail}, callback, asyncState)
        End Function
        
        Public Function EndGetImage(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards to the overload below without a user state.
        ''' </summary>
        Public Overloads Sub GetImageAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementPageID As Integer, ByVal blnIsThumbnail As Boolean)
            Me.GetImageAsync(strGuid, intEngagementID, intEngagementPageID, blnIsThumbnail, Nothing)
        End Sub
        
        Public Overloads Sub GetImageAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementPageID As Integer, ByVal blnIsThumbnail As Boolean, ByVal userState As Object)
            ' Creates the GetImage completion delegate on first use only.
            If (Me.GetImageOperationCompleted Is Nothing) Then
                Me.GetImageOperationCompleted = AddressOf Me.OnGetImageOperationCompleted
            End If
            Me.InvokeAsync("GetImage", New Object() {strGuid, intEngagementID, intEngagementPageID, blnIsThumbnail}, Me.GetImageOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetImageOperationCompleted(ByVal arg As Object)
            ' Raises GetImageCompleted only when it has a handler; otherwise the image bytes are
            ' dropped.
            If (Not (Me.GetImageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetImageCompleted(Me, New GetImageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels a pending Async call that was started with the same userState object. The
        ''' matching Completed event then reports Cancelled, and reading its Result throws.
        ''' Begin/End calls are not matched by this state.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns true only for the local host name with a port of 1024 or higher. For example,
        ''' the local host on port 8080 gives true, and the same host with no port on http resolves
        ''' to 80 and gives false. Nothing gives false.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' New Uri throws UriFormatException for relative or malformed text. A bad value passed
            ' to the Url setter therefore throws before MyBase.Url is changed.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Callback signature used when PopulateEngagementRDC finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub PopulateEngagementRDCCompletedEventHandler(ByVal sender As Object, ByVal e As PopulateEngagementRDCCompletedEventArgs)

    ''' <summary>
    ''' Carries the outcome of an asynchronous PopulateEngagementRDC call to its event handlers. The
    ''' handler gets the error and cancel state from the base class and the bytes from Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class PopulateEngagementRDCCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw results array from the SOAP call; element 0 is the return value.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly creates these arguments. The completion callback
        ''' in SPRDCService is where that happens.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                ' Throws InvalidOperationException when the call was cancelled, or
                ' TargetInvocationException wrapping the error when it failed. In either case the
                ' results array, which may hold nothing usable, is never read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Callback signature used when SaveRDCEngagement finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub SaveRDCEngagementCompletedEventHandler(ByVal sender As Object, ByVal e As SaveRDCEngagementCompletedEventArgs)

    ''' <summary>
    ''' Completion arguments for SaveRDCEngagement, with the same unwrapping rules as the
    ''' PopulateEngagementRDC arguments.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SaveRDCEngagementCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results array as returned by the SOAP call; only element 0 is used.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                ' Cancellation or an error is thrown here before the returned bytes are read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler signature for CompareGUIDCompleted; the handler receives the proxy as sender.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub CompareGUIDCompletedEventHandler(ByVal sender As Object, ByVal e As CompareGUIDCompletedEventArgs)

    ''' <summary>
    ''' Completion arguments for CompareGUID; Result yields the server's Boolean once the error and
    ''' cancel checks pass.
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
        
        ''' <summary>
        ''' Reading Result on a failed or cancelled call throws instead of returning False.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' An empty first element converts to False, the same as in the blocking
                ' CompareGUID.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
End Namespace
