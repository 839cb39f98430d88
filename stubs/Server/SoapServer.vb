' Stand-in for the SOAP (.asmx) web services that EvriFen's generated proxies call. An HttpListener on
' localhost reads the SOAP 1.1 envelope, finds the proxy method that declares the request's SOAPAction, reads
' its arguments and writes its reply with the XML serializer, so the proxy methods themselves are the contract.
' ServiceHandlers does the work; an unknown SOAPAction, or an error in the work, is answered with a SOAP fault.
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Threading
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml
Imports System.Xml.Serialization

Public Class SoapServer
    Private Const SoapNamespace As String = "http://schemas.xmlsoap.org/soap/envelope/"

    Private objListener As HttpListener
    Private objServices As ServiceHandlers
    ''' <summary>
    ''' SOAPAction to the proxy methods that declare it; two proxies of one service share an action.
    ''' </summary>
    Private htContracts As New Dictionary(Of String, List(Of MethodInfo))(StringComparer.OrdinalIgnoreCase)
    ''' <summary>
    ''' Per proxy method: the request serializer at 0 and the response serializer at 1.
    ''' </summary>
    Private htSerializers As New Dictionary(Of MethodInfo, XmlSerializer())

    Public Sub New(ByVal objServices As ServiceHandlers)
        Me.objServices = objServices
        For Each objType As Type In GetType(EvriFen.SPCommonClass).Assembly.GetTypes()
            If objType.IsSubclassOf(GetType(SoapHttpClientProtocol)) Then
                For Each objMethod As MethodInfo In objType.GetMethods(BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
                    Dim objAttr As SoapDocumentMethodAttribute = Attribute.GetCustomAttribute(objMethod, GetType(SoapDocumentMethodAttribute))
                    If Not objAttr Is Nothing Then
                        If Not htContracts.ContainsKey(objAttr.Action) Then htContracts(objAttr.Action) = New List(Of MethodInfo)
                        htContracts(objAttr.Action).Add(objMethod)
                    End If
                Next
            End If
        Next
    End Sub

    Public ReadOnly Property Services() As ServiceHandlers
        Get
            Return objServices
        End Get
    End Property

    ''' <summary>
    ''' Listens on http://localhost:intPort/ only; requests are answered on pool threads.
    ''' </summary>
    Public Sub Start(ByVal intPort As Integer)
        objListener = New HttpListener()
        objListener.Prefixes.Add("http://localhost:" & intPort & "/")
        objListener.Start()
        Dim objThread As New Thread(AddressOf Listen)
        objThread.IsBackground = True
        objThread.Start()
    End Sub

    Public Sub [Stop]()
        objListener.Close()
    End Sub

    Private Sub Listen()
        Do While objListener.IsListening
            Dim objContext As HttpListenerContext
            Try
                objContext = objListener.GetContext()
            Catch ex As Exception
                ' The listener was closed.
                Exit Do
            End Try
            ThreadPool.QueueUserWorkItem(AddressOf Answer, objContext)
        Loop
    End Sub

    Private Sub Answer(ByVal objState As Object)
        Dim objContext As HttpListenerContext = DirectCast(objState, HttpListenerContext)
        Dim strAction As String = (objContext.Request.Headers("SOAPAction") & "").Trim(""""c)
        Try
            Dim objMethod As MethodInfo = FindContract(strAction, objContext.Request.Url.AbsolutePath)
            If objMethod Is Nothing Then
                WriteFault(objContext, "soap:Client", "Server did not recognize the value of HTTP Header SOAPAction: " & strAction & ".")
                Return
            End If
            Dim arrSerializers() As XmlSerializer = GetSerializers(objMethod)
            Dim arrArgs() As Object = ReadRequest(objContext.Request.InputStream, arrSerializers(0))
            Dim objResult As Object = objServices.Invoke(objMethod, arrArgs)
            Dim lstValues As New List(Of Object)
            If Not objMethod.ReturnType Is GetType(Void) Then lstValues.Add(objResult)
            Dim arrParams() As ParameterInfo = objMethod.GetParameters()
            For i As Integer = 0 To arrParams.Length - 1
                If arrParams(i).ParameterType.IsByRef Then lstValues.Add(arrArgs(i))
            Next
            WriteEnvelope(objContext, 200, Sub(objWriter As XmlWriter) arrSerializers(1).Serialize(objWriter, lstValues.ToArray()))
        Catch ex As Exception
            If TypeOf ex Is TargetInvocationException AndAlso Not ex.InnerException Is Nothing Then ex = ex.InnerException
            WriteFault(objContext, "soap:Server", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Where proxies share an action, the one named like the .asmx file in the path is taken.
    ''' </summary>
    Private Function FindContract(ByVal strAction As String, ByVal strPath As String) As MethodInfo
        If Not htContracts.ContainsKey(strAction) Then Return Nothing
        Dim lstMethods As List(Of MethodInfo) = htContracts(strAction)
        Dim strService As String = Path.GetFileNameWithoutExtension(strPath)
        For Each objMethod As MethodInfo In lstMethods
            If String.Equals(objMethod.DeclaringType.Name, strService, StringComparison.OrdinalIgnoreCase) Then Return objMethod
        Next
        ' When the path names none of the proxies that declare the action, the first one found
        ' still answers, whereas an .asmx service answers only the actions of the service at its
        ' own URL.
        Return lstMethods(0)
    End Function

    ''' <summary>
    ''' Maps the proxy method as the client protocol does: the request element holds the parameters, the
    ''' response element the return value (MethodResult) and then the ByRef parameters.
    ''' </summary>
    Private Function GetSerializers(ByVal objMethod As MethodInfo) As XmlSerializer()
        SyncLock htSerializers
            If htSerializers.ContainsKey(objMethod) Then Return htSerializers(objMethod)
            Dim objAttr As SoapDocumentMethodAttribute = Attribute.GetCustomAttribute(objMethod, GetType(SoapDocumentMethodAttribute))
            Dim strNamespace As String = "http://tempuri.org/"
            Dim objBinding As WebServiceBindingAttribute = Attribute.GetCustomAttribute(objMethod.DeclaringType, GetType(WebServiceBindingAttribute))
            If Not objBinding Is Nothing AndAlso objBinding.Namespace <> "" Then strNamespace = objBinding.Namespace
            Dim lstIn As New List(Of XmlReflectionMember)
            Dim lstOut As New List(Of XmlReflectionMember)
            If Not objMethod.ReturnType Is GetType(Void) Then
                lstOut.Add(NewMember(objMethod.Name & "Result", objMethod.ReturnType, objMethod.ReturnTypeCustomAttributes))
            End If
            For Each objParam As ParameterInfo In objMethod.GetParameters()
                If Not (objParam.IsOut AndAlso Not objParam.IsIn) Then lstIn.Add(NewMember(objParam.Name, objParam.ParameterType, objParam))
                If objParam.ParameterType.IsByRef Then lstOut.Add(NewMember(objParam.Name, objParam.ParameterType, objParam))
            Next
            Dim blnWrapped As Boolean = objAttr.ParameterStyle <> SoapParameterStyle.Bare
            Dim objImporter As New XmlReflectionImporter()
            Dim objIn As XmlMembersMapping = objImporter.ImportMembersMapping(IIf(objAttr.RequestElementName = "", objMethod.Name, objAttr.RequestElementName), _
                IIf(objAttr.RequestNamespace = "", strNamespace, objAttr.RequestNamespace), lstIn.ToArray(), blnWrapped)
            Dim objOut As XmlMembersMapping = objImporter.ImportMembersMapping(IIf(objAttr.ResponseElementName = "", objMethod.Name & "Response", objAttr.ResponseElementName), _
                IIf(objAttr.ResponseNamespace = "", strNamespace, objAttr.ResponseNamespace), lstOut.ToArray(), blnWrapped)
            Dim arrSerializers() As XmlSerializer = XmlSerializer.FromMappings(New XmlMapping() {objIn, objOut})
            htSerializers(objMethod) = arrSerializers
            Return arrSerializers
        End SyncLock
    End Function

    Private Function NewMember(ByVal strName As String, ByVal objType As Type, ByVal objProvider As ICustomAttributeProvider) As XmlReflectionMember
        Dim objMember As New XmlReflectionMember()
        objMember.MemberName = strName
        objMember.MemberType = IIf(objType.IsByRef, objType.GetElementType(), objType)
        objMember.XmlAttributes = New XmlAttributes(objProvider)
        Return objMember
    End Function

    Private Function ReadRequest(ByVal objStream As Stream, ByVal objSerializer As XmlSerializer) As Object()
        Dim objSettings As New XmlReaderSettings()
        objSettings.IgnoreWhitespace = True
        Using objReader As XmlReader = XmlReader.Create(objStream, objSettings)
            objReader.MoveToContent()
            ' Any soap:Header ahead of the body is skipped unread, whereas an .asmx service binds
            ' headers to its SoapHeader members and faults on a mustUnderstand header it does not
            ' know.
            If Not objReader.ReadToDescendant("Body", SoapNamespace) Then Throw New InvalidDataException("The request holds no SOAP body.")
            objReader.ReadStartElement()
            objReader.MoveToContent()
            Return DirectCast(objSerializer.Deserialize(objReader), Object())
        End Using
    End Function

    Private Sub WriteFault(ByVal objContext As HttpListenerContext, ByVal strCode As String, ByVal strMessage As String)
        WriteEnvelope(objContext, 500, Sub(objWriter As XmlWriter)
                                           objWriter.WriteStartElement("Fault", SoapNamespace)
                                           objWriter.WriteElementString("faultcode", strCode)
                                           objWriter.WriteElementString("faultstring", strMessage)
                                           ' A fault without detail reads on the client as a header fault.
                                           objWriter.WriteElementString("detail", "")
                                           objWriter.WriteEndElement()
                                       End Sub)
    End Sub

    Private Sub WriteEnvelope(ByVal objContext As HttpListenerContext, ByVal intStatus As Integer, ByVal objWriteBody As Action(Of XmlWriter))
        Dim objBuffer As New MemoryStream()
        Dim objSettings As New XmlWriterSettings()
        objSettings.Encoding = New System.Text.UTF8Encoding(False)
        Using objWriter As XmlWriter = XmlWriter.Create(objBuffer, objSettings)
            objWriter.WriteStartDocument()
            objWriter.WriteStartElement("soap", "Envelope", SoapNamespace)
            objWriter.WriteAttributeString("xmlns", "xsi", Nothing, "http://www.w3.org/2001/XMLSchema-instance")
            objWriter.WriteAttributeString("xmlns", "xsd", Nothing, "http://www.w3.org/2001/XMLSchema")
            objWriter.WriteStartElement("Body", SoapNamespace)
            objWriteBody(objWriter)
            objWriter.WriteEndElement()
            objWriter.WriteEndElement()
            objWriter.WriteEndDocument()
        End Using
        Dim arrBytes() As Byte = objBuffer.ToArray()
        objContext.Response.StatusCode = intStatus
        objContext.Response.ContentType = "text/xml; charset=utf-8"
        objContext.Response.ContentLength64 = arrBytes.Length
        objContext.Response.OutputStream.Write(arrBytes, 0, arrBytes.Length)
        objContext.Response.Close()
    End Sub
End Class
