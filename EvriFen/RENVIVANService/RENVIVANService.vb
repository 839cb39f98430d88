' Calls ten operations of a remote SOAP web service over HTTP. Each one hands its operation name
' and an ordered argument array to the inherited SoapHttpClientProtocol machinery, which builds
' the request, sends it and deserializes the reply. Blocking methods return element 0 of the reply
' cast to the declared type, and Begin/End pairs split that same work into a start and a finish.
' Async methods give InvokeAsync a per-operation callback, created on first use, that later raises
' the matching Completed event. Url and UseDefaultCredentials are shadowed so that a client
' started against a localhost address on a high port sends the current Windows credentials until
' it is moved elsewhere, unless the caller chose a credential setting.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace RENVIVANService
    
    ''' <summary>
    ''' Client for the RENVIVANService SOAP endpoint. Each operation comes in three forms: a
    ''' blocking call, a Begin/End pair, and an Async method that reports through a Completed event.
    ''' One instance keeps one endpoint address and one credential setting for all of these calls.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="RENVIVANServiceSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class RENVIVANService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Holds the delegate that InvokeAsync calls when a PopulateAll async call ends. It is
        ''' created on first use and then reused, so every pending PopulateAll call shares one
        ''' callback and calls are told apart only by their userState. The nine fields below play
        ''' the same part for their own operations.
        ''' </summary>
        Private PopulateAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PopulateTemplateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private WriteRENVIVANChacingDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PopulateDropDownOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProformaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetForeignTaxOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveEngagementOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetImageOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetWizardURLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetFaxFormFieldNameOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the credential setting counts as chosen, either by the caller or because the
        ''' starting address was not local. While it is False, the Url setter may switch default
        ''' credentials off by itself. The constructor and the UseDefaultCredentials setter write
        ''' it, and the Url setter reads it.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' The assignment goes through the shadowed Url setter below rather than straight to
            ' the base property. The address is read from application settings, so the endpoint
            ' can change without a code change.
            Me.Url = Global.EvriFen.My.MySettings.Default.DORLEVIKClasses_RENVIVANService_RENVIVANService
            ' A localhost address on port 1024 or above starts the client with the current Windows
            ' credentials. For example, a localhost address with port 4321 takes this branch,
            ' while a localhost http address with no port (so port 80) does not.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Must follow the assignment above. The shadowed UseDefaultCredentials setter has
                ' just set the flag to True, and this line puts it back to False. That way the
                ' credentials count as chosen by the constructor, not the caller, and the Url
                ' setter may undo them later.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local start the credential setting is treated as fixed, so later Url
                ' changes never alter UseDefaultCredentials on their own.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that every address change made through this class, including the
        ''' one in the constructor, passes through the credential check. Code holding this object
        ''' through a SoapHttpClientProtocol reference reaches the base property instead and skips
        ''' the check.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Switches default credentials off only when three things all hold: the current
                ' address is local, the flag is False, and the new address is not local. Example:
                ' a client started on localhost port 5000 and then given a server address on port
                ' 80 stops sending Windows credentials. Moving it to localhost port 6000 instead
                ' keeps them.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the flag stays False. Going through
                    ' Me.UseDefaultCredentials would mark the setting as explicitly chosen.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Stored only after the check, because the check reads the old address from
                ' MyBase.Url.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadowed only to record that the caller made a choice. Any assignment, even of the
        ''' current value, stops the Url setter from changing credentials afterwards.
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
        ''' Raised by OnPopulateAllOperationCompleted when a PopulateAllAsync call ends. The args
        ''' carry the error and the cancel flag, so handlers can tell a failed or cancelled call
        ''' from one with a result. Each event below pairs with the Async method of the same
        ''' operation in the same way.
        ''' </summary>
        Public Event PopulateAllCompleted As PopulateAllCompletedEventHandler
        
        Public Event PopulateTemplateCompleted As PopulateTemplateCompletedEventHandler
        
        Public Event WriteRENVIVANChacingDataCompleted As WriteRENVIVANChacingDataCompletedEventHandler
        
        Public Event PopulateDropDownCompleted As PopulateDropDownCompletedEventHandler
        
        Public Event GetProformaCompleted As GetProformaCompletedEventHandler
        
        Public Event GetForeignTaxCompleted As GetForeignTaxCompletedEventHandler
        
        Public Event SaveEngagementCompleted As SaveEngagementCompletedEventHandler
        
        Public Event GetImageCompleted As GetImageCompletedEventHandler
        
        Public Event GetWizardURLCompleted As GetWizardURLCompletedEventHandler
        
        Public Event GetFaxFormFieldNameCompleted As GetFaxFormFieldNameCompletedEventHandler
        
        ''' <summary>
        ''' The attribute fixes the SOAPAction header and a wrapped document/literal shape. The
        ''' request element carries one child per parameter, named after that parameter, so renaming
        ''' strGuid, intUserId or intEngagementID changes the XML that is sent. The base64Binary
        ''' marker means the returned bytes travel as base64 text.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PopulateAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PopulateAll(ByVal strGuid As String, ByVal intUserId As Integer, ByVal intEngagementID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Invoke finds this method by the name string and reads its attribute and parameter
            ' names. It then maps the array to those parameters by position, so the string must
            ' equal the method name and the array order must follow the parameter order. A SOAP
            ' fault comes back as a SoapException and a transport failure as a WebException, both
            ' thrown to the caller.
            Dim results() As Object = Me.Invoke("PopulateAll", New Object() {strGuid, intUserId, intEngagementID})
            ' Element 0 of the reply array is the return value. If the reply holds no value, CType
            ' turns Nothing into a Nothing array rather than throwing, so callers must allow for
            ' it.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Starts the same request without blocking. The name and argument order must match
        ''' PopulateAll because the request is shaped from that method's attribute and parameters.
        ''' The callback runs when the reply arrives, which may be on a worker thread.
        ''' </summary>
        Public Function BeginPopulateAll(ByVal strGuid As String, ByVal intUserId As Integer, ByVal intEngagementID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("PopulateAll", New Object() {strGuid, intUserId, intEngagementID}, callback, asyncState)
        End Function
        
        Public Function EndPopulateAll(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' EndInvoke waits if the call is still running and rethrows any error it raised. This
            ' is therefore where failures of the Begin call reach the caller.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState, so handlers of overlapping calls cannot tell them apart by
        ''' it.
        ''' </summary>
        Public Overloads Sub PopulateAllAsync(ByVal strGuid As String, ByVal intUserId As Integer, ByVal intEngagementID As Integer)
            Me.PopulateAllAsync(strGuid, intUserId, intEngagementID, Nothing)
        End Sub
        
        Public Overloads Sub PopulateAllAsync(ByVal strGuid As String, ByVal intUserId As Integer, ByVal intEngagementID As Integer, ByVal userState As Object)
            ' Creates the callback delegate only once per instance rather than on every call.
            If (Me.PopulateAllOperationCompleted Is Nothing) Then
                Me.PopulateAllOperationCompleted = AddressOf Me.OnPopulateAllOperationCompleted
            End If
            ' InvokeAsync captures the caller's synchronization context. When it is started on a
            ' Windows Forms or WPF UI thread, the completion callback, and so the event, runs back
            ' on that thread. userState identifies this call to CancelAsync and comes back in the
            ' event args.
            Me.InvokeAsync("PopulateAll", New Object() {strGuid, intUserId, intEngagementID}, Me.PopulateAllOperationCompleted, userState)
        End Sub
        
        Private Sub OnPopulateAllOperationCompleted(ByVal arg As Object)
            ' PopulateAllCompletedEvent is the hidden delegate field that VB creates for the
            ' PopulateAllCompleted event. With no handler attached, the reply is dropped without
            ' building an args object.
            If (Not (Me.PopulateAllCompletedEvent) Is Nothing) Then
                ' The base class passes an InvokeCompletedEventArgs through the Object parameter
                ' of SendOrPostCallback, hence the cast.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results holds the deserialized reply, with the byte array at element 0. Error,
                ' Cancelled and UserState are copied across unchanged.
                RaiseEvent PopulateAllCompleted(Me, New PopulateAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Follows the same wrapped document/literal contract as PopulateAll. strGuid and
        ''' intOCRTemplateID are sent as elements with exactly those names, and the base64 reply is
        ''' decoded into a byte array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PopulateTemplate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PopulateTemplate(ByVal strGuid As String, ByVal intOCRTemplateID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The argument order strGuid, intOCRTemplateID must match the parameter list, because
            ' Invoke maps the array by position.
            Dim results() As Object = Me.Invoke("PopulateTemplate", New Object() {strGuid, intOCRTemplateID})
            Return CType(results(0),Byte())
        End Function
        
        Public Function BeginPopulateTemplate(ByVal strGuid As String, ByVal intOCRTemplateID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("PopulateTemplate", New Object() {strGuid, intOCRTemplateID}, callback, asyncState)
        End Function
        
        Public Function EndPopulateTemplate(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Rethrows any failure from BeginPopulateTemplate and yields Nothing if the reply
            ' carried no bytes.
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub PopulateTemplateAsync(ByVal strGuid As String, ByVal intOCRTemplateID As Integer)
            Me.PopulateTemplateAsync(strGuid, intOCRTemplateID, Nothing)
        End Sub
        
        Public Overloads Sub PopulateTemplateAsync(ByVal strGuid As String, ByVal intOCRTemplateID As Integer, ByVal userState As Object)
            If (Me.PopulateTemplateOperationCompleted Is Nothing) Then
                ' This delegate is created once per instance and shared by every
                ' PopulateTemplateAsync call.
                Me.PopulateTemplateOperationCompleted = AddressOf Me.OnPopulateTemplateOperationCompleted
            End If
            Me.InvokeAsync("PopulateTemplate", New Object() {strGuid, intOCRTemplateID}, Me.PopulateTemplateOperationCompleted, userState)
        End Sub
        
        Private Sub OnPopulateTemplateOperationCompleted(ByVal arg As Object)
            If (Not (Me.PopulateTemplateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PopulateTemplateCompleted(Me, New PopulateTemplateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike the byte-array operations, this one takes only integers and returns a plain
        ''' string element with no base64 decoding.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/WriteRENVIVANChacingData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WriteRENVIVANChacingData(ByVal IntFileType As Integer, ByVal isupdateVersion As Integer, ByVal CreatedBy As Integer) As String
            ' All three arguments are Integer, so putting them in the wrong order would still
            ' compile. It would, however, send each value under the wrong element name, for
            ' example IntFileType's value as isupdateVersion.
            Dim results() As Object = Me.Invoke("WriteRENVIVANChacingData", New Object() {IntFileType, isupdateVersion, CreatedBy})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginWriteRENVIVANChacingData(ByVal IntFileType As Integer, ByVal isupdateVersion As Integer, ByVal CreatedBy As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("WriteRENVIVANChacingData", New Object() {IntFileType, isupdateVersion, CreatedBy}, callback, asyncState)
        End Function
        
        Public Function EndWriteRENVIVANChacingData(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub WriteRENVIVANChacingDataAsync(ByVal IntFileType As Integer, ByVal isupdateVersion As Integer, ByVal CreatedBy As Integer)
            Me.WriteRENVIVANChacingDataAsync(IntFileType, isupdateVersion, CreatedBy, Nothing)
        End Sub
        
        Public Overloads Sub WriteRENVIVANChacingDataAsync(ByVal IntFileType As Integer, ByVal isupdateVersion As Integer, ByVal CreatedBy As Integer, ByVal userState As Object)
            If (Me.WriteRENVIVANChacingDataOperationCompleted Is Nothing) Then
                Me.WriteRENVIVANChacingDataOperationCompleted = AddressOf Me.OnWriteRENVIVANChacingDataOperationCompleted
            End If
            ' Works the same way as PopulateAllAsync. The string result reaches handlers through
            ' WriteRENVIVANChacingDataCompleted.
            Me.InvokeAsync("WriteRENVIVANChacingData", New Object() {IntFileType, isupdateVersion, CreatedBy}, Me.WriteRENVIVANChacingDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnWriteRENVIVANChacingDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.WriteRENVIVANChacingDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent WriteRENVIVANChacingDataCompleted(Me, New WriteRENVIVANChacingDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes four arguments, each sent as its own element named after the parameter. The reply
        ''' is a base64-encoded byte array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PopulateDropDown", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PopulateDropDown(ByVal strGuid As String, ByVal intTaxSoftwareID As Integer, ByVal intEngagementTypeID As Integer, ByVal intTaxYear As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The array order strGuid, intTaxSoftwareID, intEngagementTypeID, intTaxYear must stay
            ' aligned with the parameter list. The three integers are interchangeable to the
            ' compiler, but not to the server.
            Dim results() As Object = Me.Invoke("PopulateDropDown", New Object() {strGuid, intTaxSoftwareID, intEngagementTypeID, intTaxYear})
            Return CType(results(0),Byte())
        End Function
        
        Public Function BeginPopulateDropDown(ByVal strGuid As String, ByVal intTaxSoftwareID As Integer, ByVal intEngagementTypeID As Integer, ByVal intTaxYear As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("PopulateDropDown", New Object() {strGuid, intTaxSoftwareID, intEngagementTypeID, intTaxYear}, callback, asyncState)
        End Function
        
        Public Function EndPopulateDropDown(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub PopulateDropDownAsync(ByVal strGuid As String, ByVal intTaxSoftwareID As Integer, ByVal intEngagementTypeID As Integer, ByVal intTaxYear As Integer)
            Me.PopulateDropDownAsync(strGuid, intTaxSoftwareID, intEngagementTypeID, intTaxYear, Nothing)
        End Sub
        
        Public Overloads Sub PopulateDropDownAsync(ByVal strGuid As String, ByVal intTaxSoftwareID As Integer, ByVal intEngagementTypeID As Integer, ByVal intTaxYear As Integer, ByVal userState As Object)
            If (Me.PopulateDropDownOperationCompleted Is Nothing) Then
                Me.PopulateDropDownOperationCompleted = AddressOf Me.OnPopulateDropDownOperationCompleted
            End If
            Me.InvokeAsync("PopulateDropDown", New Object() {strGuid, intTaxSoftwareID, intEngagementTypeID, intTaxYear}, Me.PopulateDropDownOperationCompleted, userState)
        End Sub
        
        Private Sub OnPopulateDropDownOperationCompleted(ByVal arg As Object)
            If (Not (Me.PopulateDropDownCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PopulateDropDownCompleted(Me, New PopulateDropDownCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes two arguments and returns base64-decoded bytes. intEng is sent under that exact
        ''' element name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProforma", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProforma(ByVal strGuid As String, ByVal intEng As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("GetProforma", New Object() {strGuid, intEng})
            Return CType(results(0),Byte())
        End Function
        
        Public Function BeginGetProforma(ByVal strGuid As String, ByVal intEng As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetProforma", New Object() {strGuid, intEng}, callback, asyncState)
        End Function
        
        Public Function EndGetProforma(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub GetProformaAsync(ByVal strGuid As String, ByVal intEng As Integer)
            Me.GetProformaAsync(strGuid, intEng, Nothing)
        End Sub
        
        Public Overloads Sub GetProformaAsync(ByVal strGuid As String, ByVal intEng As Integer, ByVal userState As Object)
            If (Me.GetProformaOperationCompleted Is Nothing) Then
                Me.GetProformaOperationCompleted = AddressOf Me.OnGetProformaOperationCompleted
            End If
            Me.InvokeAsync("GetProforma", New Object() {strGuid, intEng}, Me.GetProformaOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProformaOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProformaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProformaCompleted(Me, New GetProformaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns a DataSet that is rebuilt from the XML reply by DataSet's own XML serialization,
        ''' rather than a byte array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetForeignTax", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetForeignTax(ByVal strGuid As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("GetForeignTax", New Object() {strGuid})
            ' CType only converts the reference type here. A reply without a value yields Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginGetForeignTax(ByVal strGuid As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetForeignTax", New Object() {strGuid}, callback, asyncState)
        End Function
        
        Public Function EndGetForeignTax(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetForeignTaxAsync(ByVal strGuid As String)
            Me.GetForeignTaxAsync(strGuid, Nothing)
        End Sub
        
        Public Overloads Sub GetForeignTaxAsync(ByVal strGuid As String, ByVal userState As Object)
            If (Me.GetForeignTaxOperationCompleted Is Nothing) Then
                Me.GetForeignTaxOperationCompleted = AddressOf Me.OnGetForeignTaxOperationCompleted
            End If
            Me.InvokeAsync("GetForeignTax", New Object() {strGuid}, Me.GetForeignTaxOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetForeignTaxOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetForeignTaxCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetForeignTaxCompleted(Me, New GetForeignTaxCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The only operation here that uploads bytes. arrbyteEngagement is base64-encoded into the
        ''' request, which makes it about a third larger: 3,000 raw bytes become 4,000 characters.
        ''' The reply is another base64 byte array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveEngagement", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveEngagement(ByVal strguid As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal arrbyteEngagement() As Byte, ByVal intUserID As Integer, ByVal blnIsSubmitted As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Order must stay strguid, arrbyteEngagement, intUserID, blnIsSubmitted. The boolean
            ' goes out as an XML boolean element.
            Dim results() As Object = Me.Invoke("SaveEngagement", New Object() {strguid, arrbyteEngagement, intUserID, blnIsSubmitted})
            Return CType(results(0),Byte())
        End Function
        
        Public Function BeginSaveEngagement(ByVal strguid As String, ByVal arrbyteEngagement() As Byte, ByVal intUserID As Integer, ByVal blnIsSubmitted As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SaveEngagement", New Object() {strguid, arrbyteEngagement, intUserID, blnIsSubmitted}, callback, asyncState)
        End Function
        
        Public Function EndSaveEngagement(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub SaveEngagementAsync(ByVal strguid As String, ByVal arrbyteEngagement() As Byte, ByVal intUserID As Integer, ByVal blnIsSubmitted As Boolean)
            Me.SaveEngagementAsync(strguid, arrbyteEngagement, intUserID, blnIsSubmitted, Nothing)
        End Sub
        
        Public Overloads Sub SaveEngagementAsync(ByVal strguid As String, ByVal arrbyteEngagement() As Byte, ByVal intUserID As Integer, ByVal blnIsSubmitted As Boolean, ByVal userState As Object)
            If (Me.SaveEngagementOperationCompleted Is Nothing) Then
                Me.SaveEngagementOperationCompleted = AddressOf Me.OnSaveEngagementOperationCompleted
            End If
            ' The same byte array is passed to InvokeAsync, so a large upload is encoded on the
            ' asynchronous path just as in the blocking call.
            Me.InvokeAsync("SaveEngagement", New Object() {strguid, arrbyteEngagement, intUserID, blnIsSubmitted}, Me.SaveEngagementOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveEngagementOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveEngagementCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveEngagementCompleted(Me, New SaveEngagementCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' blnIsThumbnail is sent as a boolean element next to the two integer ids. The reply bytes
        ''' are handed back after base64 decoding only.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetImage", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetImage(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementPageID As Integer, ByVal blnIsThumbnail As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Arguments are mapped by position: strGuid, intEngagementID, intEngagementPageID,
            ' blnIsThumbnail.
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
        
        Public Overloads Sub GetImageAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementPageID As Integer, ByVal blnIsThumbnail As Boolean)
            Me.GetImageAsync(strGuid, intEngagementID, intEngagementPageID, blnIsThumbnail, Nothing)
        End Sub
        
        Public Overloads Sub GetImageAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementPageID As Integer, ByVal blnIsThumbnail As Boolean, ByVal userState As Object)
            If (Me.GetImageOperationCompleted Is Nothing) Then
                Me.GetImageOperationCompleted = AddressOf Me.OnGetImageOperationCompleted
            End If
            Me.InvokeAsync("GetImage", New Object() {strGuid, intEngagementID, intEngagementPageID, blnIsThumbnail}, Me.GetImageOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetImageOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetImageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetImageCompleted(Me, New GetImageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Both CallBy and the return value are plain string elements. The reply is returned as
        ''' text with no further decoding.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetWizardURL", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetWizardURL(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal CallBy As String) As String
            ' The array order strGuid, intEngagementID, CallBy must match the parameter list.
            Dim results() As Object = Me.Invoke("GetWizardURL", New Object() {strGuid, intEngagementID, CallBy})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginGetWizardURL(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal CallBy As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetWizardURL", New Object() {strGuid, intEngagementID, CallBy}, callback, asyncState)
        End Function
        
        Public Function EndGetWizardURL(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetWizardURLAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal CallBy As String)
            Me.GetWizardURLAsync(strGuid, intEngagementID, CallBy, Nothing)
        End Sub
        
        Public Overloads Sub GetWizardURLAsync(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal CallBy As String, ByVal userState As Object)
            If (Me.GetWizardURLOperationCompleted Is Nothing) Then
                Me.GetWizardURLOperationCompleted = AddressOf Me.OnGetWizardURLOperationCompleted
            End If
            Me.InvokeAsync("GetWizardURL", New Object() {strGuid, intEngagementID, CallBy}, Me.GetWizardURLOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetWizardURLOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetWizardURLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetWizardURLCompleted(Me, New GetWizardURLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The first parameter is spelled strGUID here. Because element names follow parameter
        ''' names, the server receives that exact spelling, unlike the strGuid used by the other
        ''' operations.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetFaxFormFieldName", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFaxFormFieldName(ByVal strGUID As String, ByVal intEngagementID As Integer, ByVal intFaxFormID As Integer, ByVal intTaxYear As Integer) As System.Data.DataSet
            ' Four arguments are mapped by position. The result is a DataSet, as with
            ' GetForeignTax.
            Dim results() As Object = Me.Invoke("GetFaxFormFieldName", New Object() {strGUID, intEngagementID, intFaxFormID, intTaxYear})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginGetFaxFormFieldName(ByVal strGUID As String, ByVal intEngagementID As Integer, ByVal intFaxFormID As Integer, ByVal intTaxYear As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetFaxFormFieldName", New Object() {strGUID, intEngagementID, intFaxFormID, intTaxYear}, callback, asyncState)
        End Function
        
        Public Function EndGetFaxFormFieldName(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetFaxFormFieldNameAsync(ByVal strGUID As String, ByVal intEngagementID As Integer, ByVal intFaxFormID As Integer, ByVal intTaxYear As Integer)
            Me.GetFaxFormFieldNameAsync(strGUID, intEngagementID, intFaxFormID, intTaxYear, Nothing)
        End Sub
        
        Public Overloads Sub GetFaxFormFieldNameAsync(ByVal strGUID As String, ByVal intEngagementID As Integer, ByVal intFaxFormID As Integer, ByVal intTaxYear As Integer, ByVal userState As Object)
            If (Me.GetFaxFormFieldNameOperationCompleted Is Nothing) Then
                Me.GetFaxFormFieldNameOperationCompleted = AddressOf Me.OnGetFaxFormFieldNameOperationCompleted
            End If
            Me.InvokeAsync("GetFaxFormFieldName", New Object() {strGUID, intEngagementID, intFaxFormID, intTaxYear}, Me.GetFaxFormFieldNameOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetFaxFormFieldNameOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetFaxFormFieldNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetFaxFormFieldNameCompleted(Me, New GetFaxFormFieldNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Republishes the base CancelAsync as a public method. It stops the pending Async call
        ''' whose userState matches the one given. Calls started through the Begin methods are not
        ''' tracked by userState, so they cannot be stopped this way.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' An address of Nothing or an empty string counts as not local and never reaches New
            ' Uri.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' New Uri needs an absolute address. A relative or malformed one throws
            ' UriFormatException, which then propagates out of the Url setter and the constructor.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' When no port is written, Uri.Port returns the scheme's default. An http address
            ' without a port is therefore 80 and fails this test.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
