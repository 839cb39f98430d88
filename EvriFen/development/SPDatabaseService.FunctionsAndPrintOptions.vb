' Wraps remote SOAP operations for predefined work papers, print options, categories, functions,
' parameters and master data. Each operation packs its arguments into an object array in declared
' order and reads its result from the first element of the response array, cast to Boolean,
' DataSet or a byte array. Operations come in up to three styles: a blocking call through Invoke,
' a Begin/End pair through BeginInvoke and EndInvoke, and an event-based pair through InvokeAsync,
' though not every operation has all three. In the event style, a per-operation completion
' delegate is created on first use and routes the library's callback to a handler that raises the
' matching Completed event with typed arguments.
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
        Public Function BeginEditPredefineWorkPaper(ByVal strGuid As String, ByVal intPredefineIndexID As Integer, ByVal strIndexNumber As String, ByVal strIndexName As String, ByVal intUserID As Integer, ByVal intEngId As Integer, ByVal strDescription As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the call without blocking and returns the IAsyncResult that must later be
            ' handed to EndEditPredefineWorkPaper; the seven values must stay in this order
            ' because they bind to the operation's parameters by position.
            Return Me.BeginInvoke("EditPredefineWorkPaper", New Object() {strGuid, intPredefineIndexID, strIndexNumber, strIndexName, intUserID, intEngId, strDescription}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndEditPredefineWorkPaper(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' EndInvoke blocks until the call started by BeginEditPredefineWorkPaper finishes and
            ' rethrows any fault or transport error from that call, so this line is where failures
            ' surface in the Begin/End style.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' If the response carries no value, CType(Nothing, Boolean) yields False, so a missing
            ' result reads the same as a negative one.
            Return CType(results(0), Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub EditPredefineWorkPaperAsync(ByVal strGuid As String, ByVal intPredefineIndexID As Integer, ByVal strIndexNumber As String, ByVal strIndexName As String, ByVal intUserID As Integer, ByVal intEngId As Integer, ByVal strDescription As String)
            ' Passing Nothing as userState means the completion handler cannot tell this call
            ' apart from other calls started the same way.
            Me.EditPredefineWorkPaperAsync(strGuid, intPredefineIndexID, strIndexNumber, strIndexName, intUserID, intEngId, strDescription, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub EditPredefineWorkPaperAsync(ByVal strGuid As String, ByVal intPredefineIndexID As Integer, ByVal strIndexNumber As String, ByVal strIndexName As String, ByVal intUserID As Integer, ByVal intEngId As Integer, ByVal strDescription As String, ByVal userState As Object)
            ' The delegate is built once and then reused, so repeated calls do not allocate a new
            ' delegate each time.
            If (Me.EditPredefineWorkPaperOperationCompleted Is Nothing) Then
                Me.EditPredefineWorkPaperOperationCompleted = AddressOf Me.OnEditPredefineWorkPaperOperationCompleted
            End If
            ' InvokeAsync returns at once; when the response arrives, the library calls the cached
            ' delegate with an InvokeCompletedEventArgs and the userState given here.
            Me.InvokeAsync("EditPredefineWorkPaper", New Object() {strGuid, intPredefineIndexID, strIndexNumber, strIndexName, intUserID, intEngId, strDescription}, Me.EditPredefineWorkPaperOperationCompleted, userState)
        End Sub
        
        Private Sub OnEditPredefineWorkPaperOperationCompleted(ByVal arg As Object)
            ' EditPredefineWorkPaperCompletedEvent is the delegate field behind the
            ' EditPredefineWorkPaperCompleted event, so when no handler is attached the event
            ' arguments are never built.
            If (Not (Me.EditPredefineWorkPaperCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed on unchanged, so handlers
                ' must check Error and Cancelled before reading any result.
                RaiseEvent EditPredefineWorkPaperCompleted(Me, New EditPredefineWorkPaperCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetPrintOptions", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPrintOptions(ByVal sessionid As String, ByVal intDomainID As Integer, ByVal intEngagementID As Integer, ByVal intIsSPEL As Integer) As System.Data.DataSet
            ' Blocks the calling thread until the server answers; Invoke finds the SOAP-attributed
            ' method by the name given here, so that string must match this method's name exactly
            ' or the call fails.
            Dim results() As Object = Me.Invoke("GetPrintOptions", New Object() {sessionid, intDomainID, intEngagementID, intIsSPEL})
            ' The DataSet comes from deserializing the response; a null result passes through as
            ' Nothing rather than an empty DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Function BeginGetPrintOptions(ByVal sessionid As String, ByVal intDomainID As Integer, ByVal intEngagementID As Integer, ByVal intIsSPEL As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same four arguments in the same order as the blocking GetPrintOptions call; the
            ' callback, if any, runs when the call completes, and asyncState is returned through
            ' the IAsyncResult.
            Return Me.BeginInvoke("GetPrintOptions", New Object() {sessionid, intDomainID, intEngagementID, intIsSPEL}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetPrintOptions(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Pass exactly the IAsyncResult returned by BeginGetPrintOptions; any error from the
            ' call is thrown here rather than from the Begin method.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetPrintOptionsAsync(ByVal sessionid As String, ByVal intDomainID As Integer, ByVal intEngagementID As Integer, ByVal intIsSPEL As Integer)
            ' For example, GetPrintOptionsAsync("s", 1, 2, 0) forwards to the five-argument
            ' overload with userState Nothing and sends the array {"s", 1, 2, 0}.
            Me.GetPrintOptionsAsync(sessionid, intDomainID, intEngagementID, intIsSPEL, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetPrintOptionsAsync(ByVal sessionid As String, ByVal intDomainID As Integer, ByVal intEngagementID As Integer, ByVal intIsSPEL As Integer, ByVal userState As Object)
            ' The field keeps its delegate once it is set, so later calls skip this branch.
            If (Me.GetPrintOptionsOperationCompleted Is Nothing) Then
                Me.GetPrintOptionsOperationCompleted = AddressOf Me.OnGetPrintOptionsOperationCompleted
            End If
            ' Completion is reported by raising GetPrintOptionsCompleted, not through a return
            ' value, so callers have to attach a handler before calling this method.
            Me.InvokeAsync("GetPrintOptions", New Object() {sessionid, intDomainID, intEngagementID, intIsSPEL}, Me.GetPrintOptionsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPrintOptionsOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the completed call is dropped quietly and its result or error is
            ' never seen.
            If (Not (Me.GetPrintOptionsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPrintOptionsCompleted(Me, New GetPrintOptionsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/SavePrintOptions", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SavePrintOptions(ByVal sessionid As String, ByVal intDomainID As Integer, ByVal intEngagementID As Integer, ByVal intScanPDFWithRef As Integer, ByVal intScanPDFWithoutRef As Integer, ByVal intScanPDFRefType As Integer, ByVal intPrintDiagnostics1040Scan As Integer, ByVal intPrintNotes As Integer, ByVal intIsSPEL As Integer) As Boolean
            ' Nine values go out in this fixed order; swapping two Integer arguments would still
            ' compile but would store values in the wrong settings on the server.
            Dim results() As Object = Me.Invoke("SavePrintOptions", New Object() {sessionid, intDomainID, intEngagementID, intScanPDFWithRef, intScanPDFWithoutRef, intScanPDFRefType, intPrintDiagnostics1040Scan, intPrintNotes, intIsSPEL})
            ' A missing response value converts to False, so False may mean either a refused save
            ' or no value at all.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginSavePrintOptions(ByVal sessionid As String, ByVal intDomainID As Integer, ByVal intEngagementID As Integer, ByVal intScanPDFWithRef As Integer, ByVal intScanPDFWithoutRef As Integer, ByVal intScanPDFRefType As Integer, ByVal intPrintDiagnostics1040Scan As Integer, ByVal intPrintNotes As Integer, ByVal intIsSPEL As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Mirrors the nine-argument order of SavePrintOptions; keep both in step if the
            ' operation's parameters change.
            Return Me.BeginInvoke("SavePrintOptions", New Object() {sessionid, intDomainID, intEngagementID, intScanPDFWithRef, intScanPDFWithoutRef, intScanPDFRefType, intPrintDiagnostics1040Scan, intPrintNotes, intIsSPEL}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSavePrintOptions(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Throws here if the SOAP call failed; otherwise it returns the Boolean from the first
            ' result slot.
            Return CType(results(0), Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SavePrintOptionsAsync(ByVal sessionid As String, ByVal intDomainID As Integer, ByVal intEngagementID As Integer, ByVal intScanPDFWithRef As Integer, ByVal intScanPDFWithoutRef As Integer, ByVal intScanPDFRefType As Integer, ByVal intPrintDiagnostics1040Scan As Integer, ByVal intPrintNotes As Integer, ByVal intIsSPEL As Integer)
            ' Fills in a Nothing userState and forwards all nine values unchanged.
            Me.SavePrintOptionsAsync(sessionid, intDomainID, intEngagementID, intScanPDFWithRef, intScanPDFWithoutRef, intScanPDFRefType, intPrintDiagnostics1040Scan, intPrintNotes, intIsSPEL, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SavePrintOptionsAsync(ByVal sessionid As String, ByVal intDomainID As Integer, ByVal intEngagementID As Integer, ByVal intScanPDFWithRef As Integer, ByVal intScanPDFWithoutRef As Integer, ByVal intScanPDFRefType As Integer, ByVal intPrintDiagnostics1040Scan As Integer, ByVal intPrintNotes As Integer, ByVal intIsSPEL As Integer, ByVal userState As Object)
            ' The first asynchronous save wires OnSavePrintOptionsOperationCompleted into the
            ' shared field, and all later saves reuse it.
            If (Me.SavePrintOptionsOperationCompleted Is Nothing) Then
                Me.SavePrintOptionsOperationCompleted = AddressOf Me.OnSavePrintOptionsOperationCompleted
            End If
            ' The argument array must match the synchronous call's order, since all three styles
            ' target the same remote operation.
            Me.InvokeAsync("SavePrintOptions", New Object() {sessionid, intDomainID, intEngagementID, intScanPDFWithRef, intScanPDFWithoutRef, intScanPDFRefType, intPrintDiagnostics1040Scan, intPrintNotes, intIsSPEL}, Me.SavePrintOptionsOperationCompleted, userState)
        End Sub
        
        Private Sub OnSavePrintOptionsOperationCompleted(ByVal arg As Object)
            ' No event arguments are built unless SavePrintOptionsCompleted has a handler.
            If (Not (Me.SavePrintOptionsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SavePrintOptionsCompleted(Me, New SavePrintOptionsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetCategory", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCategory() As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' New Object(-1) {} is an empty array, because the operation takes no parameters;
            ' passing Nothing in its place would not describe an empty argument list.
            Dim results() As Object = Me.Invoke("GetCategory", New Object(-1) {})
            ' The base64Binary element type means the bytes travel as base64 text and arrive here
            ' already decoded; what they hold is up to the caller.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Function BeginGetCategory(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the parameterless call; the empty array keeps the same shape as the blocking
            ' version.
            Return Me.BeginInvoke("GetCategory", New Object(-1) {}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetCategory(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A null result casts to Nothing, so callers should test for Nothing before reading
            ' the array's length.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetCategoryAsync()
            ' Delegates to the overload that takes a state object and passes Nothing.
            Me.GetCategoryAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetCategoryAsync(ByVal userState As Object)
            ' The lazy setup here is the same as for the other operations and shares no field with
            ' them.
            If (Me.GetCategoryOperationCompleted Is Nothing) Then
                Me.GetCategoryOperationCompleted = AddressOf Me.OnGetCategoryOperationCompleted
            End If
            ' userState is passed through unchanged and reappears as UserState in
            ' GetCategoryCompletedEventArgs.
            Me.InvokeAsync("GetCategory", New Object(-1) {}, Me.GetCategoryOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCategoryOperationCompleted(ByVal arg As Object)
            ' GetCategoryCompletedEvent stays Nothing until code subscribes to
            ' GetCategoryCompleted.
            If (Not (Me.GetCategoryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCategoryCompleted(Me, New GetCategoryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetAllDataMaster", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAllDataMaster() As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Takes no arguments and returns the whole payload as decoded bytes; the call blocks
            ' until the full response has been read.
            Dim results() As Object = Me.Invoke("GetAllDataMaster", New Object(-1) {})
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Function BeginGetAllDataMaster(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The callback, if given, fires when the response is ready; EndGetAllDataMaster must
            ' still be called to get the bytes or the error.
            Return Me.BeginInvoke("GetAllDataMaster", New Object(-1) {}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetAllDataMaster(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Cast from the first response slot; a cast failure here means the response did not
            ' hold a byte array.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetAllDataMasterAsync()
            ' Fills in a Nothing userState.
            Me.GetAllDataMasterAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetAllDataMasterAsync(ByVal userState As Object)
            If (Me.GetAllDataMasterOperationCompleted Is Nothing) Then
                Me.GetAllDataMasterOperationCompleted = AddressOf Me.OnGetAllDataMasterOperationCompleted
            End If
            ' Uses the delegate set up just above and the same empty argument array as the
            ' blocking call.
            Me.InvokeAsync("GetAllDataMaster", New Object(-1) {}, Me.GetAllDataMasterOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAllDataMasterOperationCompleted(ByVal arg As Object)
            ' Builds GetAllDataMasterCompletedEventArgs only when a handler is attached.
            If (Not (Me.GetAllDataMasterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAllDataMasterCompleted(Me, New GetAllDataMasterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetFunc_By_Category", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFunc_By_Category(ByVal catID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' catID is the only argument and is sent as an integer; no range check happens on this
            ' side, so any value reaches the server.
            Dim results() As Object = Me.Invoke("GetFunc_By_Category", New Object() {catID})
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Function BeginGetFunc_By_Category(ByVal catID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Sends the one-element array {catID} and returns at once.
            Return Me.BeginInvoke("GetFunc_By_Category", New Object() {catID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetFunc_By_Category(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Gives back the bytes from the call started by BeginGetFunc_By_Category, or throws
            ' that call's error.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetFunc_By_CategoryAsync(ByVal catID As Integer)
            ' For example, GetFunc_By_CategoryAsync(5) forwards as GetFunc_By_CategoryAsync(5,
            ' Nothing).
            Me.GetFunc_By_CategoryAsync(catID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetFunc_By_CategoryAsync(ByVal catID As Integer, ByVal userState As Object)
            ' Cached so that every asynchronous category lookup shares one handler delegate.
            If (Me.GetFunc_By_CategoryOperationCompleted Is Nothing) Then
                Me.GetFunc_By_CategoryOperationCompleted = AddressOf Me.OnGetFunc_By_CategoryOperationCompleted
            End If
            ' The result comes back through GetFunc_By_CategoryCompleted, with userState carried
            ' along.
            Me.InvokeAsync("GetFunc_By_Category", New Object() {catID}, Me.GetFunc_By_CategoryOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetFunc_By_CategoryOperationCompleted(ByVal arg As Object)
            ' If nothing listens, the finished lookup is dropped without a trace.
            If (Not (Me.GetFunc_By_CategoryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetFunc_By_CategoryCompleted(Me, New GetFunc_By_CategoryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetFunc_By_Name", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFunc_By_Name(ByVal funcName As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' funcName goes out as a string element; Nothing is not rejected on this side, so
            ' whatever the serializer and server do with it decides the outcome.
            Dim results() As Object = Me.Invoke("GetFunc_By_Name", New Object() {funcName})
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Function BeginGetFunc_By_Name(ByVal funcName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Single-argument array with the same order as GetFunc_By_Name.
            Return Me.BeginInvoke("GetFunc_By_Name", New Object() {funcName}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetFunc_By_Name(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Throws any error from the SOAP call here; otherwise returns the decoded bytes.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetFunc_By_NameAsync(ByVal funcName As String)
            ' Forwards funcName with a Nothing userState.
            Me.GetFunc_By_NameAsync(funcName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetFunc_By_NameAsync(ByVal funcName As String, ByVal userState As Object)
            If (Me.GetFunc_By_NameOperationCompleted Is Nothing) Then
                Me.GetFunc_By_NameOperationCompleted = AddressOf Me.OnGetFunc_By_NameOperationCompleted
            End If
            ' Returns before the server answers, so funcName must be valid when the call starts,
            ' since that is when it is sent.
            Me.InvokeAsync("GetFunc_By_Name", New Object() {funcName}, Me.GetFunc_By_NameOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetFunc_By_NameOperationCompleted(ByVal arg As Object)
            ' The handler runs only when GetFunc_By_NameCompleted has a subscriber.
            If (Not (Me.GetFunc_By_NameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetFunc_By_NameCompleted(Me, New GetFunc_By_NameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetFunc_By_FuncID", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFunc_By_FuncID(ByVal funcID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Looks up by integer funcID; like the other byte-returning calls, the payload format
            ' is left to the caller.
            Dim results() As Object = Me.Invoke("GetFunc_By_FuncID", New Object() {funcID})
            Return CType(results(0), Byte())
        End Function
        
        '''<remarks/>
        Public Function BeginGetFunc_By_FuncID(ByVal funcID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the funcID lookup without blocking.
            Return Me.BeginInvoke("GetFunc_By_FuncID", New Object() {funcID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetFunc_By_FuncID(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Must receive the IAsyncResult from BeginGetFunc_By_FuncID, not one from another
            ' Begin method.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetFunc_By_FuncIDAsync(ByVal funcID As Integer)
            ' Forwards funcID with a Nothing userState.
            Me.GetFunc_By_FuncIDAsync(funcID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetFunc_By_FuncIDAsync(ByVal funcID As Integer, ByVal userState As Object)
            If (Me.GetFunc_By_FuncIDOperationCompleted Is Nothing) Then
                Me.GetFunc_By_FuncIDOperationCompleted = AddressOf Me.OnGetFunc_By_FuncIDOperationCompleted
            End If
            ' Sends {funcID} and reports completion through GetFunc_By_FuncIDCompleted.
            Me.InvokeAsync("GetFunc_By_FuncID", New Object() {funcID}, Me.GetFunc_By_FuncIDOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetFunc_By_FuncIDOperationCompleted(ByVal arg As Object)
            ' Skips building event arguments when no handler is attached to
            ' GetFunc_By_FuncIDCompleted.
            If (Not (Me.GetFunc_By_FuncIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetFunc_By_FuncIDCompleted(Me, New GetFunc_By_FuncIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/saveMostRecently", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function saveMostRecently(ByVal funcID As Integer) As Boolean
            ' The remote name keeps its lowercase first letter, and the string must match this
            ' method's name exactly for Invoke to find it.
            Dim results() As Object = Me.Invoke("saveMostRecently", New Object() {funcID})
            Return CType(results(0), Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginsaveMostRecently(ByVal funcID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Begin plus the lowercase operation name gives BeginsaveMostRecently; the name string
            ' passed here is still the original saveMostRecently.
            Return Me.BeginInvoke("saveMostRecently", New Object() {funcID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndsaveMostRecently(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A missing response value converts to False here, the same as in the synchronous
            ' call.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub saveMostRecentlyAsync(ByVal funcID As Integer)
            ' Forwards funcID with a Nothing userState.
            Me.saveMostRecentlyAsync(funcID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub saveMostRecentlyAsync(ByVal funcID As Integer, ByVal userState As Object)
            ' The delegate is set once and reused by later saveMostRecently calls.
            If (Me.saveMostRecentlyOperationCompleted Is Nothing) Then
                Me.saveMostRecentlyOperationCompleted = AddressOf Me.OnsaveMostRecentlyOperationCompleted
            End If
            ' The Boolean outcome comes back through saveMostRecentlyCompleted, not to this
            ' method's caller.
            Me.InvokeAsync("saveMostRecently", New Object() {funcID}, Me.saveMostRecentlyOperationCompleted, userState)
        End Sub
        
        Private Sub OnsaveMostRecentlyOperationCompleted(ByVal arg As Object)
            ' Raises saveMostRecentlyCompleted only when it has a subscriber.
            If (Not (Me.saveMostRecentlyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent saveMostRecentlyCompleted(Me, New saveMostRecentlyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetParameter_By_FuncID", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetParameter_By_FuncID(ByVal funcID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Same argument shape as GetFunc_By_FuncID but a different remote operation, so mixing
            ' the two up would still compile and return different data.
            Dim results() As Object = Me.Invoke("GetParameter_By_FuncID", New Object() {funcID})
            Return CType(results(0), Byte())
        End Function
        
        '''<remarks/>
        Public Function BeginGetParameter_By_FuncID(ByVal funcID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the parameter lookup for funcID and returns the handle for
            ' EndGetParameter_By_FuncID.
            Return Me.BeginInvoke("GetParameter_By_FuncID", New Object() {funcID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetParameter_By_FuncID(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Blocks until the lookup finishes, then returns the bytes or throws.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetParameter_By_FuncIDAsync(ByVal funcID As Integer)
            ' Forwards funcID with a Nothing userState.
            Me.GetParameter_By_FuncIDAsync(funcID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetParameter_By_FuncIDAsync(ByVal funcID As Integer, ByVal userState As Object)
            If (Me.GetParameter_By_FuncIDOperationCompleted Is Nothing) Then
                Me.GetParameter_By_FuncIDOperationCompleted = AddressOf Me.OnGetParameter_By_FuncIDOperationCompleted
            End If
            ' The result is reported through GetParameter_By_FuncIDCompleted, with userState
            ' handed back.
            Me.InvokeAsync("GetParameter_By_FuncID", New Object() {funcID}, Me.GetParameter_By_FuncIDOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetParameter_By_FuncIDOperationCompleted(ByVal arg As Object)
            ' GetParameter_By_FuncIDCompletedEvent being Nothing means no handler is attached, and
            ' the result is dropped.
            If (Not (Me.GetParameter_By_FuncIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetParameter_By_FuncIDCompleted(Me, New GetParameter_By_FuncIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetParameter_By_ParameterID", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetParameter_By_ParameterID(ByVal parameterID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Keyed by parameterID rather than funcID; this operation offers the blocking and
            ' Begin/End styles only.
            Dim results() As Object = Me.Invoke("GetParameter_By_ParameterID", New Object() {parameterID})
            Return CType(results(0), Byte())
        End Function
        
        '''<remarks/>
        Public Function BeginGetParameter_By_ParameterID(ByVal parameterID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Sends {parameterID} and returns without waiting for the response.
            Return Me.BeginInvoke("GetParameter_By_ParameterID", New Object() {parameterID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetParameter_By_ParameterID(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Waits for and ends the call begun by BeginGetParameter_By_ParameterID, rethrowing
            ' its error if there was one.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A null result casts to Nothing rather than to an empty array.
            Return CType(results(0),Byte())
        End Function
        
    End Class
    
End Namespace
