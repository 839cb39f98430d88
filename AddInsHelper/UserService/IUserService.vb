' Declares the client-side WCF contract for account and user operations, from account checks and
' creation to login, password handling and event logging. Each method maps to a SOAP request-reply
' operation whose action strings and parameter names must match the service. Each also declares
' the same ApplicationFault, so server errors reach callers as FaultException(Of
' ApplicationFault). The interface holds no state, and its calls are independent of one another.
Option Strict On
Option Explicit On

Imports System

Namespace UserService
    
    ''' <summary>
    ''' This ConfigurationName must equal the contract named in the client endpoint configuration
    ''' for this service. It is separate from the add-ins contract's name, so each contract needs
    ''' its own endpoint entry.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="UserService.IUserService")>  _
    Public Interface IUserService
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IUserService/CheckAccountDuplicate", ReplyAction:="http://tempuri.org/IUserService/CheckAccountDuplicateResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Function CheckAccountDuplicate(ByVal AccountName As String, ByVal Email As String) As System.Data.DataSet
        
        ''' <summary>
        ''' Thirteen parameters are sent in the declared order. ZipCode is an Integer, so a ZIP code
        ''' with a leading zero such as 02134 travels as 2134, and the leading zero is lost at this
        ''' boundary.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IUserService/AccountCreation", ReplyAction:="http://tempuri.org/IUserService/AccountCreationResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Function AccountCreation(ByVal AccountName As String, ByVal FirstName As String, ByVal LastName As String, ByVal JobTitle As String, ByVal Email As String, ByVal FirmSize As Integer, ByVal ContactNo As String, ByVal ZipCode As Integer, ByVal PromoCode As String, ByVal StreetAddress1 As String, ByVal StreetAddress2 As String, ByVal City As String, ByVal StateID As Integer) As Integer
        
        ''' <summary>
        ''' Sends the promo code together with a tax year and an email address. The Boolean reply
        ''' carries no reason for a False result.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IUserService/ValidatePromoCode", ReplyAction:="http://tempuri.org/IUserService/ValidatePromoCodeResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Function ValidatePromoCode(ByVal PromoCode As String, ByVal TaxYear As Integer, ByVal Email As String) As Boolean
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IUserService/GetStateList", ReplyAction:="http://tempuri.org/IUserService/GetStateListResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Function GetStateList() As System.Data.DataSet
        
        ''' <summary>
        ''' Returns a raw byte array rather than a DataSet or typed object, so the caller must
        ''' decode it in whatever format the service wrote. A Nothing or empty array has to be
        ''' handled before decoding.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IUserService/LoginAuthentication", ReplyAction:="http://tempuri.org/IUserService/LoginAuthenticationResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Function LoginAuthentication(ByVal EmailID As String, ByVal Password As String) As Byte()
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IUserService/UserPwdCheck", ReplyAction:="http://tempuri.org/IUserService/UserPwdCheckResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Function UserPwdCheck(ByVal userId As Integer, ByVal password As String) As Boolean
        
        ''' <summary>
        ''' The parameters are a recipient name and address, and the meaning of the Integer reply is
        ''' defined by the service.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IUserService/ForgotPasswordMailSave", ReplyAction:="http://tempuri.org/IUserService/ForgotPasswordMailSaveResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Function ForgotPasswordMailSave(ByVal ToName As String, ByVal ToEmail As String) As Integer
        
        ''' <summary>
        ''' A Sub, but still request-reply, so each log call waits for the service and can raise the
        ''' declared fault. EventStatus is a Char, and under Option Strict On a String is not
        ''' converted to it implicitly.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IUserService/Logging", ReplyAction:="http://tempuri.org/IUserService/LoggingResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Sub Logging(ByVal UserName As String, ByVal ClientMachineIP As String, ByVal EventName As String, ByVal EventStatus As Char)
        
        ''' <summary>
        ''' Sends the current and new passwords together with userId and Email in one request. The
        ''' Integer reply, rather than a Boolean, allows more than two outcomes, and the service
        ''' defines their values.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IUserService/UpdatePasswordAfterVerifying", ReplyAction:="http://tempuri.org/IUserService/UpdatePasswordAfterVerifyingResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ApplicationFault), Action:="Describe your fault action here", Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager")>  _
        Function UpdatePasswordAfterVerifying(ByVal userId As Integer, ByVal currentpassword As String, ByVal password As String, ByVal Email As String) As Integer
        
    End Interface
    
End Namespace
