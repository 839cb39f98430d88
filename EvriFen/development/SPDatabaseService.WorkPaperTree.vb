' Calls a SOAP web service for engagement index data and work-paper tree edits. Each remote
' operation can be reached in up to three ways: a blocking call through Invoke, a Begin/End pair
' built on BeginInvoke and EndInvoke, and an event-based Async pair built on InvokeAsync. Every
' route packs its arguments into an object array in a fixed positional order and reads the return
' value from element 0 of the result array. The Async route lazily stores a completion delegate in
' a per-operation field, and that delegate raises a per-operation Completed event carrying the
' results, error, cancelled flag and caller state. Begin must be paired with End on the same
' IAsyncResult, while Async results arrive only through the event.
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
        Public Function BeginUpdateReSubmitData(ByVal StrGuid As String, ByVal IntEngagementId As Integer, ByVal IntDiffExist As Integer, ByVal IntEditedBy As Integer, ByVal IntReSubmitID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts UpdateReSubmitData without blocking. The returned IAsyncResult must later be
            ' passed to EndUpdateReSubmitData to get the integer result or any exception. The
            ' array order must match the parameter order of the synchronous UpdateReSubmitData
            ' method, because the SOAP client maps values to parameters by position, not by name.
            Return Me.BeginInvoke("UpdateReSubmitData", New Object() {StrGuid, IntEngagementId, IntDiffExist, IntEditedBy, IntReSubmitID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndUpdateReSubmitData(ByVal asyncResult As System.IAsyncResult) As Integer
            ' EndInvoke waits for the response if it has not yet arrived, and rethrows any fault
            ' or transport error from the call. Error handling therefore belongs around this End
            ' call, not only around Begin.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Element 0 holds the operation's return value. A Nothing there becomes 0 under CType,
            ' so a zero result alone cannot be told apart from an absent one.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateReSubmitDataAsync(ByVal StrGuid As String, ByVal IntEngagementId As Integer, ByVal IntDiffExist As Integer, ByVal IntEditedBy As Integer, ByVal IntReSubmitID As Integer)
            ' This convenience overload passes Nothing as userState. Handlers of
            ' UpdateReSubmitDataCompleted then see UserState as Nothing and cannot tell
            ' overlapping calls of this kind apart.
            Me.UpdateReSubmitDataAsync(StrGuid, IntEngagementId, IntDiffExist, IntEditedBy, IntReSubmitID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateReSubmitDataAsync(ByVal StrGuid As String, ByVal IntEngagementId As Integer, ByVal IntDiffExist As Integer, ByVal IntEditedBy As Integer, ByVal IntReSubmitID As Integer, ByVal userState As Object)
            ' The completion delegate is created on first use and cached in a field. Repeated
            ' calls reuse that one delegate instead of allocating a new one each time.
            If (Me.UpdateReSubmitDataOperationCompleted Is Nothing) Then
                Me.UpdateReSubmitDataOperationCompleted = AddressOf Me.OnUpdateReSubmitDataOperationCompleted
            End If
            ' InvokeAsync returns at once. When the call finishes, the cached delegate runs with
            ' an InvokeCompletedEventArgs, posted through the synchronization context captured at
            ' this call, so a caller on a UI thread gets the event back on that thread.
            Me.InvokeAsync("UpdateReSubmitData", New Object() {StrGuid, IntEngagementId, IntDiffExist, IntEditedBy, IntReSubmitID}, Me.UpdateReSubmitDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Bridges the untyped completion callback to the typed UpdateReSubmitDataCompleted event.
        ''' It is reached only through the delegate cached by UpdateReSubmitDataAsync.
        ''' </summary>
        Private Sub OnUpdateReSubmitDataOperationCompleted(ByVal arg As Object)
            ' UpdateReSubmitDataCompletedEvent is the hidden backing field of the event and is
            ' Nothing while no handler is attached. In that case the outcome, including any error,
            ' goes unreported.
            If (Not (Me.UpdateReSubmitDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState pass unchanged into the typed event
                ' arguments. A handler must check Error and Cancelled itself before it relies on
                ' the result.
                RaiseEvent UpdateReSubmitDataCompleted(Me, New UpdateReSubmitDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetProcessorDetails", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProcessorDetails(ByVal strguid As String, ByVal intEngagementID As Integer) As System.Data.DataSet
            ' Blocks the calling thread until the service replies. A SOAP fault surfaces here as
            ' an exception rather than as a return value.
            Dim results() As Object = Me.Invoke("GetProcessorDetails", New Object() {strguid, intEngagementID})
            ' The DataSet is rebuilt from the XML in the response. The direct cast means a reply
            ' of any other type fails here with InvalidCastException.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Function BeginGetProcessorDetails(ByVal strguid As String, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The argument order (guid, then engagement ID) must stay the same as in
            ' GetProcessorDetails, because the same operation name selects the same positional
            ' parameter mapping.
            Return Me.BeginInvoke("GetProcessorDetails", New Object() {strguid, intEngagementID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetProcessorDetails(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' CType passes a Nothing reference straight through, so this returns Nothing if the
            ' response held no DataSet. Check the result before reading its tables.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProcessorDetailsAsync(ByVal strguid As String, ByVal intEngagementID As Integer)
            Me.GetProcessorDetailsAsync(strguid, intEngagementID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProcessorDetailsAsync(ByVal strguid As String, ByVal intEngagementID As Integer, ByVal userState As Object)
            ' The cached field is shared by every GetProcessorDetailsAsync call on this instance,
            ' so every such call reports through the one GetProcessorDetailsCompleted event.
            If (Me.GetProcessorDetailsOperationCompleted Is Nothing) Then
                Me.GetProcessorDetailsOperationCompleted = AddressOf Me.OnGetProcessorDetailsOperationCompleted
            End If
            ' Each call starts an independent request. When several are outstanding at once,
            ' passing a distinct userState to each is the only way a handler can match results to
            ' requests.
            Me.InvokeAsync("GetProcessorDetails", New Object() {strguid, intEngagementID}, Me.GetProcessorDetailsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProcessorDetailsOperationCompleted(ByVal arg As Object)
            ' With no handler attached, the DataSet is discarded. Subscribe to
            ' GetProcessorDetailsCompleted before calling GetProcessorDetailsAsync, or a
            ' completion can go unseen.
            If (Not (Me.GetProcessorDetailsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProcessorDetailsCompleted(Me, New GetProcessorDetailsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/Is1040NR", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Is1040NR(ByVal strGUID As String, ByVal intEngId As Integer) As Boolean
            ' Returns a Boolean answer for the given guid and engagement ID. What True means is
            ' decided by the service, not by this method.
            Dim results() As Object = Me.Invoke("Is1040NR", New Object() {strGUID, intEngId})
            ' CType turns a Nothing result into False, so an empty response reads the same as a
            ' negative answer.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginIs1040NR(ByVal strGUID As String, ByVal intEngId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Is1040NR", New Object() {strGUID, intEngId}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndIs1040NR(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' The Begin/End form behaves the same way: EndInvoke rethrows any call error, and the
            ' Boolean in element 0 is cast the same way as in Is1040NR.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub Is1040NRAsync(ByVal strGUID As String, ByVal intEngId As Integer)
            Me.Is1040NRAsync(strGUID, intEngId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub Is1040NRAsync(ByVal strGUID As String, ByVal intEngId As Integer, ByVal userState As Object)
            If (Me.Is1040NROperationCompleted Is Nothing) Then
                Me.Is1040NROperationCompleted = AddressOf Me.OnIs1040NROperationCompleted
            End If
            ' Whatever userState is passed here comes back as UserState on Is1040NRCompleted. That
            ' is how a handler links a reply to its request.
            Me.InvokeAsync("Is1040NR", New Object() {strGUID, intEngId}, Me.Is1040NROperationCompleted, userState)
        End Sub
        
        Private Sub OnIs1040NROperationCompleted(ByVal arg As Object)
            ' A completion that arrives with no Is1040NRCompleted handler is silently ignored,
            ' including a failed call.
            If (Not (Me.Is1040NRCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Is1040NRCompleted(Me, New Is1040NRCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/PopulateEngagementIndexData"& _ 
            "Set", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PopulateEngagementIndexDataSet(ByVal strGuid As String, ByVal lngEngID As Long, ByVal blnCustomEngagement As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The engagement ID is sent as a 64-bit Long, unlike the Integer engagement IDs of the
            ' other operations in this file. An Integer held by a caller widens to it without
            ' loss, and the flag travels as a SOAP boolean.
            Dim results() As Object = Me.Invoke("PopulateEngagementIndexDataSet", New Object() {strGuid, lngEngID, blnCustomEngagement})
            ' The return value is marked base64Binary, so the XML serializer decodes the response
            ' text into raw bytes. The byte content is whatever the service encoded and is not
            ' interpreted here.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Function BeginPopulateEngagementIndexDataSet(ByVal strGuid As String, ByVal lngEngID As Long, ByVal blnCustomEngagement As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Uses the same three-argument order as the synchronous call.
            ' EndPopulateEngagementIndexDataSet must be called with the returned IAsyncResult to
            ' obtain the bytes.
            Return Me.BeginInvoke("PopulateEngagementIndexDataSet", New Object() {strGuid, lngEngID, blnCustomEngagement}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndPopulateEngagementIndexDataSet(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A Nothing reference is returned unchanged if the response carried no bytes, so check
            ' for Nothing before reading Length.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub PopulateEngagementIndexDataSetAsync(ByVal strGuid As String, ByVal lngEngID As Long, ByVal blnCustomEngagement As Boolean)
            Me.PopulateEngagementIndexDataSetAsync(strGuid, lngEngID, blnCustomEngagement, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PopulateEngagementIndexDataSetAsync(ByVal strGuid As String, ByVal lngEngID As Long, ByVal blnCustomEngagement As Boolean, ByVal userState As Object)
            If (Me.PopulateEngagementIndexDataSetOperationCompleted Is Nothing) Then
                Me.PopulateEngagementIndexDataSetOperationCompleted = AddressOf Me.OnPopulateEngagementIndexDataSetOperationCompleted
            End If
            ' The cached delegate is set once per instance. Every call, whatever its userState,
            ' raises PopulateEngagementIndexDataSetCompleted when done.
            Me.InvokeAsync("PopulateEngagementIndexDataSet", New Object() {strGuid, lngEngID, blnCustomEngagement}, Me.PopulateEngagementIndexDataSetOperationCompleted, userState)
        End Sub
        
        Private Sub OnPopulateEngagementIndexDataSetOperationCompleted(ByVal arg As Object)
            If (Not (Me.PopulateEngagementIndexDataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PopulateEngagementIndexDataSetCompleted(Me, New PopulateEngagementIndexDataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/PopulatePreDefinedIndexDescr"& _ 
            "iption", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PopulatePreDefinedIndexDescription(ByVal strGuid As String, ByVal intEngId As Integer, ByVal DomainID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Sends three values in the order guid, engagement ID, domain ID. The bytes come back
            ' base64-decoded, as with PopulateEngagementIndexDataSet.
            Dim results() As Object = Me.Invoke("PopulatePreDefinedIndexDescription", New Object() {strGuid, intEngId, DomainID})
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Function BeginPopulatePreDefinedIndexDescription(ByVal strGuid As String, ByVal intEngId As Integer, ByVal DomainID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("PopulatePreDefinedIndexDescription", New Object() {strGuid, intEngId, DomainID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndPopulatePreDefinedIndexDescription(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' As with the synchronous form, a reply without bytes yields Nothing, and any error
            ' from the call is rethrown by EndInvoke.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub PopulatePreDefinedIndexDescriptionAsync(ByVal strGuid As String, ByVal intEngId As Integer, ByVal DomainID As Integer)
            Me.PopulatePreDefinedIndexDescriptionAsync(strGuid, intEngId, DomainID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PopulatePreDefinedIndexDescriptionAsync(ByVal strGuid As String, ByVal intEngId As Integer, ByVal DomainID As Integer, ByVal userState As Object)
            If (Me.PopulatePreDefinedIndexDescriptionOperationCompleted Is Nothing) Then
                Me.PopulatePreDefinedIndexDescriptionOperationCompleted = AddressOf Me.OnPopulatePreDefinedIndexDescriptionOperationCompleted
            End If
            ' Reuses one cached delegate for every call. Its callback raises
            ' PopulatePreDefinedIndexDescriptionCompleted only if a handler is attached.
            Me.InvokeAsync("PopulatePreDefinedIndexDescription", New Object() {strGuid, intEngId, DomainID}, Me.PopulatePreDefinedIndexDescriptionOperationCompleted, userState)
        End Sub
        
        Private Sub OnPopulatePreDefinedIndexDescriptionOperationCompleted(ByVal arg As Object)
            If (Not (Me.PopulatePreDefinedIndexDescriptionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PopulatePreDefinedIndexDescriptionCompleted(Me, New PopulatePreDefinedIndexDescriptionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/EditTreeNode", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditTreeNode(ByVal strGuid As String, ByVal strIndexNumber As String, ByVal strIndexName As String, ByVal intCurrentIndexId As Integer, ByVal intUserID As Integer, ByVal intengId As Integer) As Integer
            ' Six values are sent by position. Here strIndexNumber comes before strIndexName,
            ' while AddTreeNode sends the name before the number. Both are strings, so the
            ' compiler will not catch the two being swapped between these calls.
            Dim results() As Object = Me.Invoke("EditTreeNode", New Object() {strGuid, strIndexNumber, strIndexName, intCurrentIndexId, intUserID, intengId})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginEditTreeNode(ByVal strGuid As String, ByVal strIndexNumber As String, ByVal strIndexName As String, ByVal intCurrentIndexId As Integer, ByVal intUserID As Integer, ByVal intengId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The Begin form repeats the same six-argument order. Keep it in step with
            ' EditTreeNode whenever either signature changes.
            Return Me.BeginInvoke("EditTreeNode", New Object() {strGuid, strIndexNumber, strIndexName, intCurrentIndexId, intUserID, intengId}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndEditTreeNode(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' The integer in element 0 is returned unchanged. A Nothing result reads as 0 under
            ' CType.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub EditTreeNodeAsync(ByVal strGuid As String, ByVal strIndexNumber As String, ByVal strIndexName As String, ByVal intCurrentIndexId As Integer, ByVal intUserID As Integer, ByVal intengId As Integer)
            Me.EditTreeNodeAsync(strGuid, strIndexNumber, strIndexName, intCurrentIndexId, intUserID, intengId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub EditTreeNodeAsync(ByVal strGuid As String, ByVal strIndexNumber As String, ByVal strIndexName As String, ByVal intCurrentIndexId As Integer, ByVal intUserID As Integer, ByVal intengId As Integer, ByVal userState As Object)
            If (Me.EditTreeNodeOperationCompleted Is Nothing) Then
                Me.EditTreeNodeOperationCompleted = AddressOf Me.OnEditTreeNodeOperationCompleted
            End If
            ' Uses the same positional order as EditTreeNode. The caller's userState comes back on
            ' EditTreeNodeCompleted so overlapping edits can be told apart.
            Me.InvokeAsync("EditTreeNode", New Object() {strGuid, strIndexNumber, strIndexName, intCurrentIndexId, intUserID, intengId}, Me.EditTreeNodeOperationCompleted, userState)
        End Sub
        
        Private Sub OnEditTreeNodeOperationCompleted(ByVal arg As Object)
            If (Not (Me.EditTreeNodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent EditTreeNodeCompleted(Me, New EditTreeNodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/DeleteTreeNode", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteTreeNode(ByVal strGuid As String, ByVal intCurrentIndexId As Integer, ByVal intEngID As Integer) As Integer
            ' Sends the node ID and the engagement ID, in that order. The integer reply is
            ' returned unchanged, and its meaning is set by the service.
            Dim results() As Object = Me.Invoke("DeleteTreeNode", New Object() {strGuid, intCurrentIndexId, intEngID})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginDeleteTreeNode(ByVal strGuid As String, ByVal intCurrentIndexId As Integer, ByVal intEngID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The argument order must match DeleteTreeNode. Putting the engagement ID second would
            ' send it as the node ID without any compile-time error, since both are Integer.
            Return Me.BeginInvoke("DeleteTreeNode", New Object() {strGuid, intCurrentIndexId, intEngID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndDeleteTreeNode(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteTreeNodeAsync(ByVal strGuid As String, ByVal intCurrentIndexId As Integer, ByVal intEngID As Integer)
            Me.DeleteTreeNodeAsync(strGuid, intCurrentIndexId, intEngID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteTreeNodeAsync(ByVal strGuid As String, ByVal intCurrentIndexId As Integer, ByVal intEngID As Integer, ByVal userState As Object)
            If (Me.DeleteTreeNodeOperationCompleted Is Nothing) Then
                Me.DeleteTreeNodeOperationCompleted = AddressOf Me.OnDeleteTreeNodeOperationCompleted
            End If
            ' Starts the delete without blocking. The result and any error arrive only through
            ' DeleteTreeNodeCompleted, and only while a handler is attached.
            Me.InvokeAsync("DeleteTreeNode", New Object() {strGuid, intCurrentIndexId, intEngID}, Me.DeleteTreeNodeOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteTreeNodeOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteTreeNodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteTreeNodeCompleted(Me, New DeleteTreeNodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/AddTreeNode", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddTreeNode(ByVal strGuid As String, ByVal intEngID As Integer, ByVal strIndexName As String, ByVal intParentIndexId As Integer, ByVal intUserID As Integer, ByVal strIndexNumber1 As String) As Integer
            ' Unlike EditTreeNode, the engagement ID comes second and the index number comes last.
            ' The integer reply from element 0 is returned as is.
            Dim results() As Object = Me.Invoke("AddTreeNode", New Object() {strGuid, intEngID, strIndexName, intParentIndexId, intUserID, strIndexNumber1})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginAddTreeNode(ByVal strGuid As String, ByVal intEngID As Integer, ByVal strIndexName As String, ByVal intParentIndexId As Integer, ByVal intUserID As Integer, ByVal strIndexNumber1 As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Keeps the same six-value order as AddTreeNode. Any change to one of them must be
            ' made in the Begin, Async and synchronous forms together.
            Return Me.BeginInvoke("AddTreeNode", New Object() {strGuid, intEngID, strIndexName, intParentIndexId, intUserID, strIndexNumber1}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndAddTreeNode(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AddTreeNodeAsync(ByVal strGuid As String, ByVal intEngID As Integer, ByVal strIndexName As String, ByVal intParentIndexId As Integer, ByVal intUserID As Integer, ByVal strIndexNumber1 As String)
            Me.AddTreeNodeAsync(strGuid, intEngID, strIndexName, intParentIndexId, intUserID, strIndexNumber1, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AddTreeNodeAsync(ByVal strGuid As String, ByVal intEngID As Integer, ByVal strIndexName As String, ByVal intParentIndexId As Integer, ByVal intUserID As Integer, ByVal strIndexNumber1 As String, ByVal userState As Object)
            If (Me.AddTreeNodeOperationCompleted Is Nothing) Then
                Me.AddTreeNodeOperationCompleted = AddressOf Me.OnAddTreeNodeOperationCompleted
            End If
            ' The cached AddTreeNodeOperationCompleted delegate routes every completion to
            ' OnAddTreeNodeOperationCompleted, which raises AddTreeNodeCompleted.
            Me.InvokeAsync("AddTreeNode", New Object() {strGuid, intEngID, strIndexName, intParentIndexId, intUserID, strIndexNumber1}, Me.AddTreeNodeOperationCompleted, userState)
        End Sub
        
        Private Sub OnAddTreeNodeOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddTreeNodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddTreeNodeCompleted(Me, New AddTreeNodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/AddNewPredefineWorkPaper", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddNewPredefineWorkPaper(ByVal strGuid As String, ByVal intDomainID As Integer, ByVal intEngID As Integer, ByVal strIndexNumber As String, ByVal strIndexName As String, ByVal strDescription As String, ByVal intUserID As Integer) As Boolean
            ' Seven values are sent, with the domain ID before the engagement ID and the user ID
            ' last. The Boolean reply is returned as is, and a Nothing reply would read as False.
            Dim results() As Object = Me.Invoke("AddNewPredefineWorkPaper", New Object() {strGuid, intDomainID, intEngID, strIndexNumber, strIndexName, strDescription, intUserID})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginAddNewPredefineWorkPaper(ByVal strGuid As String, ByVal intDomainID As Integer, ByVal intEngID As Integer, ByVal strIndexNumber As String, ByVal strIndexName As String, ByVal strDescription As String, ByVal intUserID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Uses the same seven-value order as AddNewPredefineWorkPaper. The Boolean result is
            ' available only from EndAddNewPredefineWorkPaper.
            Return Me.BeginInvoke("AddNewPredefineWorkPaper", New Object() {strGuid, intDomainID, intEngID, strIndexNumber, strIndexName, strDescription, intUserID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndAddNewPredefineWorkPaper(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AddNewPredefineWorkPaperAsync(ByVal strGuid As String, ByVal intDomainID As Integer, ByVal intEngID As Integer, ByVal strIndexNumber As String, ByVal strIndexName As String, ByVal strDescription As String, ByVal intUserID As Integer)
            Me.AddNewPredefineWorkPaperAsync(strGuid, intDomainID, intEngID, strIndexNumber, strIndexName, strDescription, intUserID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AddNewPredefineWorkPaperAsync(ByVal strGuid As String, ByVal intDomainID As Integer, ByVal intEngID As Integer, ByVal strIndexNumber As String, ByVal strIndexName As String, ByVal strDescription As String, ByVal intUserID As Integer, ByVal userState As Object)
            If (Me.AddNewPredefineWorkPaperOperationCompleted Is Nothing) Then
                Me.AddNewPredefineWorkPaperOperationCompleted = AddressOf Me.OnAddNewPredefineWorkPaperOperationCompleted
            End If
            ' Returns immediately. The Boolean outcome and any error arrive on
            ' AddNewPredefineWorkPaperCompleted, with the given userState passed back.
            Me.InvokeAsync("AddNewPredefineWorkPaper", New Object() {strGuid, intDomainID, intEngID, strIndexNumber, strIndexName, strDescription, intUserID}, Me.AddNewPredefineWorkPaperOperationCompleted, userState)
        End Sub
        
        Private Sub OnAddNewPredefineWorkPaperOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddNewPredefineWorkPaperCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddNewPredefineWorkPaperCompleted(Me, New AddNewPredefineWorkPaperCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/EditPredefineWorkPaper", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditPredefineWorkPaper(ByVal strGuid As String, ByVal intPredefineIndexID As Integer, ByVal strIndexNumber As String, ByVal strIndexName As String, ByVal intUserID As Integer, ByVal intEngId As Integer, ByVal strDescription As String) As Boolean
            ' The order differs from AddNewPredefineWorkPaper: the predefined index ID comes
            ' second, the user ID comes before the engagement ID, and the description comes last.
            ' Check positions against this signature rather than copying them from the add call.
            Dim results() As Object = Me.Invoke("EditPredefineWorkPaper", New Object() {strGuid, intPredefineIndexID, strIndexNumber, strIndexName, intUserID, intEngId, strDescription})
            ' The Boolean reply is cast directly. A service fault surfaces as an exception from
            ' Invoke, not as a False result.
            Return CType(results(0),Boolean)
        End Function
        
    End Class
    
End Namespace
