Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Other
    
    ''' <summary>
    ''' WebServiceBinding names the SOAP binding this proxy targets. The namespace given here and on
    ''' each method's SoapDocumentMethod attribute must match the service description, or the server
    ''' will not recognise the request elements. DebuggerStepThrough stops the debugger from
    ''' stepping into these wrappers, so you need a breakpoint inside one to halt there.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="SPOtherServiceSoap", [Namespace]:="http://tempuri.org/SPWebService_1._0/SPOtherService")>  _
    Public Class SPOtherService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' There is one SendOrPostCallback field per operation, and each stays Nothing until that
        ''' operation's ...Async overload first runs. That overload then points the field at the
        ''' private On...OperationCompleted handler and reuses the same delegate on every later
        ''' call. The base class invokes this delegate when an event-based call ends.
        ''' </summary>
        Private GetVersionsFromServerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetExcelVersionInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertExcelSheetsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateNoOfpagesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetExcelFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateExcelFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetConfigDataFromServerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateConfigFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ConvertFileInBytesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ConvertLeadsheetInBytesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LoginOperationCompleted As System.Threading.SendOrPostCallback
        
        Private HelloWorldOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CalculateOCROperationCompleted As System.Threading.SendOrPostCallback
        
        Private ValidPrintOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AutoSaveOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PopulateLSDMTDataCachingOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetWordVersionInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DownloadFilesFromServerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IsCompensationImportRequiredOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IsTaxFormExistOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertCompensationDataInFormFieldOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateDorbeNorEngagementMasterDataStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDorbeNorEngagementEINOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDorbeNorEngagementSSNOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateEngagementDorbeNorWorkPaperOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateEngagementDorbeNorWorkPaperWithNewFormOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Records whether UseDefaultCredentials was set deliberately (True) or turned on by the
        ''' constructor only because the endpoint looked local (False). The Url setter reads it to
        ''' decide whether it may switch default credentials off when the endpoint changes.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Sets the default endpoint and sends the current Windows credentials only for a
        ''' local-host endpoint on a port of 1024 or higher. The default endpoint written here names
        ''' the local host with no port, so Uri.Port reports the http default 80. Since 80 is below
        ''' 1024, the helper returns False and the Else branch marks the flag explicit, which later
        ''' keeps Url changes from touching credentials.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' Goes through the shadowing Url setter, not the base property, so its credential
            ' check also runs on this first assignment. It cannot fire yet, because the current
            ' base Url is not a local-host endpoint on a high port.
            Me.Url = "http://localhost/WS2010Dev/SPOtherService.asmx"
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Writing the shadowing property also sets the flag to True, so the next statement
                ' must reset it to False. Swapping the two statements would leave the flag True
                ' and disable the clean-up in the Url setter.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local starting endpoint counts as an explicit choice, so later Url changes
                ' leave UseDefaultCredentials as it is.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' This property shadows the base Url rather than overriding it. The credential logic
        ''' therefore runs only when the proxy is used through a SPOtherService-typed reference; a
        ''' call through a SoapHttpClientProtocol variable goes straight to the base property.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Default credentials are dropped only when all three conditions hold: the current
                ' endpoint is local, the credentials were turned on implicitly, and the new
                ' endpoint is not local. Example: moving from local host on port 8080 to a remote
                ' host clears them, while moving to local host on port 9000 keeps them. The old
                ' value must be read from MyBase before it is overwritten below.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the explicit flag stays False. Going
                    ' through the shadowing setter would flip the flag to True.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Assigned only after the check, because the check compares the old endpoint with
                ' the new one.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any write through this property, True or False, counts as an explicit choice. After it,
        ''' the Url setter never changes the value again.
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
        ''' Each operation has one Completed event, raised from its private handler after an
        ''' ...Async call ends, whether it succeeded, failed or was cancelled. VB backs each event
        ''' with a hidden ...Event field, which the handlers test before building event args.
        ''' </summary>
        Public Event GetVersionsFromServerCompleted As GetVersionsFromServerCompletedEventHandler
        
        Public Event GetExcelVersionInfoCompleted As GetExcelVersionInfoCompletedEventHandler
        
        Public Event InsertExcelSheetsCompleted As InsertExcelSheetsCompletedEventHandler
        
        Public Event UpdateNoOfpagesCompleted As UpdateNoOfpagesCompletedEventHandler
        
        Public Event GetExcelFileCompleted As GetExcelFileCompletedEventHandler
        
        Public Event UpdateExcelFileCompleted As UpdateExcelFileCompletedEventHandler
        
        Public Event GetConfigDataFromServerCompleted As GetConfigDataFromServerCompletedEventHandler
        
        Public Event UpdateConfigFileCompleted As UpdateConfigFileCompletedEventHandler
        
        Public Event ConvertFileInBytesCompleted As ConvertFileInBytesCompletedEventHandler
        
        Public Event ConvertLeadsheetInBytesCompleted As ConvertLeadsheetInBytesCompletedEventHandler
        
        Public Event LoginCompleted As LoginCompletedEventHandler
        
        Public Event HelloWorldCompleted As HelloWorldCompletedEventHandler
        
        Public Event CalculateOCRCompleted As CalculateOCRCompletedEventHandler
        
        Public Event ValidPrintCompleted As ValidPrintCompletedEventHandler
        
        Public Event AutoSaveCompleted As AutoSaveCompletedEventHandler
        
        Public Event PopulateLSDMTDataCachingCompleted As PopulateLSDMTDataCachingCompletedEventHandler
        
        Public Event GetWordVersionInfoCompleted As GetWordVersionInfoCompletedEventHandler
        
        Public Event DownloadFilesFromServerCompleted As DownloadFilesFromServerCompletedEventHandler
        
        Public Event IsCompensationImportRequiredCompleted As IsCompensationImportRequiredCompletedEventHandler
        
        Public Event IsTaxFormExistCompleted As IsTaxFormExistCompletedEventHandler
        
        Public Event InsertCompensationDataInFormFieldCompleted As InsertCompensationDataInFormFieldCompletedEventHandler
        
        Public Event UpdateDorbeNorEngagementMasterDataStatusCompleted As UpdateDorbeNorEngagementMasterDataStatusCompletedEventHandler
        
        Public Event GetDorbeNorEngagementEINCompleted As GetDorbeNorEngagementEINCompletedEventHandler
        
        Public Event GetDorbeNorEngagementSSNCompleted As GetDorbeNorEngagementSSNCompletedEventHandler
        
        Public Event UpdateEngagementDorbeNorWorkPaperCompleted As UpdateEngagementDorbeNorWorkPaperCompletedEventHandler
        
        Public Event UpdateEngagementDorbeNorWorkPaperWithNewFormCompleted As UpdateEngagementDorbeNorWorkPaperWithNewFormCompletedEventHandler
        
        ''' <summary>
        ''' Blocks until the server replies. In wrapped literal style the parameter names become
        ''' child element names of the request, so renaming strGuid or intEngid changes what the
        ''' server receives. A SOAP fault surfaces as an exception thrown from Invoke, and a reply
        ''' without a value leaves the String array as Nothing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPOtherService/GetVersionsFromServer", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetVersionsFromServer(ByVal strGuid As String, ByVal intEngid As Integer) As String()
            ' Invoke finds this method by the name string to read its SOAP attributes, so the
            ' string must equal the method name exactly. The Object array must list the arguments
            ' in signature order.
            Dim results() As Object = Me.Invoke("GetVersionsFromServer", New Object() {strGuid, intEngid})
            Return CType(results(0),String())
        End Function
        
        ''' <summary>
        ''' Starts the same request without blocking. The callback runs when the reply arrives, and
        ''' asyncState comes back on the returned IAsyncResult. Pair each call with
        ''' EndGetVersionsFromServer to collect the result or the error.
        ''' </summary>
        Public Function BeginGetVersionsFromServer(ByVal strGuid As String, ByVal intEngid As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetVersionsFromServer", New Object() {strGuid, intEngid}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Blocks if the call is still running, then casts element 0 to String(). A fault from the
        ''' call is rethrown here, not in the Begin method.
        ''' </summary>
        Public Function EndGetVersionsFromServer(ByVal asyncResult As System.IAsyncResult) As String()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String())
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState; the result still arrives through
        ''' GetVersionsFromServerCompleted.
        ''' </summary>
        Public Overloads Sub GetVersionsFromServerAsync(ByVal strGuid As String, ByVal intEngid As Integer)
            Me.GetVersionsFromServerAsync(strGuid, intEngid, Nothing)
        End Sub
        
        ''' <summary>
        ''' Returns at once and reports through GetVersionsFromServerCompleted. InvokeAsync captures
        ''' the caller's synchronization context, so a call made on a UI thread has its handler and
        ''' event run back on that thread. A non-Nothing userState identifies the call to
        ''' CancelAsync and to the event handler, and must differ from the state of any call still
        ''' pending on this proxy.
        ''' </summary>
        Public Overloads Sub GetVersionsFromServerAsync(ByVal strGuid As String, ByVal intEngid As Integer, ByVal userState As Object)
            ' The callback delegate is built once and cached in its field; every later call reuses
            ' it.
            If (Me.GetVersionsFromServerOperationCompleted Is Nothing) Then
                Me.GetVersionsFromServerOperationCompleted = AddressOf Me.OnGetVersionsFromServerOperationCompleted
            End If
            Me.InvokeAsync("GetVersionsFromServer", New Object() {strGuid, intEngid}, Me.GetVersionsFromServerOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The base class calls this when the operation ends. It copies Results, Error, Cancelled
        ''' and UserState from the base args into the operation's own args type. The Nothing test
        ''' skips building args when no handler is attached.
        ''' </summary>
        Private Sub OnGetVersionsFromServerOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetVersionsFromServerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetVersionsFromServerCompleted(Me, New GetVersionsFromServerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The reply carries a DataSet, which the serializer rebuilds from the schema and data in
        ''' the response. Table and column names are therefore known only at run time. strGuid and
        ''' intEngid are sent as elements with exactly these names.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPOtherService/GetExcelVersionInfo", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetExcelVersionInfo(ByVal strGuid As String, ByVal intEngid As Integer) As System.Data.DataSet
            ' Same two-argument shape as GetVersionsFromServer, but under a different operation
            ' name, so the server dispatches it separately.
            Dim results() As Object = Me.Invoke("GetExcelVersionInfo", New Object() {strGuid, intEngid})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginGetExcelVersionInfo(ByVal strGuid As String, ByVal intEngid As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetExcelVersionInfo", New Object() {strGuid, intEngid}, callback, asyncState)
        End Function
        
        Public Function EndGetExcelVersionInfo(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' EndInvoke rethrows any fault recorded during the call before the cast to DataSet is
            ' reached.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetExcelVersionInfoAsync(ByVal strGuid As String, ByVal intEngid As Integer)
            Me.GetExcelVersionInfoAsync(strGuid, intEngid, Nothing)
        End Sub
        
        ''' <summary>
        ''' Each call builds a fresh argument array from the current values. Reassigning the
        ''' caller's variables after this returns does not change the request.
        ''' </summary>
        Public Overloads Sub GetExcelVersionInfoAsync(ByVal strGuid As String, ByVal intEngid As Integer, ByVal userState As Object)
            If (Me.GetExcelVersionInfoOperationCompleted Is Nothing) Then
                Me.GetExcelVersionInfoOperationCompleted = AddressOf Me.OnGetExcelVersionInfoOperationCompleted
            End If
            Me.InvokeAsync("GetExcelVersionInfo", New Object() {strGuid, intEngid}, Me.GetExcelVersionInfoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The event is raised for failed calls too. Error and Cancelled are forwarded unchanged,
        ''' so handlers must check them before using the result.
        ''' </summary>
        Private Sub OnGetExcelVersionInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetExcelVersionInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetExcelVersionInfoCompleted(Me, New GetExcelVersionInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends four elements in the order strGuid, intEngagementID, strExcelName, strSheets.
        ''' strSheets goes as a single String element, so anything it must carry has to be in that
        ''' one string already. The Boolean reply is the server's flag.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPOtherService/InsertExcelSheets", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertExcelSheets(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal strExcelName As String, ByVal strSheets As String) As Boolean
            ' The array positions decide which element each value fills, so any change to the
            ' parameter list must be mirrored here and in the Begin and Async forms.
            Dim results() As Object = Me.Invoke("InsertExcelSheets", New Object() {strGuid, intEngagementID, strExcelName, strSheets})
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginInsertExcelSheets(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal strExcelName As String, ByVal strSheets As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("InsertExcelSheets", New Object() {strGuid, intEngagementID, strExcelName, strSheets}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' In VB, CType of Nothing to Boolean gives False, so a reply without a value reads the
        ''' same as a False result.
        ''' </summary>
        Public Function EndInsertExcelSheets(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub InsertExcelSheetsAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal strExcelName As String, ByVal strSheets As String)
            Me.InsertExcelSheetsAsync(strGuid, intEngagementID, strExcelName, strSheets, Nothing)
        End Sub
        
        ''' <summary>
        ''' Four inputs plus userState. The shorter overload above forwards here with Nothing, so
        ''' this is the only place InvokeAsync is called for this operation.
        ''' </summary>
        Public Overloads Sub InsertExcelSheetsAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal strExcelName As String, ByVal strSheets As String, ByVal userState As Object)
            If (Me.InsertExcelSheetsOperationCompleted Is Nothing) Then
                Me.InsertExcelSheetsOperationCompleted = AddressOf Me.OnInsertExcelSheetsOperationCompleted
            End If
            Me.InvokeAsync("InsertExcelSheets", New Object() {strGuid, intEngagementID, strExcelName, strSheets}, Me.InsertExcelSheetsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs once per InsertExcelSheetsAsync call. A cancelled or failed call still arrives here
        ''' with its flags set.
        ''' </summary>
        Private Sub OnInsertExcelSheetsOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertExcelSheetsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertExcelSheetsCompleted(Me, New InsertExcelSheetsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the server's Integer. CType turns a Nothing element into 0, so a 0 result cannot
        ''' be told apart from an absent value. The first parameter is spelled strGUID here, and
        ''' that spelling is the element name the server sees.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPOtherService/UpdateNoOfpages", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateNoOfpages(ByVal strGUID As String, ByVal intEngagementID As Integer, ByVal intNoOfpages As Integer) As Integer
            Dim results() As Object = Me.Invoke("UpdateNoOfpages", New Object() {strGUID, intEngagementID, intNoOfpages})
            ' A reply of, say, 12 arrives as text in the response element and is converted to the
            ' Integer 12 before this cast.
            Return CType(results(0),Integer)
        End Function
        
        Public Function BeginUpdateNoOfpages(ByVal strGUID As String, ByVal intEngagementID As Integer, ByVal intNoOfpages As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("UpdateNoOfpages", New Object() {strGUID, intEngagementID, intNoOfpages}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Any call error is rethrown by EndInvoke, so reaching the cast means the call succeeded.
        ''' </summary>
        Public Function EndUpdateNoOfpages(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub UpdateNoOfpagesAsync(ByVal strGUID As String, ByVal intEngagementID As Integer, ByVal intNoOfpages As Integer)
            Me.UpdateNoOfpagesAsync(strGUID, intEngagementID, intNoOfpages, Nothing)
        End Sub
        
        ''' <summary>
        ''' intNoOfpages is sent as given. No range check is made on this side, so zero or negative
        ''' counts reach the server unchanged.
        ''' </summary>
        Public Overloads Sub UpdateNoOfpagesAsync(ByVal strGUID As String, ByVal intEngagementID As Integer, ByVal intNoOfpages As Integer, ByVal userState As Object)
            If (Me.UpdateNoOfpagesOperationCompleted Is Nothing) Then
                Me.UpdateNoOfpagesOperationCompleted = AddressOf Me.OnUpdateNoOfpagesOperationCompleted
            End If
            Me.InvokeAsync("UpdateNoOfpages", New Object() {strGUID, intEngagementID, intNoOfpages}, Me.UpdateNoOfpagesOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateNoOfpagesOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateNoOfpagesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateNoOfpagesCompleted(Me, New UpdateNoOfpagesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The return value is marked base64Binary, so the file arrives as base64 text and is
        ''' decoded into a byte array. Every three bytes become four characters on the wire, so a
        ''' 30,000-byte file travels as 40,000 characters plus the envelope. The whole file is held
        ''' in memory before Invoke returns.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPOtherService/GetExcelFile", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetExcelFile(ByVal strGUID As String, ByVal intPublicationID As Integer, ByVal intVersion As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' intPublicationID and intVersion pick what the server returns; both are sent as plain
            ' Integer elements.
            Dim results() As Object = Me.Invoke("GetExcelFile", New Object() {strGUID, intPublicationID, intVersion})
            Return CType(results(0),Byte())
        End Function
        
        Public Function BeginGetExcelFile(ByVal strGUID As String, ByVal intPublicationID As Integer, ByVal intVersion As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetExcelFile", New Object() {strGUID, intPublicationID, intVersion}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' An empty element decodes to a zero-length array, while an omitted element gives Nothing.
        ''' Callers that test only Length would fail on the second case.
        ''' </summary>
        Public Function EndGetExcelFile(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub GetExcelFileAsync(ByVal strGUID As String, ByVal intPublicationID As Integer, ByVal intVersion As Integer)
            Me.GetExcelFileAsync(strGUID, intPublicationID, intVersion, Nothing)
        End Sub
        
        ''' <summary>
        ''' The callback field is set on the first call and shared by all later GetExcelFile calls
        ''' on this proxy. Each call's own userState keeps their completions apart.
        ''' </summary>
        Public Overloads Sub GetExcelFileAsync(ByVal strGUID As String, ByVal intPublicationID As Integer, ByVal intVersion As Integer, ByVal userState As Object)
            If (Me.GetExcelFileOperationCompleted Is Nothing) Then
                Me.GetExcelFileOperationCompleted = AddressOf Me.OnGetExcelFileOperationCompleted
            End If
            Me.InvokeAsync("GetExcelFile", New Object() {strGUID, intPublicationID, intVersion}, Me.GetExcelFileOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The decoded bytes reach handlers through the Results array passed into the operation's
        ''' args type.
        ''' </summary>
        Private Sub OnGetExcelFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetExcelFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetExcelFileCompleted(Me, New GetExcelFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The base64Binary attribute sits on the arrFileBytes parameter, so the array is encoded
        ''' into the request body. The Begin and Async forms lack the attribute but are encoded the
        ''' same way, because BeginInvoke and InvokeAsync look up this method's metadata by the name
        ''' string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPOtherService/UpdateExcelFile", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateExcelFile(ByVal strGUID As String, ByVal intPublicationID As Integer, ByVal intUserID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal arrFileBytes() As Byte) As Boolean
            ' Four elements in the order strGUID, intPublicationID, intUserID, arrFileBytes; the
            ' array is placed into the argument list as the same reference.
            Dim results() As Object = Me.Invoke("UpdateExcelFile", New Object() {strGUID, intPublicationID, intUserID, arrFileBytes})
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginUpdateExcelFile(ByVal strGUID As String, ByVal intPublicationID As Integer, ByVal intUserID As Integer, ByVal arrFileBytes() As Byte, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("UpdateExcelFile", New Object() {strGUID, intPublicationID, intUserID, arrFileBytes}, callback, asyncState)
        End Function
        
        Public Function EndUpdateExcelFile(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' False from the server and a missing value are both returned as False.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub UpdateExcelFileAsync(ByVal strGUID As String, ByVal intPublicationID As Integer, ByVal intUserID As Integer, ByVal arrFileBytes() As Byte)
            Me.UpdateExcelFileAsync(strGUID, intPublicationID, intUserID, arrFileBytes, Nothing)
        End Sub
        
        ''' <summary>
        ''' Large byte arrays make a large request; the event form lets the caller's thread carry on
        ''' while it is sent.
        ''' </summary>
        Public Overloads Sub UpdateExcelFileAsync(ByVal strGUID As String, ByVal intPublicationID As Integer, ByVal intUserID As Integer, ByVal arrFileBytes() As Byte, ByVal userState As Object)
            If (Me.UpdateExcelFileOperationCompleted Is Nothing) Then
                Me.UpdateExcelFileOperationCompleted = AddressOf Me.OnUpdateExcelFileOperationCompleted
            End If
            Me.InvokeAsync("UpdateExcelFile", New Object() {strGUID, intPublicationID, intUserID, arrFileBytes}, Me.UpdateExcelFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateExcelFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateExcelFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateExcelFileCompleted(Me, New UpdateExcelFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same inputs and String() reply shape as GetVersionsFromServer, but with a separate SOAP
        ''' action. The server tells them apart by action and element name, not by signature.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPOtherService/GetConfigDataFromServer", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetConfigDataFromServer(ByVal strGuid As String, ByVal intEngid As Integer) As String()
            Dim results() As Object = Me.Invoke("GetConfigDataFromServer", New Object() {strGuid, intEngid})
            Return CType(results(0),String())
        End Function
        
        Public Function BeginGetConfigDataFromServer(ByVal strGuid As String, ByVal intEngid As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetConfigDataFromServer", New Object() {strGuid, intEngid}, callback, asyncState)
        End Function
        
        Public Function EndGetConfigDataFromServer(ByVal asyncResult As System.IAsyncResult) As String()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A reply array with no entries arrives as a zero-length String(); an absent element
            ' gives Nothing.
            Return CType(results(0),String())
        End Function
        
        Public Overloads Sub GetConfigDataFromServerAsync(ByVal strGuid As String, ByVal intEngid As Integer)
            Me.GetConfigDataFromServerAsync(strGuid, intEngid, Nothing)
        End Sub
        
        ''' <summary>
        ''' Uses its own callback field, so completions of this operation never reach the
        ''' GetVersionsFromServer handler, even though the two have the same argument types.
        ''' </summary>
        Public Overloads Sub GetConfigDataFromServerAsync(ByVal strGuid As String, ByVal intEngid As Integer, ByVal userState As Object)
            If (Me.GetConfigDataFromServerOperationCompleted Is Nothing) Then
                Me.GetConfigDataFromServerOperationCompleted = AddressOf Me.OnGetConfigDataFromServerOperationCompleted
            End If
            Me.InvokeAsync("GetConfigDataFromServer", New Object() {strGuid, intEngid}, Me.GetConfigDataFromServerOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetConfigDataFromServerOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetConfigDataFromServerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetConfigDataFromServerCompleted(Me, New GetConfigDataFromServerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no arguments, so the request body is just the empty wrapper element for the
        ''' operation. The String reply is cast from element 0.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPOtherService/UpdateConfigFile", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateConfigFile() As String
            ' New Object(-1) {} builds a zero-length array, since an upper bound of -1 means no
            ' elements.
            Dim results() As Object = Me.Invoke("UpdateConfigFile", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Has only callback and asyncState, because the operation has no inputs.
        ''' </summary>
        Public Function BeginUpdateConfigFile(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("UpdateConfigFile", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndUpdateConfigFile(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Starts the call with no userState; the result arrives through UpdateConfigFileCompleted.
        ''' </summary>
        Public Overloads Sub UpdateConfigFileAsync()
            Me.UpdateConfigFileAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' userState is the only argument; it is returned to the handler untouched and used by
        ''' CancelAsync to find this call.
        ''' </summary>
        Public Overloads Sub UpdateConfigFileAsync(ByVal userState As Object)
            If (Me.UpdateConfigFileOperationCompleted Is Nothing) Then
                Me.UpdateConfigFileOperationCompleted = AddressOf Me.OnUpdateConfigFileOperationCompleted
            End If
            Me.InvokeAsync("UpdateConfigFile", New Object(-1) {}, Me.UpdateConfigFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateConfigFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateConfigFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateConfigFileCompleted(Me, New UpdateConfigFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a file name string and receives base64-decoded bytes. Filename, with its capital
        ''' F, is the element name on the wire. This method reads no file locally; only the name
        ''' travels.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPOtherService/ConvertFileInBytes", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ConvertFileInBytes(ByVal strGuid As String, ByVal Filename As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("ConvertFileInBytes", New Object() {strGuid, Filename})
            Return CType(results(0),Byte())
        End Function
        
        Public Function BeginConvertFileInBytes(ByVal strGuid As String, ByVal Filename As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ConvertFileInBytes", New Object() {strGuid, Filename}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns Nothing when the reply omits the value; a fault is rethrown instead of
        ''' returning.
        ''' </summary>
        Public Function EndConvertFileInBytes(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub ConvertFileInBytesAsync(ByVal strGuid As String, ByVal Filename As String)
            Me.ConvertFileInBytesAsync(strGuid, Filename, Nothing)
        End Sub
        
        ''' <summary>
        ''' strGuid and Filename are captured into the argument array at call time.
        ''' </summary>
        Public Overloads Sub ConvertFileInBytesAsync(ByVal strGuid As String, ByVal Filename As String, ByVal userState As Object)
            If (Me.ConvertFileInBytesOperationCompleted Is Nothing) Then
                Me.ConvertFileInBytesOperationCompleted = AddressOf Me.OnConvertFileInBytesOperationCompleted
            End If
            Me.InvokeAsync("ConvertFileInBytes", New Object() {strGuid, Filename}, Me.ConvertFileInBytesOperationCompleted, userState)
        End Sub
        
        Private Sub OnConvertFileInBytesOperationCompleted(ByVal arg As Object)
            If (Not (Me.ConvertFileInBytesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ConvertFileInBytesCompleted(Me, New ConvertFileInBytesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as ConvertFileInBytes but its own SOAP action, so one request cannot serve
        ''' both even though their arguments match.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPOtherService/ConvertLeadsheetInBytes", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ConvertLeadsheetInBytes(ByVal strGuid As String, ByVal Filename As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("ConvertLeadsheetInBytes", New Object() {strGuid, Filename})
            Return CType(results(0),Byte())
        End Function
        
        Public Function BeginConvertLeadsheetInBytes(ByVal strGuid As String, ByVal Filename As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ConvertLeadsheetInBytes", New Object() {strGuid, Filename}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Casts element 0 to Byte(); the base64 text was already decoded by the serializer.
        ''' </summary>
        Public Function EndConvertLeadsheetInBytes(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub ConvertLeadsheetInBytesAsync(ByVal strGuid As String, ByVal Filename As String)
            Me.ConvertLeadsheetInBytesAsync(strGuid, Filename, Nothing)
        End Sub
        
        ''' <summary>
        ''' Has its own callback field and event, separate from ConvertFileInBytes, so handlers for
        ''' one never see the other's results.
        ''' </summary>
        Public Overloads Sub ConvertLeadsheetInBytesAsync(ByVal strGuid As String, ByVal Filename As String, ByVal userState As Object)
            If (Me.ConvertLeadsheetInBytesOperationCompleted Is Nothing) Then
                Me.ConvertLeadsheetInBytesOperationCompleted = AddressOf Me.OnConvertLeadsheetInBytesOperationCompleted
            End If
            Me.InvokeAsync("ConvertLeadsheetInBytes", New Object() {strGuid, Filename}, Me.ConvertLeadsheetInBytesOperationCompleted, userState)
        End Sub
        
        Private Sub OnConvertLeadsheetInBytesOperationCompleted(ByVal arg As Object)
            If (Not (Me.ConvertLeadsheetInBytesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ConvertLeadsheetInBytesCompleted(Me, New ConvertLeadsheetInBytesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the server's Boolean for strGuid and intEngid. This class keeps nothing from the
        ''' reply; later calls send whatever strGuid they are given.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPOtherService/Login", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Login(ByVal strGuid As String, ByVal intEngid As Integer) As Boolean
            Dim results() As Object = Me.Invoke("Login", New Object() {strGuid, intEngid})
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginLogin(ByVal strGuid As String, ByVal intEngid As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Login", New Object() {strGuid, intEngid}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' A failed call throws from here, while a False reply returns normally. Callers must
        ''' handle both.
        ''' </summary>
        Public Function EndLogin(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub LoginAsync(ByVal strGuid As String, ByVal intEngid As Integer)
            Me.LoginAsync(strGuid, intEngid, Nothing)
        End Sub
        
        ''' <summary>
        ''' Like the other Async forms, it returns before the server answers; code that needs the
        ''' Boolean must wait for LoginCompleted.
        ''' </summary>
        Public Overloads Sub LoginAsync(ByVal strGuid As String, ByVal intEngid As Integer, ByVal userState As Object)
            If (Me.LoginOperationCompleted Is Nothing) Then
                Me.LoginOperationCompleted = AddressOf Me.OnLoginOperationCompleted
            End If
            Me.InvokeAsync("Login", New Object() {strGuid, intEngid}, Me.LoginOperationCompleted, userState)
        End Sub
        
        Private Sub OnLoginOperationCompleted(ByVal arg As Object)
            If (Not (Me.LoginCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LoginCompleted(Me, New LoginCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The argument order is strValue then strGuid, the reverse of most operations here, where
        ''' strGuid comes first. Swapping the values in the array would send each under the other
        ''' element's name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPOtherService/HelloWorld", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HelloWorld(ByVal strValue As String, ByVal strGuid As String) As String
            Dim results() As Object = Me.Invoke("HelloWorld", New Object() {strValue, strGuid})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginHelloWorld(ByVal strValue As String, ByVal strGuid As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("HelloWorld", New Object() {strValue, strGuid}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the reply string, or Nothing when the element is absent.
        ''' </summary>
        Public Function EndHelloWorld(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub HelloWorldAsync(ByVal strValue As String, ByVal strGuid As String)
            Me.HelloWorldAsync(strValue, strGuid, Nothing)
        End Sub
        
        ''' <summary>
        ''' The same positional order, strValue then strGuid, is used in the array here.
        ''' </summary>
        Public Overloads Sub HelloWorldAsync(ByVal strValue As String, ByVal strGuid As String, ByVal userState As Object)
            If (Me.HelloWorldOperationCompleted Is Nothing) Then
                Me.HelloWorldOperationCompleted = AddressOf Me.OnHelloWorldOperationCompleted
            End If
            Me.InvokeAsync("HelloWorld", New Object() {strValue, strGuid}, Me.HelloWorldOperationCompleted, userState)
        End Sub
        
        Private Sub OnHelloWorldOperationCompleted(ByVal arg As Object)
            If (Not (Me.HelloWorldCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent HelloWorldCompleted(Me, New HelloWorldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' blnPopulateVarianceOnly is sent as an xsd boolean element, and the reply is base64
        ''' bytes. With Option Strict Off, passing a non-Boolean still compiles and is converted at
        ''' the call: an Integer 0 becomes False and any other number True.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPOtherService/CalculateOCR", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CalculateOCR(ByVal strGuid As String, ByVal intEngId As Integer, ByVal blnPopulateVarianceOnly As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("CalculateOCR", New Object() {strGuid, intEngId, blnPopulateVarianceOnly})
            Return CType(results(0),Byte())
        End Function
        
        Public Function BeginCalculateOCR(ByVal strGuid As String, ByVal intEngId As Integer, ByVal blnPopulateVarianceOnly As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("CalculateOCR", New Object() {strGuid, intEngId, blnPopulateVarianceOnly}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The bytes are returned as decoded. This class does not check their length or format.
        ''' </summary>
        Public Function EndCalculateOCR(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub CalculateOCRAsync(ByVal strGuid As String, ByVal intEngId As Integer, ByVal blnPopulateVarianceOnly As Boolean)
            Me.CalculateOCRAsync(strGuid, intEngId, blnPopulateVarianceOnly, Nothing)
        End Sub
        
        ''' <summary>
        ''' Three inputs are captured for the request; the result arrives through
        ''' CalculateOCRCompleted.
        ''' </summary>
        Public Overloads Sub CalculateOCRAsync(ByVal strGuid As String, ByVal intEngId As Integer, ByVal blnPopulateVarianceOnly As Boolean, ByVal userState As Object)
            If (Me.CalculateOCROperationCompleted Is Nothing) Then
                Me.CalculateOCROperationCompleted = AddressOf Me.OnCalculateOCROperationCompleted
            End If
            Me.InvokeAsync("CalculateOCR", New Object() {strGuid, intEngId, blnPopulateVarianceOnly}, Me.CalculateOCROperationCompleted, userState)
        End Sub
        
        Private Sub OnCalculateOCROperationCompleted(ByVal arg As Object)
            If (Not (Me.CalculateOCRCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CalculateOCRCompleted(Me, New CalculateOCRCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The parameter here is intEng rather than intEngid, and that name is what the request
        ''' element carries. The String reply comes back as sent, or Nothing if the element is
        ''' absent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPOtherService/ValidPrint", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ValidPrint(ByVal strGuid As String, ByVal intEng As Integer) As String
            Dim results() As Object = Me.Invoke("ValidPrint", New Object() {strGuid, intEng})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginValidPrint(ByVal strGuid As String, ByVal intEng As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ValidPrint", New Object() {strGuid, intEng}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Rethrows any error from the call before returning the string.
        ''' </summary>
        Public Function EndValidPrint(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ValidPrintAsync(ByVal strGuid As String, ByVal intEng As Integer)
            Me.ValidPrintAsync(strGuid, intEng, Nothing)
        End Sub
        
        ''' <summary>
        ''' Two inputs plus userState, forwarded to the base class in signature order.
        ''' </summary>
        Public Overloads Sub ValidPrintAsync(ByVal strGuid As String, ByVal intEng As Integer, ByVal userState As Object)
            If (Me.ValidPrintOperationCompleted Is Nothing) Then
                Me.ValidPrintOperationCompleted = AddressOf Me.OnValidPrintOperationCompleted
            End If
            Me.InvokeAsync("ValidPrint", New Object() {strGuid, intEng}, Me.ValidPrintOperationCompleted, userState)
        End Sub
        
        Private Sub OnValidPrintOperationCompleted(ByVal arg As Object)
            If (Not (Me.ValidPrintCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ValidPrintCompleted(Me, New ValidPrintCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' No inputs and a Boolean reply. As with every Boolean cast in this class, an absent value
        ''' reads as False.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPOtherService/AutoSave", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AutoSave() As Boolean
            Dim results() As Object = Me.Invoke("AutoSave", New Object(-1) {})
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Only the callback and state are needed, because the request carries no elements.
        ''' </summary>
        Public Function BeginAutoSave(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("AutoSave", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndAutoSave(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub AutoSaveAsync()
            Me.AutoSaveAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Sends the zero-length argument array and returns at once.
        ''' </summary>
        Public Overloads Sub AutoSaveAsync(ByVal userState As Object)
            If (Me.AutoSaveOperationCompleted Is Nothing) Then
                Me.AutoSaveOperationCompleted = AddressOf Me.OnAutoSaveOperationCompleted
            End If
            Me.InvokeAsync("AutoSave", New Object(-1) {}, Me.AutoSaveOperationCompleted, userState)
        End Sub
        
        Private Sub OnAutoSaveOperationCompleted(ByVal arg As Object)
            If (Not (Me.AutoSaveCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AutoSaveCompleted(Me, New AutoSaveCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends strGUID, intTaxYear and intEngTypeID, and gets a DataSet back. Both numbers are
        ''' plain Integer elements, so no range or format check is made on this side.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPOtherService/PopulateLSDMTDataCaching", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PopulateLSDMTDataCaching(ByVal strGUID As String, ByVal intTaxYear As Integer, ByVal intEngTypeID As Integer) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("PopulateLSDMTDataCaching", New Object() {strGUID, intTaxYear, intEngTypeID})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginPopulateLSDMTDataCaching(ByVal strGUID As String, ByVal intTaxYear As Integer, ByVal intEngTypeID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("PopulateLSDMTDataCaching", New Object() {strGUID, intTaxYear, intEngTypeID}, callback, asyncState)
        End Function
        
        Public Function EndPopulateLSDMTDataCaching(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' The DataSet is rebuilt from the reply. Its tables are whatever the server chose to
            ' send.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub PopulateLSDMTDataCachingAsync(ByVal strGUID As String, ByVal intTaxYear As Integer, ByVal intEngTypeID As Integer)
            Me.PopulateLSDMTDataCachingAsync(strGUID, intTaxYear, intEngTypeID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The DataSet for this call reaches handlers through PopulateLSDMTDataCachingCompleted,
        ''' not through a return value.
        ''' </summary>
        Public Overloads Sub PopulateLSDMTDataCachingAsync(ByVal strGUID As String, ByVal intTaxYear As Integer, ByVal intEngTypeID As Integer, ByVal userState As Object)
            If (Me.PopulateLSDMTDataCachingOperationCompleted Is Nothing) Then
                Me.PopulateLSDMTDataCachingOperationCompleted = AddressOf Me.OnPopulateLSDMTDataCachingOperationCompleted
            End If
            Me.InvokeAsync("PopulateLSDMTDataCaching", New Object() {strGUID, intTaxYear, intEngTypeID}, Me.PopulateLSDMTDataCachingOperationCompleted, userState)
        End Sub
        
        Private Sub OnPopulateLSDMTDataCachingOperationCompleted(ByVal arg As Object)
            If (Not (Me.PopulateLSDMTDataCachingCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PopulateLSDMTDataCachingCompleted(Me, New PopulateLSDMTDataCachingCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same inputs as GetExcelVersionInfo and also returns a DataSet, under its own operation
        ''' name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPOtherService/GetWordVersionInfo", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetWordVersionInfo(ByVal strGuid As String, ByVal intEngid As Integer) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("GetWordVersionInfo", New Object() {strGuid, intEngid})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginGetWordVersionInfo(ByVal strGuid As String, ByVal intEngid As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetWordVersionInfo", New Object() {strGuid, intEngid}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Rethrows call errors, then casts element 0 to DataSet.
        ''' </summary>
        Public Function EndGetWordVersionInfo(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetWordVersionInfoAsync(ByVal strGuid As String, ByVal intEngid As Integer)
            Me.GetWordVersionInfoAsync(strGuid, intEngid, Nothing)
        End Sub
        
        ''' <summary>
        ''' Uses its own cached callback, so its completions are independent of the Excel version
        ''' call.
        ''' </summary>
        Public Overloads Sub GetWordVersionInfoAsync(ByVal strGuid As String, ByVal intEngid As Integer, ByVal userState As Object)
            If (Me.GetWordVersionInfoOperationCompleted Is Nothing) Then
                Me.GetWordVersionInfoOperationCompleted = AddressOf Me.OnGetWordVersionInfoOperationCompleted
            End If
            Me.InvokeAsync("GetWordVersionInfo", New Object() {strGuid, intEngid}, Me.GetWordVersionInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetWordVersionInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetWordVersionInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetWordVersionInfoCompleted(Me, New GetWordVersionInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Uses strSessionID rather than strGuid as its first element. The reply is a single
        ''' decoded byte array for the given strFileName.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPOtherService/DownloadFilesFromServer", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadFilesFromServer(ByVal strSessionID As String, ByVal strFileName As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("DownloadFilesFromServer", New Object() {strSessionID, strFileName})
            Return CType(results(0),Byte())
        End Function
        
        Public Function BeginDownloadFilesFromServer(ByVal strSessionID As String, ByVal strFileName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("DownloadFilesFromServer", New Object() {strSessionID, strFileName}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Nothing is returned when the reply omits the value, and a zero-length array when it is
        ''' empty.
        ''' </summary>
        Public Function EndDownloadFilesFromServer(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub DownloadFilesFromServerAsync(ByVal strSessionID As String, ByVal strFileName As String)
            Me.DownloadFilesFromServerAsync(strSessionID, strFileName, Nothing)
        End Sub
        
        ''' <summary>
        ''' Downloads of large buffers can take a while; this form reports through
        ''' DownloadFilesFromServerCompleted without blocking the caller.
        ''' </summary>
        Public Overloads Sub DownloadFilesFromServerAsync(ByVal strSessionID As String, ByVal strFileName As String, ByVal userState As Object)
            If (Me.DownloadFilesFromServerOperationCompleted Is Nothing) Then
                Me.DownloadFilesFromServerOperationCompleted = AddressOf Me.OnDownloadFilesFromServerOperationCompleted
            End If
            Me.InvokeAsync("DownloadFilesFromServer", New Object() {strSessionID, strFileName}, Me.DownloadFilesFromServerOperationCompleted, userState)
        End Sub
        
        Private Sub OnDownloadFilesFromServerOperationCompleted(ByVal arg As Object)
            If (Not (Me.DownloadFilesFromServerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DownloadFilesFromServerCompleted(Me, New DownloadFilesFromServerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Four inputs named strGuid, EngID, TaxYear and DomainID, with those exact capitalisations
        ''' on the wire. The Boolean reply falls back to False when absent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPOtherService/IsCompensationImportRequired", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsCompensationImportRequired(ByVal strGuid As String, ByVal EngID As Integer, ByVal TaxYear As Integer, ByVal DomainID As Integer) As Boolean
            Dim results() As Object = Me.Invoke("IsCompensationImportRequired", New Object() {strGuid, EngID, TaxYear, DomainID})
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginIsCompensationImportRequired(ByVal strGuid As String, ByVal EngID As Integer, ByVal TaxYear As Integer, ByVal DomainID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("IsCompensationImportRequired", New Object() {strGuid, EngID, TaxYear, DomainID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The cast runs only after EndInvoke has confirmed the call did not fail.
        ''' </summary>
        Public Function EndIsCompensationImportRequired(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub IsCompensationImportRequiredAsync(ByVal strGuid As String, ByVal EngID As Integer, ByVal TaxYear As Integer, ByVal DomainID As Integer)
            Me.IsCompensationImportRequiredAsync(strGuid, EngID, TaxYear, DomainID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The four inputs are placed into the array in the same order as the blocking form.
        ''' </summary>
        Public Overloads Sub IsCompensationImportRequiredAsync(ByVal strGuid As String, ByVal EngID As Integer, ByVal TaxYear As Integer, ByVal DomainID As Integer, ByVal userState As Object)
            If (Me.IsCompensationImportRequiredOperationCompleted Is Nothing) Then
                Me.IsCompensationImportRequiredOperationCompleted = AddressOf Me.OnIsCompensationImportRequiredOperationCompleted
            End If
            Me.InvokeAsync("IsCompensationImportRequired", New Object() {strGuid, EngID, TaxYear, DomainID}, Me.IsCompensationImportRequiredOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsCompensationImportRequiredOperationCompleted(ByVal arg As Object)
            If (Not (Me.IsCompensationImportRequiredCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent IsCompensationImportRequiredCompleted(Me, New IsCompensationImportRequiredCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns an Integer, not a Boolean, despite the name; CType gives 0 for an absent
        ''' element. EIN is sent as a String element, so any leading zeros in it are kept.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPOtherService/IsTaxFormExist", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsTaxFormExist(ByVal strGuid As String, ByVal EngID As Integer, ByVal TaxYear As Integer, ByVal EIN As String) As Integer
            Dim results() As Object = Me.Invoke("IsTaxFormExist", New Object() {strGuid, EngID, TaxYear, EIN})
            Return CType(results(0),Integer)
        End Function
        
        Public Function BeginIsTaxFormExist(ByVal strGuid As String, ByVal EngID As Integer, ByVal TaxYear As Integer, ByVal EIN As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("IsTaxFormExist", New Object() {strGuid, EngID, TaxYear, EIN}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' A server answer of, say, 3 is returned as 3, not folded into True or False.
        ''' </summary>
        Public Function EndIsTaxFormExist(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub IsTaxFormExistAsync(ByVal strGuid As String, ByVal EngID As Integer, ByVal TaxYear As Integer, ByVal EIN As String)
            Me.IsTaxFormExistAsync(strGuid, EngID, TaxYear, EIN, Nothing)
        End Sub
        
        ''' <summary>
        ''' EIN travels as text in the request, unchanged by any numeric conversion.
        ''' </summary>
        Public Overloads Sub IsTaxFormExistAsync(ByVal strGuid As String, ByVal EngID As Integer, ByVal TaxYear As Integer, ByVal EIN As String, ByVal userState As Object)
            If (Me.IsTaxFormExistOperationCompleted Is Nothing) Then
                Me.IsTaxFormExistOperationCompleted = AddressOf Me.OnIsTaxFormExistOperationCompleted
            End If
            Me.InvokeAsync("IsTaxFormExist", New Object() {strGuid, EngID, TaxYear, EIN}, Me.IsTaxFormExistOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsTaxFormExistOperationCompleted(ByVal arg As Object)
            If (Not (Me.IsTaxFormExistCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent IsTaxFormExistCompleted(Me, New IsTaxFormExistCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Has nine arguments, the longest list here. Their array order must follow the signature
        ''' exactly, because position, not name, decides which element each value fills;
        ''' IsStockAlloc comes last.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPOtherService/InsertCompensationDataInFormField", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertCompensationDataInFormField(ByVal strGuid As String, ByVal EngID As Integer, ByVal EngagementPageID As Integer, ByVal EngagementFormID As Integer, ByVal EIN As String, ByVal SSN As String, ByVal TaxYear As Integer, ByVal DomainID As Integer, ByVal IsStockAlloc As Boolean) As Boolean
            ' EIN and SSN are strings and the other values numbers or a Boolean. With Option
            ' Strict Off, a mismatched type still compiles and is converted when this method is
            ' called.
            Dim results() As Object = Me.Invoke("InsertCompensationDataInFormField", New Object() {strGuid, EngID, EngagementPageID, EngagementFormID, EIN, SSN, TaxYear, DomainID, IsStockAlloc})
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginInsertCompensationDataInFormField(ByVal strGuid As String, ByVal EngID As Integer, ByVal EngagementPageID As Integer, ByVal EngagementFormID As Integer, ByVal EIN As String, ByVal SSN As String, ByVal TaxYear As Integer, ByVal DomainID As Integer, ByVal IsStockAlloc As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("InsertCompensationDataInFormField", New Object() {strGuid, EngID, EngagementPageID, EngagementFormID, EIN, SSN, TaxYear, DomainID, IsStockAlloc}, callback, asyncState)
        End Function
        
        Public Function EndInsertCompensationDataInFormField(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' The Boolean reply is the only result; no output parameters come back in later result
            ' elements.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub InsertCompensationDataInFormFieldAsync(ByVal strGuid As String, ByVal EngID As Integer, ByVal EngagementPageID As Integer, ByVal EngagementFormID As Integer, ByVal EIN As String, ByVal SSN As String, ByVal TaxYear As Integer, ByVal DomainID As Integer, ByVal IsStockAlloc As Boolean)
            Me.InsertCompensationDataInFormFieldAsync(strGuid, EngID, EngagementPageID, EngagementFormID, EIN, SSN, TaxYear, DomainID, IsStockAlloc, Nothing)
        End Sub
        
        ''' <summary>
        ''' The nine values are captured into the array when this is called, followed by userState
        ''' as a separate argument to InvokeAsync.
        ''' </summary>
        Public Overloads Sub InsertCompensationDataInFormFieldAsync(ByVal strGuid As String, ByVal EngID As Integer, ByVal EngagementPageID As Integer, ByVal EngagementFormID As Integer, ByVal EIN As String, ByVal SSN As String, ByVal TaxYear As Integer, ByVal DomainID As Integer, ByVal IsStockAlloc As Boolean, ByVal userState As Object)
            If (Me.InsertCompensationDataInFormFieldOperationCompleted Is Nothing) Then
                Me.InsertCompensationDataInFormFieldOperationCompleted = AddressOf Me.OnInsertCompensationDataInFormFieldOperationCompleted
            End If
            Me.InvokeAsync("InsertCompensationDataInFormField", New Object() {strGuid, EngID, EngagementPageID, EngagementFormID, EIN, SSN, TaxYear, DomainID, IsStockAlloc}, Me.InsertCompensationDataInFormFieldOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertCompensationDataInFormFieldOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertCompensationDataInFormFieldCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertCompensationDataInFormFieldCompleted(Me, New InsertCompensationDataInFormFieldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Status is a Short and is sent as an xsd short. With Option Strict Off, a caller passing
        ''' an Integer outside the range -32768 to 32767 still compiles but throws an
        ''' OverflowException when the value is converted at the call.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPOtherService/UpdateDorbeNorEngagementMasterDataStatus", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateDorbeNorEngagementMasterDataStatus(ByVal strGuid As String, ByVal EngID As Integer, ByVal TaxYear As Integer, ByVal DomainID As Integer, ByVal Status As Short) As Boolean
            ' Five elements in the order strGuid, EngID, TaxYear, DomainID, Status.
            Dim results() As Object = Me.Invoke("UpdateDorbeNorEngagementMasterDataStatus", New Object() {strGuid, EngID, TaxYear, DomainID, Status})
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginUpdateDorbeNorEngagementMasterDataStatus(ByVal strGuid As String, ByVal EngID As Integer, ByVal TaxYear As Integer, ByVal DomainID As Integer, ByVal Status As Short, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("UpdateDorbeNorEngagementMasterDataStatus", New Object() {strGuid, EngID, TaxYear, DomainID, Status}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns False both for a False reply and for an absent value.
        ''' </summary>
        Public Function EndUpdateDorbeNorEngagementMasterDataStatus(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub UpdateDorbeNorEngagementMasterDataStatusAsync(ByVal strGuid As String, ByVal EngID As Integer, ByVal TaxYear As Integer, ByVal DomainID As Integer, ByVal Status As Short)
            Me.UpdateDorbeNorEngagementMasterDataStatusAsync(strGuid, EngID, TaxYear, DomainID, Status, Nothing)
        End Sub
        
        ''' <summary>
        ''' The Short Status is boxed into the Object array; the serializer still writes it as a
        ''' short element.
        ''' </summary>
        Public Overloads Sub UpdateDorbeNorEngagementMasterDataStatusAsync(ByVal strGuid As String, ByVal EngID As Integer, ByVal TaxYear As Integer, ByVal DomainID As Integer, ByVal Status As Short, ByVal userState As Object)
            If (Me.UpdateDorbeNorEngagementMasterDataStatusOperationCompleted Is Nothing) Then
                Me.UpdateDorbeNorEngagementMasterDataStatusOperationCompleted = AddressOf Me.OnUpdateDorbeNorEngagementMasterDataStatusOperationCompleted
            End If
            Me.InvokeAsync("UpdateDorbeNorEngagementMasterDataStatus", New Object() {strGuid, EngID, TaxYear, DomainID, Status}, Me.UpdateDorbeNorEngagementMasterDataStatusOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateDorbeNorEngagementMasterDataStatusOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateDorbeNorEngagementMasterDataStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateDorbeNorEngagementMasterDataStatusCompleted(Me, New UpdateDorbeNorEngagementMasterDataStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends SSN as a String along with the engagement identifiers and receives base64-decoded
        ''' bytes. This class does not interpret those bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPOtherService/GetDorbeNorEngagementEIN", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDorbeNorEngagementEIN(ByVal strGuid As String, ByVal EngID As Integer, ByVal TaxYear As Integer, ByVal DomainID As Integer, ByVal SSN As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("GetDorbeNorEngagementEIN", New Object() {strGuid, EngID, TaxYear, DomainID, SSN})
            Return CType(results(0),Byte())
        End Function
        
        Public Function BeginGetDorbeNorEngagementEIN(ByVal strGuid As String, ByVal EngID As Integer, ByVal TaxYear As Integer, ByVal DomainID As Integer, ByVal SSN As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetDorbeNorEngagementEIN", New Object() {strGuid, EngID, TaxYear, DomainID, SSN}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the decoded array, or Nothing when the reply has no value.
        ''' </summary>
        Public Function EndGetDorbeNorEngagementEIN(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub GetDorbeNorEngagementEINAsync(ByVal strGuid As String, ByVal EngID As Integer, ByVal TaxYear As Integer, ByVal DomainID As Integer, ByVal SSN As String)
            Me.GetDorbeNorEngagementEINAsync(strGuid, EngID, TaxYear, DomainID, SSN, Nothing)
        End Sub
        
        ''' <summary>
        ''' Five inputs are captured; the bytes arrive later through
        ''' GetDorbeNorEngagementEINCompleted.
        ''' </summary>
        Public Overloads Sub GetDorbeNorEngagementEINAsync(ByVal strGuid As String, ByVal EngID As Integer, ByVal TaxYear As Integer, ByVal DomainID As Integer, ByVal SSN As String, ByVal userState As Object)
            If (Me.GetDorbeNorEngagementEINOperationCompleted Is Nothing) Then
                Me.GetDorbeNorEngagementEINOperationCompleted = AddressOf Me.OnGetDorbeNorEngagementEINOperationCompleted
            End If
            Me.InvokeAsync("GetDorbeNorEngagementEIN", New Object() {strGuid, EngID, TaxYear, DomainID, SSN}, Me.GetDorbeNorEngagementEINOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDorbeNorEngagementEINOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDorbeNorEngagementEINCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDorbeNorEngagementEINCompleted(Me, New GetDorbeNorEngagementEINCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Like the EIN call but without the SSN input: four elements in, base64 bytes out.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPOtherService/GetDorbeNorEngagementSSN", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDorbeNorEngagementSSN(ByVal strGuid As String, ByVal EngID As Integer, ByVal TaxYear As Integer, ByVal DomainID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("GetDorbeNorEngagementSSN", New Object() {strGuid, EngID, TaxYear, DomainID})
            Return CType(results(0),Byte())
        End Function
        
        Public Function BeginGetDorbeNorEngagementSSN(ByVal strGuid As String, ByVal EngID As Integer, ByVal TaxYear As Integer, ByVal DomainID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetDorbeNorEngagementSSN", New Object() {strGuid, EngID, TaxYear, DomainID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the decoded array, or Nothing when the element is absent.
        ''' </summary>
        Public Function EndGetDorbeNorEngagementSSN(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub GetDorbeNorEngagementSSNAsync(ByVal strGuid As String, ByVal EngID As Integer, ByVal TaxYear As Integer, ByVal DomainID As Integer)
            Me.GetDorbeNorEngagementSSNAsync(strGuid, EngID, TaxYear, DomainID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Has its own callback field and event, separate from the EIN call.
        ''' </summary>
        Public Overloads Sub GetDorbeNorEngagementSSNAsync(ByVal strGuid As String, ByVal EngID As Integer, ByVal TaxYear As Integer, ByVal DomainID As Integer, ByVal userState As Object)
            If (Me.GetDorbeNorEngagementSSNOperationCompleted Is Nothing) Then
                Me.GetDorbeNorEngagementSSNOperationCompleted = AddressOf Me.OnGetDorbeNorEngagementSSNOperationCompleted
            End If
            Me.InvokeAsync("GetDorbeNorEngagementSSN", New Object() {strGuid, EngID, TaxYear, DomainID}, Me.GetDorbeNorEngagementSSNOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDorbeNorEngagementSSNOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDorbeNorEngagementSSNCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDorbeNorEngagementSSNCompleted(Me, New GetDorbeNorEngagementSSNCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Four inputs (strGuid, EngagementID, EngagementPageID, TaxYear) and a Boolean reply. The
        ''' element names use EngagementID, not the EngID spelling of the neighbouring operations.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPOtherService/UpdateEngagementDorbeNorWorkPaper", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateEngagementDorbeNorWorkPaper(ByVal strGuid As String, ByVal EngagementID As Integer, ByVal EngagementPageID As Integer, ByVal TaxYear As Integer) As Boolean
            Dim results() As Object = Me.Invoke("UpdateEngagementDorbeNorWorkPaper", New Object() {strGuid, EngagementID, EngagementPageID, TaxYear})
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginUpdateEngagementDorbeNorWorkPaper(ByVal strGuid As String, ByVal EngagementID As Integer, ByVal EngagementPageID As Integer, ByVal TaxYear As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("UpdateEngagementDorbeNorWorkPaper", New Object() {strGuid, EngagementID, EngagementPageID, TaxYear}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' A fault is rethrown here; otherwise the Boolean is returned, with absent read as False.
        ''' </summary>
        Public Function EndUpdateEngagementDorbeNorWorkPaper(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub UpdateEngagementDorbeNorWorkPaperAsync(ByVal strGuid As String, ByVal EngagementID As Integer, ByVal EngagementPageID As Integer, ByVal TaxYear As Integer)
            Me.UpdateEngagementDorbeNorWorkPaperAsync(strGuid, EngagementID, EngagementPageID, TaxYear, Nothing)
        End Sub
        
        ''' <summary>
        ''' The array order matches the blocking form, so both build identical request bodies.
        ''' </summary>
        Public Overloads Sub UpdateEngagementDorbeNorWorkPaperAsync(ByVal strGuid As String, ByVal EngagementID As Integer, ByVal EngagementPageID As Integer, ByVal TaxYear As Integer, ByVal userState As Object)
            If (Me.UpdateEngagementDorbeNorWorkPaperOperationCompleted Is Nothing) Then
                Me.UpdateEngagementDorbeNorWorkPaperOperationCompleted = AddressOf Me.OnUpdateEngagementDorbeNorWorkPaperOperationCompleted
            End If
            Me.InvokeAsync("UpdateEngagementDorbeNorWorkPaper", New Object() {strGuid, EngagementID, EngagementPageID, TaxYear}, Me.UpdateEngagementDorbeNorWorkPaperOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateEngagementDorbeNorWorkPaperOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateEngagementDorbeNorWorkPaperCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateEngagementDorbeNorWorkPaperCompleted(Me, New UpdateEngagementDorbeNorWorkPaperCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' FormID and EIN are sent in addition to the arguments of
        ''' UpdateEngagementDorbeNorWorkPaper. This is a distinct operation, not an overload on the
        ''' server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPOtherService/UpdateEngagementDorbeNorWorkPaperWithNewForm", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPOtherService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateEngagementDorbeNorWorkPaperWithNewForm(ByVal strGuid As String, ByVal EngagementID As Integer, ByVal EngagementPageID As Integer, ByVal FormID As Integer, ByVal EIN As String) As Boolean
            ' Five elements in the order strGuid, EngagementID, EngagementPageID, FormID, EIN.
            ' TaxYear is not among them.
            Dim results() As Object = Me.Invoke("UpdateEngagementDorbeNorWorkPaperWithNewForm", New Object() {strGuid, EngagementID, EngagementPageID, FormID, EIN})
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginUpdateEngagementDorbeNorWorkPaperWithNewForm(ByVal strGuid As String, ByVal EngagementID As Integer, ByVal EngagementPageID As Integer, ByVal FormID As Integer, ByVal EIN As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("UpdateEngagementDorbeNorWorkPaperWithNewForm", New Object() {strGuid, EngagementID, EngagementPageID, FormID, EIN}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the server's Boolean once EndInvoke has rethrown any failure.
        ''' </summary>
        Public Function EndUpdateEngagementDorbeNorWorkPaperWithNewForm(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub UpdateEngagementDorbeNorWorkPaperWithNewFormAsync(ByVal strGuid As String, ByVal EngagementID As Integer, ByVal EngagementPageID As Integer, ByVal FormID As Integer, ByVal EIN As String)
            Me.UpdateEngagementDorbeNorWorkPaperWithNewFormAsync(strGuid, EngagementID, EngagementPageID, FormID, EIN, Nothing)
        End Sub
        
        ''' <summary>
        ''' Reports through UpdateEngagementDorbeNorWorkPaperWithNewFormCompleted, not through the
        ''' plain work paper event.
        ''' </summary>
        Public Overloads Sub UpdateEngagementDorbeNorWorkPaperWithNewFormAsync(ByVal strGuid As String, ByVal EngagementID As Integer, ByVal EngagementPageID As Integer, ByVal FormID As Integer, ByVal EIN As String, ByVal userState As Object)
            If (Me.UpdateEngagementDorbeNorWorkPaperWithNewFormOperationCompleted Is Nothing) Then
                Me.UpdateEngagementDorbeNorWorkPaperWithNewFormOperationCompleted = AddressOf Me.OnUpdateEngagementDorbeNorWorkPaperWithNewFormOperationCompleted
            End If
            Me.InvokeAsync("UpdateEngagementDorbeNorWorkPaperWithNewForm", New Object() {strGuid, EngagementID, EngagementPageID, FormID, EIN}, Me.UpdateEngagementDorbeNorWorkPaperWithNewFormOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateEngagementDorbeNorWorkPaperWithNewFormOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateEngagementDorbeNorWorkPaperWithNewFormCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateEngagementDorbeNorWorkPaperWithNewFormCompleted(Me, New UpdateEngagementDorbeNorWorkPaperWithNewFormCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base method and passes userState through unchanged. The base class looks up
        ''' the pending ...Async call started with the same userState, completes it as cancelled so
        ''' its handler forwards Cancelled as True, and aborts the request. A userState that matches
        ''' no pending call has nothing to cancel.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns True only for an absolute URI whose host is localhost, compared without regard
        ''' to case, and whose port is 1024 or higher. For example, localhost on port 8080 gives
        ''' True, an http localhost address with no port gives False because its port is 80, and any
        ''' other host name, including a loopback IP address, gives False.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing or an empty string counts as not local, so the Url setter's first test is
            ' False until an endpoint is set.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' The Uri constructor throws UriFormatException for a relative or malformed string, so
            ' this helper and both Url paths need an absolute address.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Port is the explicit port, or the scheme's default when none is written (80 for
            ' http, 443 for https). A local-host address without a port therefore never passes
            ' this test.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
