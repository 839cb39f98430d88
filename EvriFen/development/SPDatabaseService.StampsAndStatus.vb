' Calls operations of a remote SOAP web service over HTTP and returns their results as byte
' arrays, strings, integers or DataSets. Each operation can be reached three ways: a blocking
' method that calls Invoke, a Begin/End pair that starts a call and later collects its result
' through an IAsyncResult, and an Async method whose completion raises a matching Completed event.
' All three routes name the operation by string and pass the arguments as an object array in the
' blocking method's parameter order, because the base class takes the message layout from that
' method's signature. The event route keeps one callback delegate per operation in a field,
' created on first use and reused afterwards.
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
        Public Function EndGetResubmitPages(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' EndInvoke waits if the call is still running and then returns the decoded response
            ' values; a fault raised by the server is thrown here, not at the start of the call.
            ' The IAsyncResult must come from the Begin call that started GetResubmitPages on this
            ' same instance.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Element 0 is the operation's return value. The response carries it as base64 text
            ' that is already decoded into bytes, so the cast only changes the static type.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetResubmitPagesAsync(ByVal strSPEGuid As String, ByVal intEngagementID As Integer)
            ' Forwards with no user state, so a Completed handler cannot tell this call apart from
            ' other GetResubmitPages calls started the same way.
            Me.GetResubmitPagesAsync(strSPEGuid, intEngagementID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetResubmitPagesAsync(ByVal strSPEGuid As String, ByVal intEngagementID As Integer, ByVal userState As Object)
            ' The completion delegate is created once and kept in the field, so every later call
            ' on this instance reuses it instead of allocating a new one.
            If (Me.GetResubmitPagesOperationCompleted Is Nothing) Then
                Me.GetResubmitPagesOperationCompleted = AddressOf Me.OnGetResubmitPagesOperationCompleted
            End If
            ' InvokeAsync returns at once. When the reply or an error arrives, the cached delegate
            ' runs OnGetResubmitPagesOperationCompleted through the synchronization context
            ' captured for the call, so a UI caller gets the event on its own thread.
            Me.InvokeAsync("GetResubmitPages", New Object() {strSPEGuid, intEngagementID}, Me.GetResubmitPagesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the base class's untyped completion data into the typed GetResubmitPagesCompleted
        ''' event that callers subscribe to.
        ''' </summary>
        Private Sub OnGetResubmitPagesOperationCompleted(ByVal arg As Object)
            ' GetResubmitPagesCompletedEvent is the backing delegate VB creates for the event, and
            ' it is Nothing while no handler is attached. In that case the result is dropped
            ' without building any event arguments.
            If (Not (Me.GetResubmitPagesCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands its completion data over as an Object holding
                ' InvokeCompletedEventArgs, so it is cast back before its parts are read.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results holds the response values, with the return value at index 0. Error is
                ' set instead when the call failed, and Cancelled when it was cancelled, so
                ' handlers must check both before they read a result.
                RaiseEvent GetResubmitPagesCompleted(Me, New GetResubmitPagesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetStamps", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetStamps(ByVal strSPEGuid As String, ByVal Domainabbreviation As String, ByVal intEngID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Blocks the calling thread until the server answers. The three values must keep this
            ' order and count, because they are matched by position to this method's own
            ' parameters when the request is written.
            Dim results() As Object = Me.Invoke("GetStamps", New Object() {strSPEGuid, Domainabbreviation, intEngID})
            ' The return element is declared base64Binary, so the XML text is decoded into this
            ' byte array before the cast.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Function BeginGetStamps(ByVal strSPEGuid As String, ByVal Domainabbreviation As String, ByVal intEngID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the same request without blocking. The callback, if one is given, runs when
            ' the call completes, and asyncState comes back unchanged on the IAsyncResult for the
            ' caller's own use.
            Return Me.BeginInvoke("GetStamps", New Object() {strSPEGuid, Domainabbreviation, intEngID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetStamps(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Pair this only with the IAsyncResult returned by BeginGetStamps. EndInvoke blocks
            ' until the reply arrives and rethrows any failure of the call.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetStampsAsync(ByVal strSPEGuid As String, ByVal Domainabbreviation As String, ByVal intEngID As Integer)
            ' Without a user state, concurrent GetStamps calls all reach the handler looking
            ' alike.
            Me.GetStampsAsync(strSPEGuid, Domainabbreviation, intEngID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetStampsAsync(ByVal strSPEGuid As String, ByVal Domainabbreviation As String, ByVal intEngID As Integer, ByVal userState As Object)
            ' Lazy creation keeps a single delegate per client instance for this operation, and
            ' every GetStamps call on this client shares it.
            If (Me.GetStampsOperationCompleted Is Nothing) Then
                Me.GetStampsOperationCompleted = AddressOf Me.OnGetStampsOperationCompleted
            End If
            ' The argument array repeats the blocking method's order: guid string, domain
            ' abbreviation, then engagement id.
            Me.InvokeAsync("GetStamps", New Object() {strSPEGuid, Domainabbreviation, intEngID}, Me.GetStampsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs on the context captured when GetStampsAsync was called, once the request has
        ''' finished, failed or been cancelled.
        ''' </summary>
        Private Sub OnGetStampsOperationCompleted(ByVal arg As Object)
            ' When no handler is attached, completion is silently ignored. Any error from the call
            ' is then lost, because nothing else observes it.
            If (Not (Me.GetStampsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw Results array goes into the typed arguments, with the byte result at
                ' position 0, together with the error, cancel flag and caller state.
                RaiseEvent GetStampsCompleted(Me, New GetStampsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetStampImages", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetStampImages(ByVal strSPEGuid As String, ByVal Foldertype As String, ByVal ArrFilename() As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' ArrFilename fills a single slot of the argument array, so it is written as one
            ' array-valued element of the request rather than spread across separate arguments.
            Dim results() As Object = Me.Invoke("GetStampImages", New Object() {strSPEGuid, Foldertype, ArrFilename})
            ' The reply is one base64Binary element decoded into bytes, whatever number of file
            ' names was sent.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Function BeginGetStampImages(ByVal strSPEGuid As String, ByVal Foldertype As String, ByVal ArrFilename() As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The array is passed as the third value here too. Its position has to match
            ' GetStampImages, whose signature defines the message for this route as well.
            Return Me.BeginInvoke("GetStampImages", New Object() {strSPEGuid, Foldertype, ArrFilename}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetStampImages(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Collects the decoded bytes of a GetStampImages call started by BeginGetStampImages,
            ' waiting if it has not finished.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetStampImagesAsync(ByVal strSPEGuid As String, ByVal Foldertype As String, ByVal ArrFilename() As String)
            ' Delegates to the overload below with userState set to Nothing.
            Me.GetStampImagesAsync(strSPEGuid, Foldertype, ArrFilename, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetStampImagesAsync(ByVal strSPEGuid As String, ByVal Foldertype As String, ByVal ArrFilename() As String, ByVal userState As Object)
            ' On the first call the field is Nothing and is filled with a delegate to
            ' OnGetStampImagesOperationCompleted. Later calls skip this step.
            If (Me.GetStampImagesOperationCompleted Is Nothing) Then
                Me.GetStampImagesOperationCompleted = AddressOf Me.OnGetStampImagesOperationCompleted
            End If
            ' The userState given here is returned in the completed event's UserState, which is
            ' how a handler matches a reply to its request.
            Me.InvokeAsync("GetStampImages", New Object() {strSPEGuid, Foldertype, ArrFilename}, Me.GetStampImagesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion target for every GetStampImagesAsync call on this instance.
        ''' </summary>
        Private Sub OnGetStampImagesOperationCompleted(ByVal arg As Object)
            ' Checking the backing delegate first avoids allocating event arguments that no one
            ' would read.
            If (Not (Me.GetStampImagesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the results for subscribers of GetStampImagesCompleted; the sender passed
                ' is this client instance.
                RaiseEvent GetStampImagesCompleted(Me, New GetStampImagesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/AddOrganizer", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddOrganizer(ByVal strguid As String, ByVal intEngID As Long, ByVal intFormTypeID As Integer, ByVal intEngagementTypeID As Integer, ByVal intTaxSoftWare As Integer, ByVal intUserID As Integer, ByVal intParentFormId As Integer, ByVal intTaxYear As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Eight values go in the signature's order. intEngID is a Long here, so it is written
            ' as a 64-bit integer element, unlike the Integer engagement ids sent by the other
            ' operations.
            Dim results() As Object = Me.Invoke("AddOrganizer", New Object() {strguid, intEngID, intFormTypeID, intEngagementTypeID, intTaxSoftWare, intUserID, intParentFormId, intTaxYear})
            ' The server's answer comes back as a base64Binary element and reaches the caller as a
            ' byte array.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Function BeginAddOrganizer(ByVal strguid As String, ByVal intEngID As Long, ByVal intFormTypeID As Integer, ByVal intEngagementTypeID As Integer, ByVal intTaxSoftWare As Integer, ByVal intUserID As Integer, ByVal intParentFormId As Integer, ByVal intTaxYear As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Any reordering of these eight values would send them under the wrong element names.
            ' Several are Integers, so such a mistake would not be caught at compile time.
            Return Me.BeginInvoke("AddOrganizer", New Object() {strguid, intEngID, intFormTypeID, intEngagementTypeID, intTaxSoftWare, intUserID, intParentFormId, intTaxYear}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndAddOrganizer(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Blocks until the AddOrganizer reply is available, then returns its value or throws
            ' the call's error.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub AddOrganizerAsync(ByVal strguid As String, ByVal intEngID As Long, ByVal intFormTypeID As Integer, ByVal intEngagementTypeID As Integer, ByVal intTaxSoftWare As Integer, ByVal intUserID As Integer, ByVal intParentFormId As Integer, ByVal intTaxYear As Integer)
            ' Passes Nothing as user state, so the eight values travel on with no identifying
            ' token.
            Me.AddOrganizerAsync(strguid, intEngID, intFormTypeID, intEngagementTypeID, intTaxSoftWare, intUserID, intParentFormId, intTaxYear, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AddOrganizerAsync(ByVal strguid As String, ByVal intEngID As Long, ByVal intFormTypeID As Integer, ByVal intEngagementTypeID As Integer, ByVal intTaxSoftWare As Integer, ByVal intUserID As Integer, ByVal intParentFormId As Integer, ByVal intTaxYear As Integer, ByVal userState As Object)
            ' All AddOrganizerAsync calls share this lazily created callback.
            If (Me.AddOrganizerOperationCompleted Is Nothing) Then
                Me.AddOrganizerOperationCompleted = AddressOf Me.OnAddOrganizerOperationCompleted
            End If
            ' The array has to match the blocking AddOrganizer in both order and types, with the
            ' Long engagement id in the second slot.
            Me.InvokeAsync("AddOrganizer", New Object() {strguid, intEngID, intFormTypeID, intEngagementTypeID, intTaxSoftWare, intUserID, intParentFormId, intTaxYear}, Me.AddOrganizerOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Maps the base class completion callback onto the AddOrganizerCompleted event.
        ''' </summary>
        Private Sub OnAddOrganizerOperationCompleted(ByVal arg As Object)
            ' No subscriber means no event and no arguments object.
            If (Not (Me.AddOrganizerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers get the results, any error, the cancelled flag and the state passed
                ' to AddOrganizerAsync.
                RaiseEvent AddOrganizerCompleted(Me, New AddOrganizerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetEngagementStatus", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetEngagementStatus(ByVal strguid As String, ByVal intEngagementId As Integer, ByVal strKey As String) As String
            ' strKey is sent as a third string element next to the guid and engagement id. The
            ' reply is a plain string element, so no decoding step is involved.
            Dim results() As Object = Me.Invoke("GetEngagementStatus", New Object() {strguid, intEngagementId, strKey})
            ' The cast only retypes the returned string; no conversion of the text takes place.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginGetEngagementStatus(ByVal strguid As String, ByVal intEngagementId As Integer, ByVal strKey As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' asyncState is kept for the caller and is not sent to the server.
            Return Me.BeginInvoke("GetEngagementStatus", New Object() {strguid, intEngagementId, strKey}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetEngagementStatus(ByVal asyncResult As System.IAsyncResult) As String
            ' Must receive the IAsyncResult from BeginGetEngagementStatus; the string result is
            ' read from index 0.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetEngagementStatusAsync(ByVal strguid As String, ByVal intEngagementId As Integer, ByVal strKey As String)
            ' Convenience overload that supplies Nothing as the user state.
            Me.GetEngagementStatusAsync(strguid, intEngagementId, strKey, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetEngagementStatusAsync(ByVal strguid As String, ByVal intEngagementId As Integer, ByVal strKey As String, ByVal userState As Object)
            ' The delegate field stays set for the lifetime of the client once it has been
            ' assigned.
            If (Me.GetEngagementStatusOperationCompleted Is Nothing) Then
                Me.GetEngagementStatusOperationCompleted = AddressOf Me.OnGetEngagementStatusOperationCompleted
            End If
            ' Completion is reported through GetEngagementStatusCompleted, not through a return
            ' value.
            Me.InvokeAsync("GetEngagementStatus", New Object() {strguid, intEngagementId, strKey}, Me.GetEngagementStatusOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Invoked with the completion data of a finished GetEngagementStatus request.
        ''' </summary>
        Private Sub OnGetEngagementStatusOperationCompleted(ByVal arg As Object)
            ' Skips the work when GetEngagementStatusCompleted has no handlers.
            If (Not (Me.GetEngagementStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The string result sits at Results index 0 inside the arguments object built
                ' here.
                RaiseEvent GetEngagementStatusCompleted(Me, New GetEngagementStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetUserData", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserData(ByVal strGuid As String, ByVal intEngID As Integer) As System.Data.DataSet
            ' The reply holds a serialized DataSet, which is rebuilt with its schema and rows on
            ' this side. The returned object is a local copy, and editing it changes nothing on
            ' the server by itself.
            Dim results() As Object = Me.Invoke("GetUserData", New Object() {strGuid, intEngID})
            ' The deserialized object is already a DataSet, so the cast simply exposes it with
            ' that type.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Function BeginGetUserData(ByVal strGuid As String, ByVal intEngID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts GetUserData with just the guid and engagement id; the result arrives later
            ' through EndGetUserData.
            Return Me.BeginInvoke("GetUserData", New Object() {strGuid, intEngID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetUserData(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Rethrows any transport or server error raised during GetUserData, then returns the
            ' DataSet.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetUserDataAsync(ByVal strGuid As String, ByVal intEngID As Integer)
            ' Same call with no state token.
            Me.GetUserDataAsync(strGuid, intEngID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetUserDataAsync(ByVal strGuid As String, ByVal intEngID As Integer, ByVal userState As Object)
            ' Only the first GetUserDataAsync call creates the delegate.
            If (Me.GetUserDataOperationCompleted Is Nothing) Then
                Me.GetUserDataOperationCompleted = AddressOf Me.OnGetUserDataOperationCompleted
            End If
            ' Returns immediately; the DataSet is delivered later through GetUserDataCompleted.
            Me.InvokeAsync("GetUserData", New Object() {strGuid, intEngID}, Me.GetUserDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Bridges the base class completion callback to the GetUserDataCompleted event.
        ''' </summary>
        Private Sub OnGetUserDataOperationCompleted(ByVal arg As Object)
            ' A call whose event has no subscriber ends here without any notification.
            If (Not (Me.GetUserDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The DataSet, when the call succeeded, is at index 0 of the Results array placed
                ' in the event arguments.
                RaiseEvent GetUserDataCompleted(Me, New GetUserDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetDomainEngStatus", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDomainEngStatus(ByVal strGuid As String, ByVal intEngID As Integer) As System.Data.DataSet
            ' Uses the same two-argument shape as GetUserData but targets a different operation
            ' name, so only the string identifies which server method runs.
            Dim results() As Object = Me.Invoke("GetDomainEngStatus", New Object() {strGuid, intEngID})
            ' As with GetUserData, a DataSet rebuilt from the reply is returned.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Function BeginGetDomainEngStatus(ByVal strGuid As String, ByVal intEngID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The operation name string must match GetDomainEngStatus exactly, because the base
            ' class looks up the message layout by that name.
            Return Me.BeginInvoke("GetDomainEngStatus", New Object() {strGuid, intEngID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetDomainEngStatus(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Completes the Begin call and hands back its DataSet, or throws the call's error.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDomainEngStatusAsync(ByVal strGuid As String, ByVal intEngID As Integer)
            ' Starts the call with no user state attached.
            Me.GetDomainEngStatusAsync(strGuid, intEngID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDomainEngStatusAsync(ByVal strGuid As String, ByVal intEngID As Integer, ByVal userState As Object)
            ' Caches the delegate to OnGetDomainEngStatusOperationCompleted on first use.
            If (Me.GetDomainEngStatusOperationCompleted Is Nothing) Then
                Me.GetDomainEngStatusOperationCompleted = AddressOf Me.OnGetDomainEngStatusOperationCompleted
            End If
            ' Results are reported asynchronously through GetDomainEngStatusCompleted.
            Me.InvokeAsync("GetDomainEngStatus", New Object() {strGuid, intEngID}, Me.GetDomainEngStatusOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Target of the cached delegate for this operation.
        ''' </summary>
        Private Sub OnGetDomainEngStatusOperationCompleted(ByVal arg As Object)
            ' Nothing happens when no handler is attached to GetDomainEngStatusCompleted.
            If (Not (Me.GetDomainEngStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the Results array and completion status through to the typed arguments.
                RaiseEvent GetDomainEngStatusCompleted(Me, New GetDomainEngStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetURL", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetURL(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal CallBy As String) As String
            ' CallBy is sent as a third string element after the guid and engagement id, and the
            ' reply is a single string.
            Dim results() As Object = Me.Invoke("GetURL", New Object() {strGuid, intEngagementID, CallBy})
            ' Returns the string from position 0 of the response values.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginGetURL(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal CallBy As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The three values follow the same order as GetURL, which defines the request layout.
            Return Me.BeginInvoke("GetURL", New Object() {strGuid, intEngagementID, CallBy}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetURL(ByVal asyncResult As System.IAsyncResult) As String
            ' Waits for the GetURL reply and returns it as a string.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetURLAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal CallBy As String)
            ' Passes Nothing for userState.
            Me.GetURLAsync(strGuid, intEngagementID, CallBy, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetURLAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal CallBy As String, ByVal userState As Object)
            ' One delegate, created on demand, serves every GetURLAsync call on this client.
            If (Me.GetURLOperationCompleted Is Nothing) Then
                Me.GetURLOperationCompleted = AddressOf Me.OnGetURLOperationCompleted
            End If
            ' Hands the call to the base class, which reports back through
            ' OnGetURLOperationCompleted.
            Me.InvokeAsync("GetURL", New Object() {strGuid, intEngagementID, CallBy}, Me.GetURLOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives completion data for a GetURL request.
        ''' </summary>
        Private Sub OnGetURLOperationCompleted(ByVal arg As Object)
            ' Handlerless completions are discarded.
            If (Not (Me.GetURLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Builds the arguments for GetURLCompleted from the base class results.
                RaiseEvent GetURLCompleted(Me, New GetURLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/CheckFormStatus", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckFormStatus(ByVal strGuid As String, ByVal intEngID As Integer) As Integer
            ' Returns the status as an Integer taken from the reply, with only the guid and
            ' engagement id sent.
            Dim results() As Object = Me.Invoke("CheckFormStatus", New Object() {strGuid, intEngID})
            ' If element 0 were Nothing, CType would produce 0, so a zero status cannot be told
            ' apart from an absent value.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginCheckFormStatus(ByVal strGuid As String, ByVal intEngID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The non-blocking route for CheckFormStatus; the Integer arrives through
            ' EndCheckFormStatus.
            Return Me.BeginInvoke("CheckFormStatus", New Object() {strGuid, intEngID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndCheckFormStatus(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Blocks until the reply arrives; the boxed Integer at index 0 is unboxed by the cast
            ' below.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckFormStatusAsync(ByVal strGuid As String, ByVal intEngID As Integer)
            ' Starts CheckFormStatus without a state token.
            Me.CheckFormStatusAsync(strGuid, intEngID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckFormStatusAsync(ByVal strGuid As String, ByVal intEngID As Integer, ByVal userState As Object)
            ' The delegate field is filled once and reused.
            If (Me.CheckFormStatusOperationCompleted Is Nothing) Then
                Me.CheckFormStatusOperationCompleted = AddressOf Me.OnCheckFormStatusOperationCompleted
            End If
            ' Completion is signalled through CheckFormStatusCompleted.
            Me.InvokeAsync("CheckFormStatus", New Object() {strGuid, intEngID}, Me.CheckFormStatusOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts base class completion data into the CheckFormStatusCompleted event.
        ''' </summary>
        Private Sub OnCheckFormStatusOperationCompleted(ByVal arg As Object)
            ' Proceeds only if at least one handler is attached.
            If (Not (Me.CheckFormStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The boxed Integer status is passed on inside Results for the typed arguments.
                RaiseEvent CheckFormStatusCompleted(Me, New CheckFormStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/GetLeadSheet", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLeadSheet(ByVal strGuid As String, ByVal intEngagementId As Integer, ByVal IsPDF As Boolean, ByVal IsDebug As Boolean, ByVal strvalue As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' IsPDF and IsDebug travel as XML booleans in the third and fourth slots. Because both
            ' have the same type, swapping them on any of the three routes would flip their
            ' meaning on the server without a compile error.
            Dim results() As Object = Me.Invoke("GetLeadSheet", New Object() {strGuid, intEngagementId, IsPDF, IsDebug, strvalue})
            ' The lead sheet comes back as base64 text decoded into bytes.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Function BeginGetLeadSheet(ByVal strGuid As String, ByVal intEngagementId As Integer, ByVal IsPDF As Boolean, ByVal IsDebug As Boolean, ByVal strvalue As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Keep the five values in the same order as GetLeadSheet, since that signature defines
            ' the message.
            Return Me.BeginInvoke("GetLeadSheet", New Object() {strGuid, intEngagementId, IsPDF, IsDebug, strvalue}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetLeadSheet(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Returns the decoded bytes of a GetLeadSheet call started with BeginGetLeadSheet.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetLeadSheetAsync(ByVal strGuid As String, ByVal intEngagementId As Integer, ByVal IsPDF As Boolean, ByVal IsDebug As Boolean, ByVal strvalue As String)
            ' Supplies Nothing as the user state and keeps the five values in order.
            Me.GetLeadSheetAsync(strGuid, intEngagementId, IsPDF, IsDebug, strvalue, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetLeadSheetAsync(ByVal strGuid As String, ByVal intEngagementId As Integer, ByVal IsPDF As Boolean, ByVal IsDebug As Boolean, ByVal strvalue As String, ByVal userState As Object)
            ' Creates the completion delegate on the first GetLeadSheetAsync call only.
            If (Me.GetLeadSheetOperationCompleted Is Nothing) Then
                Me.GetLeadSheetOperationCompleted = AddressOf Me.OnGetLeadSheetOperationCompleted
            End If
            ' The bytes are delivered later through GetLeadSheetCompleted.
            Me.InvokeAsync("GetLeadSheet", New Object() {strGuid, intEngagementId, IsPDF, IsDebug, strvalue}, Me.GetLeadSheetOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion entry point for GetLeadSheetAsync requests.
        ''' </summary>
        Private Sub OnGetLeadSheetOperationCompleted(ByVal arg As Object)
            ' Without subscribers the result is dropped.
            If (Not (Me.GetLeadSheetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Index 0 of Results holds the byte result when the call succeeded.
                RaiseEvent GetLeadSheetCompleted(Me, New GetLeadSheetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SPWebService_1._0/SPDatabaseService/SavePrintSetUp", RequestNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", ResponseNamespace:="http://tempuri.org/SPWebService_1._0/SPDatabaseService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SavePrintSetUp(ByVal strguid As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal eng() As Byte) As Integer
            ' eng is marked base64Binary, so the byte array is written into the request as base64
            ' text. The Integer reply is unboxed, and a missing value would become 0.
            Dim results() As Object = Me.Invoke("SavePrintSetUp", New Object() {strguid, eng})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginSavePrintSetUp(ByVal strguid As String, ByVal eng() As Byte, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Sends the same two values in the same order. The base64Binary marking on
            ' SavePrintSetUp's parameter still controls the encoding here, because this route
            ' takes its message layout from that method by name.
            Return Me.BeginInvoke("SavePrintSetUp", New Object() {strguid, eng}, callback, asyncState)
        End Function
        
    End Class
    
End Namespace
