' Stand-in for the WCF services AddInsService.svc and UserService.svc that AddInsHelper's clients call, and for
' the page that the add-in's CommonFunction.IsValidUrl fetches. An HttpListener over HTTPS on the names the add-in
' uses (mapped to 127.0.0.1 and given a certificate by setup.sh) reads the SOAP envelope, finds the operation of
' 002's contract (IAddInsService, IUserService) whose Action the request carries, reads its arguments and writes
' its reply with the data-contract serializer, so 002's contracts are the wire format. AddInsService asks for HTTP
' Basic (the add-in's user name and encrypted password) and checks it against the users of the Store.
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.Text
Imports System.Threading
Imports System.Xml

Public Class WcfServer
    Private Const ContractNamespace As String = "http://tempuri.org/"
    Private Const AddressingNamespace As String = "http://www.w3.org/2005/08/addressing"
    ''' <summary>
    ''' The page CommonFunction.IsValidUrl fetches (https://updates.example/Enhancements/Enhancements.html).
    ''' </summary>
    Private Const EnhancementsPrefix As String = "https://updates.example:443/Enhancements/"

    Private Shared objServer As WcfServer
    Private objListener As HttpListener
    Private strServicePath As String
    Private htActions As New Dictionary(Of String, MethodInfo)
    Private objAddIns As AddInsServiceHandler
    Private objUsers As UserServiceHandler

    Public ReadOnly Property Store As Store

    ''' <summary>
    ''' Starts the stand-in on the address TemplateDesignerData.setUrl gives for the saved WSType (007's
    ''' ApplicationSettings), seeded from wcf-seed.xml in strFolder, keeping uploads under strFolder\wcf-data.
    ''' </summary>
    Public Shared Function Start(ByVal strFolder As String) As WcfServer
        Dim strClientUrl As String = Add_Ins_Helper.TemplateDesignerData.strWSUrl
        Add_Ins_Helper.TemplateDesignerData.setUrl(JaldaTro.ApplicationSettings.LoadWSUrl())
        Dim objBase As New Uri(Add_Ins_Helper.TemplateDesignerData.strWSUrl)
        Add_Ins_Helper.TemplateDesignerData.strWSUrl = strClientUrl
        objServer = New WcfServer(New Store(Path.Combine(strFolder, "wcf-seed.xml"), Path.Combine(strFolder, "wcf-data")))
        objServer.Listen(objBase)
        Return objServer
    End Function

    Public Shared Sub [Stop]()
        If Not objServer Is Nothing Then
            objServer.objListener.Close()
            objServer = Nothing
        End If
    End Sub

    Private Sub New(ByVal objStore As Store)
        Me.Store = objStore
        objAddIns = New AddInsServiceHandler(objStore)
        objUsers = New UserServiceHandler(objStore)
        For Each objContract As Type In New Type() {GetType(Add_Ins_Helper.AddInsServiceReference.IAddInsService), GetType(Add_Ins_Helper.UserService.IUserService)}
            For Each objMethod As MethodInfo In objContract.GetMethods()
                Dim objAttr As ServiceModel.OperationContractAttribute = Attribute.GetCustomAttribute(objMethod, GetType(ServiceModel.OperationContractAttribute))
                htActions(objAttr.Action) = objMethod
            Next
        Next
    End Sub

    Private Sub Listen(ByVal objBase As Uri)
        strServicePath = objBase.AbsolutePath.TrimEnd("/"c) & "/"
        objListener = New HttpListener()
        objListener.Prefixes.Add(objBase.Scheme & "://" & objBase.Host & ":" & objBase.Port & strServicePath)
        objListener.Prefixes.Add(EnhancementsPrefix)
        objListener.Start()
        Dim objThread As New Thread(AddressOf Accept)
        objThread.IsBackground = True
        objThread.Start()
    End Sub

    ''' <summary>
    ''' The user name and password of an HTTP Basic Authorization header, or Nothing.
    ''' </summary>
    Private Shared Function BasicCredentials(ByVal objRequest As HttpListenerRequest) As String()
        Dim strHeader As String = objRequest.Headers("Authorization")
        If strHeader Is Nothing OrElse Not strHeader.StartsWith("Basic ", StringComparison.OrdinalIgnoreCase) Then Return Nothing
        Dim strPair As String = Encoding.UTF8.GetString(Convert.FromBase64String(strHeader.Substring(6).Trim()))
        Dim intColon As Integer = strPair.IndexOf(":"c)
        If intColon < 0 Then Return Nothing
        Return New String() {strPair.Substring(0, intColon), strPair.Substring(intColon + 1)}
    End Function

    Private Sub Accept()
        While objListener.IsListening
            Try
                Dim objContext As HttpListenerContext = objListener.GetContext()
                ThreadPool.QueueUserWorkItem(AddressOf Answer, objContext)
            Catch ex As Exception
            End Try
        End While
    End Sub

    Private Sub Answer(ByVal objState As Object)
        Dim objContext As HttpListenerContext = objState
        Try
            Dim strPath As String = objContext.Request.Url.AbsolutePath
            If objContext.Request.HttpMethod = "GET" AndAlso strPath.StartsWith("/Enhancements/", StringComparison.OrdinalIgnoreCase) Then
                Reply(objContext, 200, "text/html", Encoding.UTF8.GetBytes("<html><body><h1>Enhancements</h1></body></html>"))
            ElseIf strPath.Equals(strServicePath & "AddInsService.svc", StringComparison.OrdinalIgnoreCase) Then
                Dim arrUser() As String = BasicCredentials(objContext.Request)
                If arrUser Is Nothing OrElse Not Store.IsValidServiceUser(arrUser(0), arrUser(1)) Then
                    objContext.Request.InputStream.CopyTo(Stream.Null)
                    objContext.Response.AddHeader("WWW-Authenticate", "Basic realm=""AddInsService""")
                    Reply(objContext, 401, "text/plain", Encoding.UTF8.GetBytes("Unauthorized"))
                Else
                    Dispatch(objContext, objAddIns)
                End If
            ElseIf strPath.Equals(strServicePath & "UserService.svc", StringComparison.OrdinalIgnoreCase) Then
                Dispatch(objContext, objUsers)
            Else
                Reply(objContext, 404, "text/plain", Encoding.UTF8.GetBytes("Not found"))
            End If
        Catch ex As Exception
            Try
                Reply(objContext, 500, "text/plain", Encoding.UTF8.GetBytes(ex.Message))
            Catch
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Reads the envelope (SOAP 1.1 or 1.2, with or without WS-Addressing), calls the handler's method of the
    ''' operation's name with the arguments read by the contract's parameter names and types, and writes the
    ''' reply in the request's SOAP version; an error is answered with a SOAP fault.
    ''' </summary>
    Private Sub Dispatch(ByVal objContext As HttpListenerContext, ByVal objHandler As Object)
        Dim objDoc As New XmlDocument()
        objDoc.PreserveWhitespace = True
        objDoc.Load(objContext.Request.InputStream)
        ' Accepts SOAP 1.1 and SOAP 1.2 at the same address and answers in the request's own
        ' version. A WCF endpoint serves only the one message version its binding sets and refuses
        ' the other.
        Dim strSoapNs As String = objDoc.DocumentElement.NamespaceURI
        Dim objNs As New XmlNamespaceManager(objDoc.NameTable)
        objNs.AddNamespace("s", strSoapNs)
        objNs.AddNamespace("a", AddressingNamespace)
        Dim objActionNode As XmlNode = objDoc.SelectSingleNode("/s:Envelope/s:Header/a:Action", objNs)
        Dim strAction As String = If(objActionNode Is Nothing, ActionFromHeaders(objContext.Request), objActionNode.InnerText.Trim())
        Dim objIdNode As XmlNode = objDoc.SelectSingleNode("/s:Envelope/s:Header/a:MessageID", objNs)
        Dim strMessageId As String = If(objIdNode Is Nothing, Nothing, objIdNode.InnerText.Trim())
        Dim objBody As XmlElement = objDoc.SelectSingleNode("/s:Envelope/s:Body/*", objNs)

        Dim strReplyAction As String = AddressingNamespace & "/soap/fault"
        Dim objBodyXml As New StringBuilder()
        Dim blnFault As Boolean = False
        Try
            ' An action that no contract declares gets an ordinary Receiver/Server fault here,
            ' whose text names the action. WCF's dispatcher answers such a message with an
            ' ActionNotSupported fault code instead.
            If Not htActions.ContainsKey(strAction) Then Throw New InvalidOperationException("Unknown action " & strAction)
            Dim objOperation As MethodInfo = htActions(strAction)
            Dim objImpl As MethodInfo = objHandler.GetType().GetMethod(objOperation.Name)
            If objImpl Is Nothing Then Throw New InvalidOperationException("Operation " & objOperation.Name & " is not served")
            Dim arrArgs As New List(Of Object)
            For Each objParam As ParameterInfo In objOperation.GetParameters()
                Dim objElement As XmlElement = If(objBody Is Nothing, Nothing, objBody.Item(objParam.Name, ContractNamespace))
                If objElement Is Nothing Then
                    arrArgs.Add(If(objParam.ParameterType.IsValueType, Activator.CreateInstance(objParam.ParameterType), Nothing))
                Else
                    Dim objSerializer As New DataContractSerializer(objParam.ParameterType, objParam.Name, ContractNamespace)
                    arrArgs.Add(objSerializer.ReadObject(New XmlNodeReader(objElement), False))
                End If
            Next
            Dim objResult As Object
            SyncLock Store
                objResult = objImpl.Invoke(objHandler, arrArgs.ToArray())
            End SyncLock
            Dim objAttr As ServiceModel.OperationContractAttribute = Attribute.GetCustomAttribute(objOperation, GetType(ServiceModel.OperationContractAttribute))
            strReplyAction = objAttr.ReplyAction
            Using objWriter As XmlWriter = XmlWriter.Create(objBodyXml, New XmlWriterSettings With {.OmitXmlDeclaration = True})
                objWriter.WriteStartElement(objOperation.Name & "Response", ContractNamespace)
                If objOperation.ReturnType IsNot GetType(Void) Then
                    Dim objSerializer As New DataContractSerializer(objOperation.ReturnType, objOperation.Name & "Result", ContractNamespace)
                    objSerializer.WriteObject(objWriter, objResult)
                End If
                objWriter.WriteEndElement()
            End Using
        Catch ex As Exception
            Dim objCause As Exception = If(TypeOf ex Is TargetInvocationException AndAlso ex.InnerException IsNot Nothing, ex.InnerException, ex)
            blnFault = True
            objBodyXml.Clear()
            objBodyXml.Append(FaultXml(strSoapNs, objCause.Message))
        End Try

        Dim objEnvelope As New StringBuilder()
        objEnvelope.Append("<s:Envelope xmlns:s=""" & strSoapNs & """ xmlns:a=""" & AddressingNamespace & """><s:Header>")
        If Not objActionNode Is Nothing Then
            objEnvelope.Append("<a:Action s:mustUnderstand=""1"">" & SecurityElement(strReplyAction) & "</a:Action>")
            If Not strMessageId Is Nothing Then objEnvelope.Append("<a:RelatesTo>" & SecurityElement(strMessageId) & "</a:RelatesTo>")
        End If
        objEnvelope.Append("</s:Header><s:Body>").Append(objBodyXml.ToString()).Append("</s:Body></s:Envelope>")
        Dim strContentType As String = If(strSoapNs.Contains("2003/05"), "application/soap+xml; charset=utf-8", "text/xml; charset=utf-8")
        Reply(objContext, If(blnFault, 500, 200), strContentType, Encoding.UTF8.GetBytes(objEnvelope.ToString()))
    End Sub

    Private Shared Function ActionFromHeaders(ByVal objRequest As HttpListenerRequest) As String
        Dim strAction As String = objRequest.Headers("SOAPAction")
        If strAction Is Nothing AndAlso objRequest.ContentType IsNot Nothing Then
            For Each strPart As String In objRequest.ContentType.Split(";"c)
                If strPart.Trim().StartsWith("action=") Then strAction = strPart.Trim().Substring(7)
            Next
        End If
        Return If(strAction, "").Trim(""""c)
    End Function

    Private Shared Function FaultXml(ByVal strSoapNs As String, ByVal strMessage As String) As String
        If strSoapNs.Contains("2003/05") Then
            Return "<s:Fault><s:Code><s:Value>s:Receiver</s:Value></s:Code><s:Reason><s:Text xml:lang=""en"">" & SecurityElement(strMessage) & "</s:Text></s:Reason></s:Fault>"
        End If
        Return "<s:Fault><faultcode>s:Server</faultcode><faultstring>" & SecurityElement(strMessage) & "</faultstring></s:Fault>"
    End Function

    Private Shared Function SecurityElement(ByVal strText As String) As String
        Return Global.System.Security.SecurityElement.Escape(strText)
    End Function

    Private Shared Sub Reply(ByVal objContext As HttpListenerContext, ByVal intStatus As Integer, ByVal strContentType As String, ByVal arrBytes As Byte())
        ' Every reply closes its connection, so the client opens a new one for each call; WCF over
        ' HTTP keeps connections alive by default.
        objContext.Response.KeepAlive = False
        objContext.Response.StatusCode = intStatus
        objContext.Response.ContentType = strContentType
        objContext.Response.ContentLength64 = arrBytes.Length
        objContext.Response.OutputStream.Write(arrBytes, 0, arrBytes.Length)
        objContext.Response.OutputStream.Close()
    End Sub
End Class
