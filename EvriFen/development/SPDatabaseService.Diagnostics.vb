' Exposes the remote operations of a SOAP database service as ordinary methods, with the
' SoapHttpClientProtocol base class handling the HTTP transport, the XML serialization and the
' completion threading. Every operation here except DeleteVariance2007 comes in three calling
' styles. A synchronous method carries the SoapDocumentMethod attribute and blocks on Invoke. A
' Begin/End pair wraps BeginInvoke and EndInvoke for callers using IAsyncResult. An Async overload
' pair starts InvokeAsync and later raises a Completed event. All three styles name the operation
' by the string of the attributed synchronous method, so that method's name, parameter list and
' attributes define the wire message for all of them. The Async path keeps one completion delegate
' per operation in a field, filled on first use and reused by later calls on the same instance.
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
        Public Overloads Sub DeleteVariance2007Async(ByVal strGUID As String, ByVal VarianceId As Integer, ByVal EngagementID As Integer, ByVal SheetName As String, ByVal row As String, ByVal col As String, ByVal currentrange As String, ByVal userState As Object)
            ' The completion delegate is created only on the first call and then kept in the
            ' field, so every later DeleteVariance2007Async call on this instance hands the same
            ' delegate to InvokeAsync instead of allocating a new one.
            If (Me.DeleteVariance2007OperationCompleted Is Nothing) Then
                Me.DeleteVariance2007OperationCompleted = AddressOf Me.OnDeleteVariance2007OperationCompleted
            End If
            ' The values in the argument array are matched to the operation's parameters by
            ' position, so their order must stay as the server expects. userState comes back
            ' unchanged in the event args, which lets a caller with several calls in flight tell
            ' their completions apart.
            Me.InvokeAsync("DeleteVariance2007", New Object() {strGUID, VarianceId, EngagementID, SheetName, row, col, currentrange}, Me.DeleteVariance2007OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' InvokeAsync calls this when the call finishes, on the context the base class captured
        ''' when the call began. It turns the generic completion data into the operation-specific
        ''' event args.
        ''' </summary>
        Private Sub OnDeleteVariance2007OperationCompleted(ByVal arg As Object)
            ' VB keeps an event's handlers in a hidden field named after the event plus Event.
            ' Testing that field for Nothing skips building the args when nobody has subscribed,
            ' and in that case the outcome is dropped silently.
            If (Not (Me.DeleteVariance2007CompletedEvent) Is Nothing) Then
                ' InvokeAsync passes an InvokeCompletedEventArgs as the callback state, so this
                ' cast holds as long as this method is only wired up through InvokeAsync.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results holds the decoded return values, Error holds any exception such as a
                ' SOAP fault or a network failure, and Cancelled tells whether the call was
                ' cancelled. Handlers should check Error and Cancelled before using a result.
                RaiseEvent DeleteVariance2007Completed(Me, New DeleteVariance2007CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/ImportTRPFx", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ImportTRPFx(ByVal strGUID As String, ByVal EngTypeId As Integer, ByVal TaxYear As Integer, ByVal isNR As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Invoke blocks until the response arrives. It serializes the four arguments as child
            ' elements of a wrapped request element named after the operation. A SOAP fault or
            ' transport error is thrown from here as an exception rather than returned.
            Dim results() As Object = Me.Invoke("ImportTRPFx", New Object() {strGUID, EngTypeId, TaxYear, isNR})
            ' Element 0 of the results array is the operation's return value, decoded from base64
            ' because of the attribute on the return type. A nil response element comes back as
            ' Nothing, so callers should allow for a null array.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Function BeginImportTRPFx(ByVal strGUID As String, ByVal EngTypeId As Integer, ByVal TaxYear As Integer, ByVal isNR As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the same request without blocking and returns at once. The caller must later
            ' pass the returned IAsyncResult to EndImportTRPFx to get the bytes or the exception.
            ' callback runs when the response is in, usually not on the caller's thread.
            Return Me.BeginInvoke("ImportTRPFx", New Object() {strGUID, EngTypeId, TaxYear, isNR}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndImportTRPFx(ByVal asyncResult As System.IAsyncResult) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' EndInvoke waits if the request is still running and rethrows any failure from it.
            ' Errors from a BeginImportTRPFx call therefore appear here and not in the callback.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub ImportTRPFxAsync(ByVal strGUID As String, ByVal EngTypeId As Integer, ByVal TaxYear As Integer, ByVal isNR As Boolean)
            ' With Nothing as userState, a completion from this overload cannot be told apart from
            ' others started the same way.
            Me.ImportTRPFxAsync(strGUID, EngTypeId, TaxYear, isNR, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ImportTRPFxAsync(ByVal strGUID As String, ByVal EngTypeId As Integer, ByVal TaxYear As Integer, ByVal isNR As Boolean, ByVal userState As Object)
            ' Lazy one-time setup of the shared completion delegate, as in the other Async
            ' methods; concurrent first calls may each assign it, which is harmless because the
            ' delegates are equivalent.
            If (Me.ImportTRPFxOperationCompleted Is Nothing) Then
                Me.ImportTRPFxOperationCompleted = AddressOf Me.OnImportTRPFxOperationCompleted
            End If
            ' InvokeAsync returns immediately, and the base class later calls
            ' OnImportTRPFxOperationCompleted with the outcome. For example, ImportTRPFxAsync(g,
            ' 3, ty, False, tag) sends {g, 3, ty, False} and hands tag back in the UserState of
            ' the ImportTRPFxCompleted event.
            Me.InvokeAsync("ImportTRPFx", New Object() {strGUID, EngTypeId, TaxYear, isNR}, Me.ImportTRPFxOperationCompleted, userState)
        End Sub
        
        Private Sub OnImportTRPFxOperationCompleted(ByVal arg As Object)
            ' If there are no subscribers the returned bytes are discarded, so subscribe to
            ' ImportTRPFxCompleted before starting the call.
            If (Not (Me.ImportTRPFxCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event args receive the whole Results array. The byte array sits at index 0,
                ' matching what the synchronous method returns.
                RaiseEvent ImportTRPFxCompleted(Me, New ImportTRPFxCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/SaveVarianceOnSubmit", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveVarianceOnSubmit(ByVal strGUID As String, ByVal EngagementID As Integer, ByVal CreateBy As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal byt() As Byte, ByVal CurrLSDiffID As Integer) As String
            ' byt travels as base64 text because of the attribute on this parameter. EngagementID,
            ' CreateBy and CurrLSDiffID go as plain integers, and all five values are sent in the
            ' listed order.
            Dim results() As Object = Me.Invoke("SaveVarianceOnSubmit", New Object() {strGUID, EngagementID, CreateBy, byt, CurrLSDiffID})
            ' The string reply is returned without interpretation, so any meaning it carries is up
            ' to the caller.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginSaveVarianceOnSubmit(ByVal strGUID As String, ByVal EngagementID As Integer, ByVal CreateBy As Integer, ByVal byt() As Byte, ByVal CurrLSDiffID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Passing the operation name, not this method's own name, makes the base class use the
            ' attributed SaveVarianceOnSubmit signature, including the base64 handling of byt.
            ' Renaming or reordering that method's parameters therefore changes the message for
            ' every variant.
            Return Me.BeginInvoke("SaveVarianceOnSubmit", New Object() {strGUID, EngagementID, CreateBy, byt, CurrLSDiffID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSaveVarianceOnSubmit(ByVal asyncResult As System.IAsyncResult) As String
            ' Any exception from the request is rethrown here, and a second EndInvoke on the same
            ' IAsyncResult is not supported by the base class pattern.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SaveVarianceOnSubmitAsync(ByVal strGUID As String, ByVal EngagementID As Integer, ByVal CreateBy As Integer, ByVal byt() As Byte, ByVal CurrLSDiffID As Integer)
            ' Forwards to the full overload with no user state, so the completion event's
            ' UserState will be Nothing.
            Me.SaveVarianceOnSubmitAsync(strGUID, EngagementID, CreateBy, byt, CurrLSDiffID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveVarianceOnSubmitAsync(ByVal strGUID As String, ByVal EngagementID As Integer, ByVal CreateBy As Integer, ByVal byt() As Byte, ByVal CurrLSDiffID As Integer, ByVal userState As Object)
            ' The OperationCompleted field is shared by all SaveVarianceOnSubmitAsync calls on
            ' this instance; it is only set, never cleared.
            If (Me.SaveVarianceOnSubmitOperationCompleted Is Nothing) Then
                Me.SaveVarianceOnSubmitOperationCompleted = AddressOf Me.OnSaveVarianceOnSubmitOperationCompleted
            End If
            ' The byte array goes into the argument array as a reference and is serialized later
            ' on a worker thread. Changing its contents before completion can therefore alter what
            ' is sent.
            Me.InvokeAsync("SaveVarianceOnSubmit", New Object() {strGUID, EngagementID, CreateBy, byt, CurrLSDiffID}, Me.SaveVarianceOnSubmitOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for SaveVarianceOnSubmitAsync; it runs once per started call.
        ''' </summary>
        Private Sub OnSaveVarianceOnSubmitOperationCompleted(ByVal arg As Object)
            ' No handler means the string reply and any error from the service are both lost.
            If (Not (Me.SaveVarianceOnSubmitCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The string result stays inside Results until the handler reads it through
                ' SaveVarianceOnSubmitCompletedEventArgs.
                RaiseEvent SaveVarianceOnSubmitCompleted(Me, New SaveVarianceOnSubmitCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/UpdateDiffVarianceData", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateDiffVarianceData(ByVal strGUID As String, ByVal EngagementID As Integer, ByVal CurrLSDiffID As Integer) As String
            ' Three arguments are sent: the string token and two integers. The string reply is
            ' cast and returned with no further checks.
            Dim results() As Object = Me.Invoke("UpdateDiffVarianceData", New Object() {strGUID, EngagementID, CurrLSDiffID})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginUpdateDiffVarianceData(ByVal strGUID As String, ByVal EngagementID As Integer, ByVal CurrLSDiffID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Shares the UpdateDiffVarianceData mapping, so this call sends the same request as
            ' the synchronous method.
            Return Me.BeginInvoke("UpdateDiffVarianceData", New Object() {strGUID, EngagementID, CurrLSDiffID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndUpdateDiffVarianceData(ByVal asyncResult As System.IAsyncResult) As String
            ' Blocks until the request behind asyncResult is done, then returns its string or
            ' rethrows its failure.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateDiffVarianceDataAsync(ByVal strGUID As String, ByVal EngagementID As Integer, ByVal CurrLSDiffID As Integer)
            ' Convenience overload with no user state.
            Me.UpdateDiffVarianceDataAsync(strGUID, EngagementID, CurrLSDiffID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateDiffVarianceDataAsync(ByVal strGUID As String, ByVal EngagementID As Integer, ByVal CurrLSDiffID As Integer, ByVal userState As Object)
            ' The delegate is built once per instance and reused for every
            ' UpdateDiffVarianceDataAsync call.
            If (Me.UpdateDiffVarianceDataOperationCompleted Is Nothing) Then
                Me.UpdateDiffVarianceDataOperationCompleted = AddressOf Me.OnUpdateDiffVarianceDataOperationCompleted
            End If
            ' Several of these calls may be outstanding at once, each completing through the same
            ' delegate; only userState tells them apart.
            Me.InvokeAsync("UpdateDiffVarianceData", New Object() {strGUID, EngagementID, CurrLSDiffID}, Me.UpdateDiffVarianceDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateDiffVarianceDataOperationCompleted(ByVal arg As Object)
            ' The event's hidden backing field is checked so that no args are built when nothing
            ' listens.
            If (Not (Me.UpdateDiffVarianceDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the generic completion data into UpdateDiffVarianceDataCompletedEventArgs
                ' for the handler.
                RaiseEvent UpdateDiffVarianceDataCompleted(Me, New UpdateDiffVarianceDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetWizardURL", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetWizardURL(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal CallBy As String) As String
            ' In the wrapped style the parameter names strGuid, intEngagementID and CallBy become
            ' the request element names, so renaming a parameter of this method changes the XML
            ' the server receives, even though the call still compiles.
            Dim results() As Object = Me.Invoke("GetWizardURL", New Object() {strGuid, intEngagementID, CallBy})
            ' The reply is returned as a string exactly as decoded, with no parsing or checking.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginGetWizardURL(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal CallBy As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Reuses the GetWizardURL mapping, so the element names come from the synchronous
            ' signature above.
            Return Me.BeginInvoke("GetWizardURL", New Object() {strGuid, intEngagementID, CallBy}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetWizardURL(ByVal asyncResult As System.IAsyncResult) As String
            ' Rethrows any fault from the request started by BeginGetWizardURL.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetWizardURLAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal CallBy As String)
            ' Forwards with userState Nothing.
            Me.GetWizardURLAsync(strGuid, intEngagementID, CallBy, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetWizardURLAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal CallBy As String, ByVal userState As Object)
            ' One delegate per instance, created on the first GetWizardURLAsync call.
            If (Me.GetWizardURLOperationCompleted Is Nothing) Then
                Me.GetWizardURLOperationCompleted = AddressOf Me.OnGetWizardURLOperationCompleted
            End If
            ' The call starts and returns immediately; the string arrives later through
            ' GetWizardURLCompleted.
            Me.InvokeAsync("GetWizardURL", New Object() {strGuid, intEngagementID, CallBy}, Me.GetWizardURLOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetWizardURLOperationCompleted(ByVal arg As Object)
            ' Without a subscriber the returned string is dropped.
            If (Not (Me.GetWizardURLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is passed whole, and index 0 holds the string the synchronous method
                ' would have returned.
                RaiseEvent GetWizardURLCompleted(Me, New GetWizardURLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/UpdateLeadSheetVersion", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub UpdateLeadSheetVersion(ByVal intEngagementID As Integer, ByVal intTaxYear As Integer, ByVal intEngagementTypeID As Integer)
            ' The operation has no return value, so the results array from Invoke is ignored and
            ' only a thrown exception signals failure. Unlike most operations here, no session or
            ' GUID string is sent.
            Me.Invoke("UpdateLeadSheetVersion", New Object() {intEngagementID, intTaxYear, intEngagementTypeID})
        End Sub
        
        '''<remarks/>
        Public Function BeginUpdateLeadSheetVersion(ByVal intEngagementID As Integer, ByVal intTaxYear As Integer, ByVal intEngagementTypeID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Like the other Begin methods, this returns at once; EndUpdateLeadSheetVersion must
            ' still be called to observe failures.
            Return Me.BeginInvoke("UpdateLeadSheetVersion", New Object() {intEngagementID, intTaxYear, intEngagementTypeID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Sub EndUpdateLeadSheetVersion(ByVal asyncResult As System.IAsyncResult)
            ' EndInvoke is still needed even though nothing comes back: it completes the pending
            ' call and rethrows any error from it.
            Me.EndInvoke(asyncResult)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateLeadSheetVersionAsync(ByVal intEngagementID As Integer, ByVal intTaxYear As Integer, ByVal intEngagementTypeID As Integer)
            ' Forwards with userState Nothing.
            Me.UpdateLeadSheetVersionAsync(intEngagementID, intTaxYear, intEngagementTypeID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateLeadSheetVersionAsync(ByVal intEngagementID As Integer, ByVal intTaxYear As Integer, ByVal intEngagementTypeID As Integer, ByVal userState As Object)
            ' Same lazy delegate setup as the other operations, kept for the life of the instance.
            If (Me.UpdateLeadSheetVersionOperationCompleted Is Nothing) Then
                Me.UpdateLeadSheetVersionOperationCompleted = AddressOf Me.OnUpdateLeadSheetVersionOperationCompleted
            End If
            ' The three integers are sent in the order engagement, tax year, engagement type.
            Me.InvokeAsync("UpdateLeadSheetVersion", New Object() {intEngagementID, intTaxYear, intEngagementTypeID}, Me.UpdateLeadSheetVersionOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateLeadSheetVersionOperationCompleted(ByVal arg As Object)
            ' If nothing subscribes, a failure of this call goes unnoticed, because there is no
            ' return value to inspect.
            If (Not (Me.UpdateLeadSheetVersionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' With no return value, the event uses plain AsyncCompletedEventArgs carrying only
                ' Error, Cancelled and UserState; Results is not passed on.
                RaiseEvent UpdateLeadSheetVersionCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetDiagnosticData", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDiagnosticData(ByVal sessionid As String, ByVal intEngagementID As Integer) As DataSet
            ' The response is deserialized into a DataSet with its schema, so the tables and
            ' columns the caller receives are shaped by the server.
            Dim results() As Object = Me.Invoke("GetDiagnosticData", New Object() {sessionid, intEngagementID})
            ' The cast fails with an exception if the decoded element is not a DataSet, and yields
            ' Nothing for a nil element.
            Return CType(results(0),DataSet)
        End Function
        
        '''<remarks/>
        Public Function BeginGetDiagnosticData(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Sends the session string and engagement id without blocking.
            Return Me.BeginInvoke("GetDiagnosticData", New Object() {sessionid, intEngagementID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetDiagnosticData(ByVal asyncResult As System.IAsyncResult) As DataSet
            ' Returns the DataSet produced by the request behind asyncResult, or rethrows its
            ' failure.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDiagnosticDataAsync(ByVal sessionid As String, ByVal intEngagementID As Integer)
            ' Forwards with userState Nothing.
            Me.GetDiagnosticDataAsync(sessionid, intEngagementID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDiagnosticDataAsync(ByVal sessionid As String, ByVal intEngagementID As Integer, ByVal userState As Object)
            ' One shared completion delegate per instance.
            If (Me.GetDiagnosticDataOperationCompleted Is Nothing) Then
                Me.GetDiagnosticDataOperationCompleted = AddressOf Me.OnGetDiagnosticDataOperationCompleted
            End If
            ' The DataSet is built on completion and delivered through GetDiagnosticDataCompleted.
            Me.InvokeAsync("GetDiagnosticData", New Object() {sessionid, intEngagementID}, Me.GetDiagnosticDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDiagnosticDataOperationCompleted(ByVal arg As Object)
            ' If there are no handlers, the decoded DataSet is discarded.
            If (Not (Me.GetDiagnosticDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is passed whole, and index 0 holds the DataSet.
                RaiseEvent GetDiagnosticDataCompleted(Me, New GetDiagnosticDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/UpdateDiagnosticData", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateDiagnosticData(ByVal StrGuid As String, ByVal StrEngagementId As String, ByVal StrEngagementDiagId As String, ByVal BitVerified As String) As Object
            ' Every argument is sent as a string, ids and flag included, so callers must format
            ' them the way the server parses them; nothing is checked on this side.
            Dim results() As Object = Me.Invoke("UpdateDiagnosticData", New Object() {StrGuid, StrEngagementId, StrEngagementDiagId, BitVerified})
            ' The return value is passed back as an untyped Object with no cast. Its runtime type
            ' depends on how the base class deserialized the response element.
            Return results(0)
        End Function
        
        '''<remarks/>
        Public Function BeginUpdateDiagnosticData(ByVal StrGuid As String, ByVal StrEngagementId As String, ByVal StrEngagementDiagId As String, ByVal BitVerified As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Sends the four strings without blocking; EndUpdateDiagnosticData collects the
            ' result.
            Return Me.BeginInvoke("UpdateDiagnosticData", New Object() {StrGuid, StrEngagementId, StrEngagementDiagId, BitVerified}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndUpdateDiagnosticData(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Like the synchronous method, this returns the raw Object from index 0, so callers
            ' must inspect its type themselves.
            Return results(0)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateDiagnosticDataAsync(ByVal StrGuid As String, ByVal StrEngagementId As String, ByVal StrEngagementDiagId As String, ByVal BitVerified As String)
            ' Forwards with userState Nothing.
            Me.UpdateDiagnosticDataAsync(StrGuid, StrEngagementId, StrEngagementDiagId, BitVerified, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateDiagnosticDataAsync(ByVal StrGuid As String, ByVal StrEngagementId As String, ByVal StrEngagementDiagId As String, ByVal BitVerified As String, ByVal userState As Object)
            ' Lazily creates the shared completion delegate for UpdateDiagnosticDataAsync.
            If (Me.UpdateDiagnosticDataOperationCompleted Is Nothing) Then
                Me.UpdateDiagnosticDataOperationCompleted = AddressOf Me.OnUpdateDiagnosticDataOperationCompleted
            End If
            ' Starts the call and returns; the Object result comes back in
            ' UpdateDiagnosticDataCompleted.
            Me.InvokeAsync("UpdateDiagnosticData", New Object() {StrGuid, StrEngagementId, StrEngagementDiagId, BitVerified}, Me.UpdateDiagnosticDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateDiagnosticDataOperationCompleted(ByVal arg As Object)
            ' Without subscribers, both the result and any error are dropped.
            If (Not (Me.UpdateDiagnosticDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The untyped result stays in Results at index 0 for the handler.
                RaiseEvent UpdateDiagnosticDataCompleted(Me, New UpdateDiagnosticDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetSPPolicy", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSPPolicy(ByVal sessionid As String, ByVal intDomainId As Integer, ByVal intEngagementTypeID As Integer) As DataSet
            ' Sends the session string and two integers, and expects a DataSet back whose tables
            ' the server defines.
            Dim results() As Object = Me.Invoke("GetSPPolicy", New Object() {sessionid, intDomainId, intEngagementTypeID})
            ' A nil result becomes Nothing, and a result of another type makes the cast throw.
            Return CType(results(0),DataSet)
        End Function
        
        '''<remarks/>
        Public Function BeginGetSPPolicy(ByVal sessionid As String, ByVal intDomainId As Integer, ByVal intEngagementTypeID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Non-blocking form, using the same GetSPPolicy message layout.
            Return Me.BeginInvoke("GetSPPolicy", New Object() {sessionid, intDomainId, intEngagementTypeID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetSPPolicy(ByVal asyncResult As System.IAsyncResult) As DataSet
            ' Rethrows any failure and otherwise casts index 0 to DataSet, as the synchronous
            ' method does.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetSPPolicyAsync(ByVal sessionid As String, ByVal intDomainId As Integer, ByVal intEngagementTypeID As Integer)
            ' Forwards with userState Nothing.
            Me.GetSPPolicyAsync(sessionid, intDomainId, intEngagementTypeID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetSPPolicyAsync(ByVal sessionid As String, ByVal intDomainId As Integer, ByVal intEngagementTypeID As Integer, ByVal userState As Object)
            ' The completion delegate is created once and reused by every later GetSPPolicyAsync
            ' call.
            If (Me.GetSPPolicyOperationCompleted Is Nothing) Then
                Me.GetSPPolicyOperationCompleted = AddressOf Me.OnGetSPPolicyOperationCompleted
            End If
            ' The DataSet arrives later through GetSPPolicyCompleted, together with the userState
            ' passed in here.
            Me.InvokeAsync("GetSPPolicy", New Object() {sessionid, intDomainId, intEngagementTypeID}, Me.GetSPPolicyOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSPPolicyOperationCompleted(ByVal arg As Object)
            ' If there are no handlers, the event args are not built and the outcome is dropped.
            If (Not (Me.GetSPPolicyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler receives the DataSet at index 0 of Results.
                RaiseEvent GetSPPolicyCompleted(Me, New GetSPPolicyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetImage", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetImage(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementPageID As Integer, ByVal blnIsThumbnail As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' blnIsThumbnail goes to the server as an xml boolean, and the image comes back as a
            ' base64 element decoded into bytes. The code does not check the image format.
            Dim results() As Object = Me.Invoke("GetImage", New Object() {strGuid, intEngagementID, intEngagementPageID, blnIsThumbnail})
            ' Index 0 holds the decoded bytes, or Nothing for a nil element.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Function BeginGetImage(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementPageID As Integer, ByVal blnIsThumbnail As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Non-blocking form of GetImage; the bytes are available only through EndGetImage.
            Return Me.BeginInvoke("GetImage", New Object() {strGuid, intEngagementID, intEngagementPageID, blnIsThumbnail}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetImage(ByVal asyncResult As System.IAsyncResult) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Casts the decoded base64 payload to a byte array after rethrowing any failure from
            ' the request.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetImageAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementPageID As Integer, ByVal blnIsThumbnail As Boolean)
            ' Forwards with userState Nothing.
            Me.GetImageAsync(strGuid, intEngagementID, intEngagementPageID, blnIsThumbnail, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetImageAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementPageID As Integer, ByVal blnIsThumbnail As Boolean, ByVal userState As Object)
            ' The completion delegate for image requests is created on first use and kept for the
            ' life of this instance.
            If (Me.GetImageOperationCompleted Is Nothing) Then
                Me.GetImageOperationCompleted = AddressOf Me.OnGetImageOperationCompleted
            End If
            ' For example, GetImageAsync(g, 5, 12, True, tag) sends {g, 5, 12, True} and returns
            ' tag with the bytes in the GetImageCompleted event, so a caller loading many pages
            ' can use the page id as the tag.
            Me.InvokeAsync("GetImage", New Object() {strGuid, intEngagementID, intEngagementPageID, blnIsThumbnail}, Me.GetImageOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetImageOperationCompleted(ByVal arg As Object)
            ' If there are no subscribers, the downloaded image bytes are discarded.
            If (Not (Me.GetImageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The image bytes sit at index 0 of Results, which the GetImageCompletedEventArgs
                ' receives whole.
                RaiseEvent GetImageCompleted(Me, New GetImageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
