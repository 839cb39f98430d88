' A WCF client proxy and a fault data contract for the remote user service. UserServiceClient
' derives from ClientBase over IUserService; each method passes its arguments unchanged to the
' base Channel and returns the service's reply. Userhelper uses the constructor that takes a
' binding and an endpoint address, so it needs no configuration file entry. ApplicationFault is a
' data contract that keeps unknown members in ExtensionData and raises PropertyChanged when
' TestMessage changes.
Namespace UserService
    
    <System.Runtime.Serialization.DataContractAttribute(Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/LoanBeamLogManager"),  _
     System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class ApplicationFault
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' NonSerialized keeps the extension data out of binary serialization; the data contract
        ''' serializer fills it through the ExtensionData property instead.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets a binary stream that lacks this field deserialize without error.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TestMessageField As String
        
        ''' <summary>
        ''' Holds members received from the service that this contract does not declare, so they
        ''' survive a round trip back. Browsable(false) hides the property from property grids.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TestMessage() As String
            Get
                Return Me.TestMessageField
            End Get
            Set
                ' The comparison is by reference, not content. Assigning an equal string held in a
                ' different instance still stores it and raises PropertyChanged, while assigning
                ' the same instance does nothing. Example: setting TestMessage to the value just
                ' read from it raises no event.
                If (Object.ReferenceEquals(Me.TestMessageField, value) <> true) Then
                    Me.TestMessageField = value
                    Me.RaisePropertyChanged("TestMessage")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' RaiseEvent does nothing when no handler is attached, so no null check is needed.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class UserServiceClient
        Inherits System.ServiceModel.ClientBase(Of Add_Ins_Helper.UserService.IUserService)
        Implements Add_Ins_Helper.UserService.IUserService
        
        ''' <summary>
        ''' The constructors without a Binding take the endpoint from the application configuration,
        ''' either the default one or the named one, optionally with the address overridden.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' The constructor Userhelper uses: both the binding and the address come from code, so
        ''' configuration entries are not consulted.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Every call goes through Channel, which ClientBase opens on first use if the client is
        ''' not already open. A fault returned by the service reaches the caller as an exception.
        ''' </summary>
        Public Function CheckAccountDuplicate(ByVal AccountName As String, ByVal Email As String) As System.Data.DataSet Implements Add_Ins_Helper.UserService.IUserService.CheckAccountDuplicate
            Return MyBase.Channel.CheckAccountDuplicate(AccountName, Email)
        End Function
        
        Public Function AccountCreation(ByVal AccountName As String, ByVal FirstName As String, ByVal LastName As String, ByVal JobTitle As String, ByVal Email As String, ByVal FirmSize As Integer, ByVal ContactNo As String, ByVal ZipCode As Integer, ByVal PromoCode As String, ByVal StreetAddress1 As String, ByVal StreetAddress2 As String, ByVal City As String, ByVal StateID As Integer) As Integer Implements Add_Ins_Helper.UserService.IUserService.AccountCreation
            Return MyBase.Channel.AccountCreation(AccountName, FirstName, LastName, JobTitle, Email, FirmSize, ContactNo, ZipCode, PromoCode, StreetAddress1, StreetAddress2, City, StateID)
        End Function
        
        Public Function ValidatePromoCode(ByVal PromoCode As String, ByVal TaxYear As Integer, ByVal Email As String) As Boolean Implements Add_Ins_Helper.UserService.IUserService.ValidatePromoCode
            Return MyBase.Channel.ValidatePromoCode(PromoCode, TaxYear, Email)
        End Function
        
        Public Function GetStateList() As System.Data.DataSet Implements Add_Ins_Helper.UserService.IUserService.GetStateList
            Return MyBase.Channel.GetStateList
        End Function
        
        ''' <summary>
        ''' Returns the service's raw byte array; Userhelper turns it into an Authentication through
        ''' Marshalling.
        ''' </summary>
        Public Function LoginAuthentication(ByVal EmailID As String, ByVal Password As String) As Byte() Implements Add_Ins_Helper.UserService.IUserService.LoginAuthentication
            Return MyBase.Channel.LoginAuthentication(EmailID, Password)
        End Function
        
        Public Function UserPwdCheck(ByVal userId As Integer, ByVal password As String) As Boolean Implements Add_Ins_Helper.UserService.IUserService.UserPwdCheck
            Return MyBase.Channel.UserPwdCheck(userId, password)
        End Function
        
        Public Function ForgotPasswordMailSave(ByVal ToName As String, ByVal ToEmail As String) As Integer Implements Add_Ins_Helper.UserService.IUserService.ForgotPasswordMailSave
            Return MyBase.Channel.ForgotPasswordMailSave(ToName, ToEmail)
        End Function
        
        Public Sub Logging(ByVal UserName As String, ByVal ClientMachineIP As String, ByVal EventName As String, ByVal EventStatus As Char) Implements Add_Ins_Helper.UserService.IUserService.Logging
            MyBase.Channel.Logging(UserName, ClientMachineIP, EventName, EventStatus)
        End Sub
        
        Public Function UpdatePasswordAfterVerifying(ByVal userId As Integer, ByVal currentpassword As String, ByVal password As String, ByVal Email As String) As Integer Implements Add_Ins_Helper.UserService.IUserService.UpdatePasswordAfterVerifying
            Return MyBase.Channel.UpdatePasswordAfterVerifying(userId, currentpassword, password, Email)
        End Function
    End Class
End Namespace
