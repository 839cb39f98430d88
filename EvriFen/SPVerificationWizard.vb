' Gives the client one method per remote operation of the verification wizard, plus one image
' operation on a second service. A typical call creates a proxy and passes it to
' InitializeWebService, which sets its Url from GetPathURL and hands it to SetCookieToWebService.
' It then invokes the matching web method and either returns the raw result or turns the byte
' reply into a checker, DataSet or image through a fresh DORLEVIKMarshalling instance. The
' inherited spwscookie container is the state these calls share; it is created on first use and
' can be replaced through SetCookie, so every proxy configured afterwards carries the same
' cookies. Inside the helpers the proxies are typed as Object, so their member access there is
' bound at run time.
Imports System.Data.SqlClient
Imports System
Imports System.Net
Imports System.Web.Services


''' <summary>
''' Client wrapper for the VerificationWizard and RENVIVANService web services. Each public method
''' makes its own proxy, points it at the service URL, attaches the shared cookie container,
''' makes one call and, where the service sends bytes, unpacks them into a checker, DataSet or
''' image. Exceptions reach the caller, except in GetCurrentEngagementStatus.
''' </summary>
Public Class SPVerificationWizard
    Inherits SPCommonClass

    'Global variable on SessionId(guid)
    Private strguid As String

    ''' <summary>
    ''' Returns the service's integer for the engagement unchanged. The parameter strGuid hides the
    ''' strguid field because VB names ignore case, so the value sent is the argument and not the
    ''' Guid property.
    ''' </summary>
    Public Function CheckSteps(ByVal strGuid As String, ByVal intEngId As Integer) As Integer
        Dim objWS As New EvriFen.VerificationWizard.VerificationWizard
        Try
            ' InitializeWebService hands back the same proxy typed as Object, so DirectCast only
            ' restores the static type; it would throw InvalidCastException only if the types did
            ' not match.
            objWS = DirectCast(InitializeWebService(objWS, "VerificationWizard.asmx"), VerificationWizard.VerificationWizard)

            Return objWS.CheckSteps(strGuid, intEngId)
        Catch ex As Exception
            ' The caught exception goes to the caller as it is, and the Finally block still runs
            ' while it propagates.
            Throw ex
        Finally
            ' Dispose runs on both the success path and the failure path, after the Return value
            ' has already been computed.
            objWS.Dispose()
        End Try


    End Function
    ''' <summary>
    ''' Fetches the engagement's checker as a byte package and unpacks it locally. The result is
    ''' returned after Finally, so the proxy is already disposed when the caller receives the
    ''' checker.
    ''' </summary>
    Public Function GetData(ByVal strSessionID As String, ByVal intEngId As Integer) As PVPLibrary.Class1040ScanChecker
        Dim Obj1040packgebyte As Byte()
        Dim object1040Checker As PVPLibrary.Class1040ScanChecker
        ' A new marshalling object is made for each call and dropped in Finally, so nothing about
        ' it carries over from one call to the next.
        Dim objspMarshalling As New DORLEVIKMarshalling
        Dim objWs As New EvriFen.VerificationWizard.VerificationWizard
        Try
            objWs = DirectCast(InitializeWebService(objWs, "VerificationWizard.asmx"), VerificationWizard.VerificationWizard)
            Obj1040packgebyte = objWs.GetData(strSessionID, intEngId)
            object1040Checker = objspMarshalling.UnpackByte_Checker(Obj1040packgebyte)

        Catch ex As Exception
            Throw ex
        Finally
            objspMarshalling = Nothing
            objWs.Dispose()
        End Try
        ' This line is reached only when the Try finished normally, because every failure is
        ' rethrown, so object1040Checker is always assigned here.
        Return object1040Checker
    End Function
    ''' <summary>
    ''' Round-trips a checker: it is packed to bytes, sent with the session id, and the reply is
    ''' unpacked. The checker returned is built from the reply bytes, so callers should use it
    ''' rather than the objChecker they passed in.
    ''' </summary>
    Public Function UpdateVerifiedItem(ByVal strSessionID As String, ByVal objChecker As PVPLibrary.Class1040ScanChecker) As PVPLibrary.Class1040ScanChecker
        Dim strByte As Byte()
        Dim objSPMarshalling As New DORLEVIKMarshalling
        Dim objWS As New EvriFen.VerificationWizard.VerificationWizard
        Try
            objWS = DirectCast(InitializeWebService(objWS, "VerificationWizard.asmx"), VerificationWizard.VerificationWizard)
            ' Packing runs before the service call, so a checker that cannot be packed fails
            ' before any request leaves the client.
            strByte = objWS.UpdateVerifiedItem(strSessionID, objSPMarshalling.PackByte_Checker(objChecker))
            Return objSPMarshalling.UnpackByte_Checker(strByte)

        Catch ex As Exception
            Throw ex
        Finally
            objSPMarshalling = Nothing
            objWS.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Same pack, send and unpack round trip as UpdateVerifiedItem, aimed at the
    ''' UpdateCorrectedItem operation, with the proxy disposed in Finally.
    ''' </summary>
    Public Function UpdateCorrectedItem(ByVal strSessionID As String, ByVal objChecker As PVPLibrary.Class1040ScanChecker) As PVPLibrary.Class1040ScanChecker
        Dim strByte As Byte()
        Dim objSPMarshalling As New DORLEVIKMarshalling
        Dim objWS As New EvriFen.VerificationWizard.VerificationWizard
        Try
            objWS = DirectCast(InitializeWebService(objWS, "VerificationWizard.asmx"), VerificationWizard.VerificationWizard)
            strByte = objWS.UpdateCorrectedItem(strSessionID, objSPMarshalling.PackByte_Checker(objChecker))
            Return objSPMarshalling.UnpackByte_Checker(strByte)

        Catch ex As Exception
            Throw ex
        Finally
            objSPMarshalling = Nothing
            objWS.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Same round trip as UpdateVerifiedItem, sent to the parent association operation; the result
    ''' comes from the reply and not from the argument.
    ''' </summary>
    Public Function UpdateParentAssociationItem(ByVal strSessionID As String, ByVal objChecker As PVPLibrary.Class1040ScanChecker) As PVPLibrary.Class1040ScanChecker
        Dim strByte As Byte()
        Dim objSPMarshalling As New DORLEVIKMarshalling
        Dim objWS As New EvriFen.VerificationWizard.VerificationWizard
        Try
            objWS = DirectCast(InitializeWebService(objWS, "VerificationWizard.asmx"), VerificationWizard.VerificationWizard)
            strByte = objWS.UpdateParentAssociationItem(strSessionID, objSPMarshalling.PackByte_Checker(objChecker))
            Return objSPMarshalling.UnpackByte_Checker(strByte)

        Catch ex As Exception
            Throw ex
        Finally
            objSPMarshalling = Nothing
            objWS.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Same round trip as UpdateParentAssociationItem, sent to the tax parent association operation
    ''' instead.
    ''' </summary>
    Public Function UpdateTaxParentAssociationItem(ByVal strSessionID As String, ByVal objChecker As PVPLibrary.Class1040ScanChecker) As PVPLibrary.Class1040ScanChecker
        Dim strByte As Byte()
        Dim objSPMarshalling As New DORLEVIKMarshalling
        Dim objWS As New EvriFen.VerificationWizard.VerificationWizard
        Try
            objWS = DirectCast(InitializeWebService(objWS, "VerificationWizard.asmx"), VerificationWizard.VerificationWizard)
            strByte = objWS.UpdateTaxParentAssociationItem(strSessionID, objSPMarshalling.PackByte_Checker(objChecker))
            Return objSPMarshalling.UnpackByte_Checker(strByte)

        Catch ex As Exception
            Throw ex
        Finally
            objSPMarshalling = Nothing
            objWS.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Same pack, send and unpack round trip, sent to the proforma association operation.
    ''' </summary>
    Public Function UpdateProformaAssociationItem(ByVal strSessionID As String, ByVal objChecker As PVPLibrary.Class1040ScanChecker) As PVPLibrary.Class1040ScanChecker
        Dim strByte As Byte()
        Dim objSPMarshalling As New DORLEVIKMarshalling
        Dim objWS As New EvriFen.VerificationWizard.VerificationWizard
        Try
            objWS = DirectCast(InitializeWebService(objWS, "VerificationWizard.asmx"), VerificationWizard.VerificationWizard)
            strByte = objWS.UpdateProformaAssociationItem(strSessionID, objSPMarshalling.PackByte_Checker(objChecker))
            Return objSPMarshalling.UnpackByte_Checker(strByte)

        Catch ex As Exception
            Throw ex
        Finally
            objSPMarshalling = Nothing
            objWS.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Same round trip, sent to the superceded item operation, with the reply unpacked into a new
    ''' checker value for the caller.
    ''' </summary>
    Public Function UpdateSupercededItem(ByVal strSessionID As String, ByVal objChecker As PVPLibrary.Class1040ScanChecker) As PVPLibrary.Class1040ScanChecker
        Dim strByte As Byte()
        Dim objSPMarshalling As New DORLEVIKMarshalling
        Dim objWS As New EvriFen.VerificationWizard.VerificationWizard
        Try
            objWS = DirectCast(InitializeWebService(objWS, "VerificationWizard.asmx"), VerificationWizard.VerificationWizard)
            strByte = objWS.UpdateSupercededItem(strSessionID, objSPMarshalling.PackByte_Checker(objChecker))
            Return objSPMarshalling.UnpackByte_Checker(strByte)

        Catch ex As Exception
            Throw ex
        Finally
            objSPMarshalling = Nothing
            objWS.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Same round trip, sent to the duplicate item operation; a packing or unpacking failure is
    ''' rethrown like a service failure.
    ''' </summary>
    Public Function UpdateDuplicateItem(ByVal strSessionID As String, ByVal objChecker As PVPLibrary.Class1040ScanChecker) As PVPLibrary.Class1040ScanChecker
        Dim strByte As Byte()
        Dim objSPMarshalling As New DORLEVIKMarshalling
        Dim objWS As New EvriFen.VerificationWizard.VerificationWizard
        Try
            objWS = DirectCast(InitializeWebService(objWS, "VerificationWizard.asmx"), VerificationWizard.VerificationWizard)
            strByte = objWS.UpdateDuplicateItem(strSessionID, objSPMarshalling.PackByte_Checker(objChecker))
            Return objSPMarshalling.UnpackByte_Checker(strByte)

        Catch ex As Exception
            Throw ex
        Finally
            objSPMarshalling = Nothing
            objWS.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Passes the four identifiers straight through and unpacks the byte reply into a DataSet.
    ''' </summary>
    Public Function GetPrimaryFaxFormFields(ByVal strGuid As String, ByVal intFaxFormID As Integer, ByVal intEngFaxFormID As Integer, ByVal intEngagementID As Integer) As DataSet
        Dim objWS As New EvriFen.VerificationWizard.VerificationWizard
        Dim objSPMarshalling As New DORLEVIKMarshalling
        Try
            objWS = DirectCast(InitializeWebService(objWS, "VerificationWizard.asmx"), VerificationWizard.VerificationWizard)

            Return objSPMarshalling.UnpackByte_Dataset(objWS.GetPrimaryFaxFormFields(strGuid, intFaxFormID, intEngFaxFormID, intEngagementID))
        Catch ex As Exception
            Throw ex
        Finally
            objSPMarshalling = Nothing
            ' The proxy is only released by dropping the local reference, not by calling Dispose
            ' as the checker methods do.
            objWS = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Works on any proxy that exposes Url, CookieContainer, Timeout and Credentials. Because the
    ''' parameter is Object, those members are resolved at run time, so a proxy lacking one fails
    ''' with MissingMemberException when the assignment runs rather than at compile time. The same
    ''' instance comes back for the caller to cast.
    ''' </summary>
    Private Function InitializeWebService(ByVal objWebservice As Object, ByVal strServiceName As String) As Object
        objWebservice.Url = GetPathURL(strServiceName)
        SetCookieToWebService(objWebservice)
        Return objWebservice
    End Function
    ''' <summary>
    ''' Creates spwscookie on first use and then gives each proxy that same container, so cookies
    ''' received on one call are sent on later calls, including calls through a different service
    ''' proxy.
    ''' </summary>
    Public Sub SetCookieToWebService(ByVal objWs As Object)
        If (spwscookie Is Nothing) Then
            spwscookie = New CookieContainer
            objWs.cookiecontainer = spwscookie
            ' A timeout of -1 is the infinite setting for web service proxies, so a slow call
            ' waits until the server answers or the connection fails.
            objWs.timeout = -1
            ' ResetVariable runs on both branches, once for each call to this method.
            ResetVariable()
        Else
            objWs.cookiecontainer = spwscookie
            objWs.timeout = -1
            ResetVariable()
        End If
        ' Default credentials are applied on both paths, so requests authenticate as the Windows
        ' identity the code is running under.
        objWs.Credentials = System.Net.CredentialCache.DefaultCredentials
    End Sub


    ''' <summary>
    ''' Any exception, whether from setup or from the call, is caught and dropped, so a failure
    ''' reaches the caller as Nothing, the default String value, rather than as an exception.
    ''' </summary>
    Public Function GetCurrentEngagementStatus(ByVal strGuid As String, ByVal intEngID As Integer) As String
        Dim objWS As New EvriFen.VerificationWizard.VerificationWizard
        Try
            objWS = DirectCast(InitializeWebService(objWS, "VerificationWizard.asmx"), VerificationWizard.VerificationWizard)

            ' SetCookieToWebService runs again here after InitializeWebService already ran it;
            ' this reassigns the same container and calls ResetVariable a second time.
            SetCookieToWebService(objWS)

            Dim struserid As String
            struserid = objWS.GetCurrentEngagementStatus(strGuid, intEngID)

            Return struserid

        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Configures the proxy inline with the same two steps that InitializeWebService performs, then
    ''' returns the service's message string as it is. The proxy is neither disposed nor cleared
    ''' afterwards.
    ''' </summary>
    Public Function UpdateEngFormEdit(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementFormID As Integer, ByVal strFormName As String, ByVal strData As String, ByVal intUserID As Integer) As String

        Try
            Dim obj As New EvriFen.VerificationWizard.VerificationWizard
            obj.Url = GetPathURL("VerificationWizard.asmx")
            SetCookieToWebService(obj)
            Dim strmessage As String
            strmessage = obj.UpdateEngFormEdit(strGuid, intEngagementID, intEngagementFormID, strFormName, strData, intUserID)
            Return strmessage
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Uses the same inline setup as UpdateEngFormEdit and returns the service's message string
    ''' unchanged.
    ''' </summary>
    Public Function DeleteEngForm(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementFormID As Integer) As String

        Try
            Dim obj As New EvriFen.VerificationWizard.VerificationWizard
            obj.Url = GetPathURL("VerificationWizard.asmx")
            SetCookieToWebService(obj)
            Dim strmessage As String
            strmessage = obj.DeleteEngForm(strGuid, intEngagementID, intEngagementFormID)
            Return strmessage
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Sends the engagement and form type ids and unpacks the byte reply into a DataSet.
    ''' </summary>
    Public Function GetTaxSoftwareForms(ByVal strGuid As String, ByVal intEngagementId As Integer, ByVal intFormTypeId As Integer) As DataSet
        Dim objWS As New EvriFen.VerificationWizard.VerificationWizard
        Dim objSPMarshalling As New DORLEVIKMarshalling
        Try
            objWS = DirectCast(InitializeWebService(objWS, "VerificationWizard.asmx"), VerificationWizard.VerificationWizard)

            Return objSPMarshalling.UnpackByte_Dataset(objWS.GetTaxSoftwareForms(strGuid, intEngagementId, intFormTypeId))
        Catch ex As Exception
            Throw ex
        Finally
            objSPMarshalling = Nothing
            objWS = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Forwards the parent form, form type and tax form ids and unpacks the reply into a DataSet.
    ''' </summary>
    Public Function GetEngFormAdd(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intParentFormID As Integer, ByVal intFormTypeID As Integer, ByVal intTaxFormID As Integer) As DataSet
        Dim objWS As New EvriFen.VerificationWizard.VerificationWizard
        Dim objSPMarshalling As New DORLEVIKMarshalling
        Try
            objWS = DirectCast(InitializeWebService(objWS, "VerificationWizard.asmx"), VerificationWizard.VerificationWizard)

            Return objSPMarshalling.UnpackByte_Dataset(objWS.GetEngFormAdd(strGuid, intEngagementID, intParentFormID, intFormTypeID, intTaxFormID))
        Catch ex As Exception
            Throw ex
        Finally
            objSPMarshalling = Nothing
            objWS = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Forwards all nineteen arguments in their declared order. The strArr parameters are plain
    ''' strings, so any list they carry must already be encoded the way the service reads it. Unlike
    ''' the Get methods, the DataSet comes straight from the proxy with no unpacking step.
    ''' </summary>
    Public Function UpdateEngFormAdd(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intParentFormID As Integer, ByVal intFormTypeID As Integer, ByVal intTaxFormID As Integer, ByVal intTaxSoftwareID As Integer, ByVal intUserID As Integer, ByVal intMaxTreeID As Integer, ByVal intParentTreeID As Integer, ByVal strFormIDentifierDesc As String, ByVal strFormIDentifierVal As String, ByVal strIdentifierFormFieldID As String, ByVal strIdenGroupFieldID As String, ByVal strIdenProformadDataID As String, ByVal strArrMandatoryFieldDesc As String, ByVal strArrMandatoryFieldVal As String, ByVal strArrMandatoryFormFieldID As String, ByVal strArrGroupFieldID As String, ByVal strArrMandatoryProformadDataID As String) As DataSet
        Try
            Dim obj As New EvriFen.VerificationWizard.VerificationWizard

            obj.Url = GetPathURL("VerificationWizard.asmx")
            SetCookieToWebService(obj)
            Return obj.UpdateEngFormAdd(strGuid, intEngagementID, intParentFormID, intFormTypeID, intTaxFormID, intTaxSoftwareID, intUserID, intMaxTreeID, intParentTreeID, strFormIDentifierDesc, strFormIDentifierVal, strIdentifierFormFieldID, strIdenGroupFieldID, strIdenProformadDataID, strArrMandatoryFieldDesc, strArrMandatoryFieldVal, strArrMandatoryFormFieldID, strArrGroupFieldID, strArrMandatoryProformadDataID)
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Fetches one engagement form for editing and unpacks the byte reply into a DataSet.
    ''' </summary>
    Public Function GetEngFormEdit(ByVal strGuid As String, ByVal intEngagementId As Integer, ByVal intEngagementFormId As Integer) As DataSet
        Dim objWS As New EvriFen.VerificationWizard.VerificationWizard
        Dim objSPMarshalling As New DORLEVIKMarshalling
        Try
            objWS = DirectCast(InitializeWebService(objWS, "VerificationWizard.asmx"), VerificationWizard.VerificationWizard)

            Return objSPMarshalling.UnpackByte_Dataset(objWS.GetEngFormEdit(strGuid, intEngagementId, intEngagementFormId))
        Catch ex As Exception
            Throw ex
        Finally
            objSPMarshalling = Nothing
            objWS = Nothing
        End Try
    End Function

    ''' <summary>
    ''' The service receives the literal "DTDropDown" ahead of strDropDown, so the caller controls
    ''' only the second of those two arguments. The DataSet is returned directly from the proxy
    ''' without unpacking.
    ''' </summary>
    Public Function PopulateDropDownData(ByVal strGuid As String, ByVal intTaxSoftwareId As Integer, ByVal intEngagementTypeId As Integer, ByVal intTaxYear As Integer, ByVal strDropDown As String) As DataSet
        Dim objWS As New EvriFen.VerificationWizard.VerificationWizard
        Try
            objWS = DirectCast(InitializeWebService(objWS, "VerificationWizard.asmx"), VerificationWizard.VerificationWizard)

            Return objWS.PopulateDropDownData(strGuid, intTaxSoftwareId, intEngagementTypeId, intTaxYear, "DTDropDown", strDropDown)
        Catch ex As Exception
            Throw ex
        Finally
            objWS = Nothing
        End Try
    End Function
    'To return the Duplicate Page
    Public Function GetDuplicateData(ByVal strSessionId As String, ByVal Engagementid As Integer) As PVPLibrary.Class1040ScanChecker

        Dim objWs As New EvriFen.VerificationWizard.VerificationWizard     'Web service object.
        Dim Obj1040packgebyte As Byte()                         'Byte array which acts as the return value of the web service call.

        Dim object1040Checker As PVPLibrary.Class1040ScanChecker
        Dim objspMarshalling As New DORLEVIKMarshalling             'This is the sp ws marshalling class which will be used to unpack the data send from the web service.
        Try
            objWs = DirectCast(InitializeWebService(objWs, "VerificationWizard.asmx"), VerificationWizard.VerificationWizard)
            ' Calls the same GetData operation, with the same arguments, that the GetData method
            ' uses, so both methods send an identical request. They differ only in that this one
            ' drops the proxy instead of disposing it.
            Obj1040packgebyte = objWs.GetData(strSessionId, Engagementid)
            object1040Checker = objspMarshalling.UnpackByte_Checker(Obj1040packgebyte) 'unpack the byte array.
        Catch ex As Exception
            Throw ex
        Finally
            objspMarshalling = Nothing
            objWs = Nothing
        End Try

        ' Always assigned here, since any failure in the Try is rethrown before this line.
        Return object1040Checker

    End Function

    ''' <summary>
    ''' Stores and returns strguid. The service methods in this class take their session id as an
    ''' argument instead of reading this property.
    ''' </summary>
    Public Property Guid() As String
        Get
            Return strguid
        End Get
        Set(ByVal Value As String)
            strguid = Value
        End Set
    End Property
    ''' <summary>
    ''' The argument is stored and returned; on the first call a new empty container stands in
    ''' for Nothing.
    ''' </summary>
    Function SetCookie(ByVal value As CookieContainer) As CookieContainer
        ' Both branches store the argument. They differ only while no container exists yet, when
        ' Nothing is replaced by a new container. Passing Nothing after a container exists clears
        ' it, so the next SetCookieToWebService creates a fresh, empty one and the earlier cookies
        ' are no longer sent.
        If (spwscookie Is Nothing) Then
            spwscookie = value
            If spwscookie Is Nothing Then spwscookie = New CookieContainer
            Return spwscookie
        Else
            spwscookie = value
            ' Returns the argument itself, which can be Nothing, matching what was just stored.
            Return value
        End If
    End Function
    ''' <summary>
    ''' Returns the service's state string unchanged. strState starts empty but is always
    ''' overwritten before the Return is reached, because any failure is rethrown instead.
    ''' </summary>
    Public Function GetResidentState(ByVal strGuid As String, ByVal intEngagementid As Integer) As String
        'Declare the Marshalling class
        Dim objMarshall As New DORLEVIKMarshalling

        Dim objWS As New EvriFen.VerificationWizard.VerificationWizard
        Dim strState As String = ""
        Try
            objWS = DirectCast(InitializeWebService(objWS, "VerificationWizard.asmx"), VerificationWizard.VerificationWizard)
            strState = objWS.GetResidentState(strGuid, intEngagementid)


            Return strState
        Catch ex As Exception
            Throw ex
        Finally
            objWS = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Runs the delete for the engagement and returns nothing; a failure shows up only as the
    ''' rethrown exception.
    ''' </summary>
    Public Sub DeleteTaxExemptData(ByVal SessionId As String, ByVal intEngNo As Integer)
        Dim objws As New EvriFen.VerificationWizard.VerificationWizard
        Dim object1040Marshall As New DORLEVIKMarshalling


        Try
            ' The cast spells the type in different letter case, which VB treats as the same type.
            objws = DirectCast(InitializeWebService(objws, "VerificationWizard.asmx"), Verificationwizard.verificationwizard)
            objws.DeleteTaxExemptData(SessionId, intEngNo)

        Catch ex As Exception
            Throw ex
        Finally
            object1040Marshall = Nothing
            objws = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Unlike most DataSet methods here, this reply is decoded with DecompressDataSet rather than
    ''' UnpackByte_Dataset, so this operation's reply must be in the form that decoder expects.
    ''' </summary>
    Public Function GetMuniBondMasterData(ByVal SessionId As String, ByVal intEngagementID As Integer) As DataSet
        'Declare the Marshalling class
        Dim object1040Marshall As New DORLEVIKMarshalling
        Dim objwb As New EvriFen.VerificationWizard.VerificationWizard
        Try
            objwb = DirectCast(InitializeWebService(objwb, "VerificationWizard.asmx"), Verificationwizard.verificationwizard)
            ' objWB and objwb are one variable, because VB identifiers ignore case.
            Return object1040Marshall.DecompressDataSet(objWB.GetMuniBondMasterData(SessionId, intEngagementID))

        Catch ex As Exception
            Throw ex
        Finally
            object1040Marshall = Nothing
            objwb = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Also decodes its reply with DecompressDataSet, like GetMuniBondMasterData, rather than with
    ''' UnpackByte_Dataset.
    ''' </summary>
    Public Function GetTaxExemptMuniCodes(ByVal SessionId As String, ByVal intEngagementID As Integer) As DataSet
        'Declare the Marshalling class
        Dim object1040Marshall As New DORLEVIKMarshalling
        Dim objwb As New EvriFen.VerificationWizard.VerificationWizard

        Try
            objwb = DirectCast(InitializeWebService(objwb, "VerificationWizard.asmx"), Verificationwizard.verificationwizard)

            Return object1040Marshall.DecompressDataSet(objWB.GetTaxExemptMuniCodes(SessionId, intEngagementID))

        Catch ex As Exception
            Throw ex
        Finally
            object1040Marshall = Nothing
            objwb = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Sends the engagement, tax software, engagement type and tax year, and returns the filing
    ''' status string exactly as the service gives it.
    ''' </summary>
    Public Function GetFilingStatus(ByVal strGuid As String, ByVal intEngagementid As Integer, ByVal intTaxSoftwareID As Integer, ByVal intEngTypeID As Integer, ByVal intTaxYear As Integer) As String
        'Declare the Marshalling class
        Dim objMarshall As New DORLEVIKMarshalling

        Dim objWS As New EvriFen.VerificationWizard.VerificationWizard
        Dim strFilingstatus As String = ""
        Try
            objWS = DirectCast(InitializeWebService(objWS, "VerificationWizard.asmx"), VerificationWizard.VerificationWizard)
            strFilingstatus = objWS.GetFilingStatus(strGuid, intEngagementid, intTaxSoftwareID, intEngTypeID, intTaxYear)


            Return strFilingstatus
        Catch ex As Exception
            Throw ex
        Finally
            objWS = Nothing
        End Try

    End Function
    ' For Updating diagnosis table for verification option
    Public Function UpdateVerificationOption(ByVal strSessionID As String, ByVal intEngagementID As Integer, ByVal StrDiagnostic As String) As String

        Try


            Dim objWS As New EvriFen.VerificationWizard.VerificationWizard
            objWS.Url = GetPathURL("VerificationWizard.asmx")
            SetCookieToWebService(objWS)
            ' The operation's result is not read and no Return statement runs, so callers receive
            ' Nothing; the call matters only for its effect on the server.
            objWS.UpdateVerificationOption(strSessionID, intEngagementID, StrDiagnostic)
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Fetches one engagement page as bytes, at the size chosen by blnIsThumbnail, and turns them
    ''' into an Image with UnpackByte_Image.
    ''' </summary>
    Public Function GetImage(ByVal strSessionID As String, ByVal intEngagementID As Integer, ByVal intEngagementPageID As Integer, ByVal blnIsThumbnail As Boolean) As Drawing.Image
        Dim objByte As Byte()                               'Byte array for the object to be returned from web service call.
        Dim objSPMarshalling As New DORLEVIKMarshalling
        Dim objWS As New EvriFen.RENVIVANService.RENVIVANService
        Try


            ' Images come from the RENVIVANService endpoint rather than VerificationWizard, but
            ' share the same cookie container and so the same session.
            objWS = DirectCast(InitializeWebService(objWS, "RENVIVANService.asmx"), RENVIVANService.RENVIVANService)
            objByte = objWS.GetImage(strSessionID, intEngagementID, intEngagementPageID, blnIsThumbnail)
            Return objSPMarshalling.UnpackByte_Image(objByte)


        Catch ex As Exception
            Throw ex
        Finally
            objSPMarshalling = Nothing
            objWS.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Unpacks the reply into ds inside the Try and returns it after Finally. Because errors are
    ''' rethrown, ds is always assigned when the Return is reached.
    ''' </summary>
    Public Function GetTaxFormFields_2011(ByVal strGuid As String, ByVal intEngagementID As Integer) As DataSet
        Dim objWS As New VerificationWizard.VerificationWizard
        Dim objspmarshaling As New DORLEVIKMarshalling

        Dim ds As DataSet
        Try
            objWS = DirectCast(InitializeWebService(objWS, "VerificationWizard.asmx"), VerificationWizard.VerificationWizard)
            ds = (objspmarshaling.UnpackByte_Dataset(objWS.GetTaxFormFields_2011(strGuid, intEngagementID)))

        Catch ex As Exception
            Throw ex
        Finally
            objspmarshaling = Nothing
            objWS = Nothing
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' Sends the engagement, engagement type, tax year and tax software ids, and returns the
    ''' unpacked DataSet after Finally has dropped the proxy.
    ''' </summary>
    Public Function GetAllCFAIdentifiers_2011(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementTypeID As Integer, ByVal intTaxYear As Integer, ByVal intTaxSoftware As Integer) As DataSet
        Dim objWS As New VerificationWizard.VerificationWizard
        Dim objspmarshaling As New DORLEVIKMarshalling
        Dim ds As DataSet
        Try
            objWS = DirectCast(InitializeWebService(objWS, "VerificationWizard.asmx"), VerificationWizard.VerificationWizard)
            ds = (objspmarshaling.UnpackByte_Dataset(objWS.GetAllCFAIdentifiers_2011(strGuid, intEngagementID, intEngagementTypeID, intTaxYear, intTaxSoftware)))

        Catch ex As Exception
            Throw ex
        Finally
            objspmarshaling = Nothing
            objWS = Nothing
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' Same shape as GetTaxFormFields_2011: the reply is unpacked into ds and returned after the
    ''' proxy is released.
    ''' </summary>
    Public Function GetAlreadyAssociatedForm_2011(ByVal strGuid As String, ByVal intEngagementID As Integer) As DataSet
        Dim objWS As New VerificationWizard.VerificationWizard
        Dim objspmarshaling As New DORLEVIKMarshalling

        Dim ds As DataSet
        Try
            objWS = DirectCast(InitializeWebService(objWS, "VerificationWizard.asmx"), VerificationWizard.VerificationWizard)
            ds = (objspmarshaling.UnpackByte_Dataset(objWS.GetAlreadyAssociatedForm_2011(strGuid, intEngagementID)))

        Catch ex As Exception
            Throw ex
        Finally
            objspmarshaling = Nothing
            objWS = Nothing
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' Packs the checker and returns the integer the service sends back unchanged; there is no
    ''' reply to unpack here.
    ''' </summary>
    Public Function AddUpdateNewForm_2011(ByVal strSessionID As String, ByVal objChecker As PVPLibrary.Class1040ScanChecker) As Integer
        Dim objSPMarshalling As New DORLEVIKMarshalling
        Dim objWS As New VerificationWizard.VerificationWizard
        Dim intEngFormID As Integer
        Try
            objWS = DirectCast(InitializeWebService(objWS, "VerificationWizard.asmx"), VerificationWizard.VerificationWizard)
            intEngFormID = objWS.AddUpdateNewForm_2011(strSessionID, objSPMarshalling.PackByte_Checker(objChecker))

            Return intEngFormID
        Catch ex As Exception

            Throw ex
        Finally
            objSPMarshalling = Nothing
            objWS.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Forwards all eleven identifiers in their declared order and unpacks the byte reply into a
    ''' DataSet.
    ''' </summary>
    Public Function GetPrimaryFaxFormFields_2011(ByVal strGuid As String, ByVal intFaxFormID As Integer, ByVal intEngFaxFormID As Integer, ByVal intEngTaxFormID As Integer, ByVal intEngagementID As Integer, ByVal intEngagementTypeID As Integer, ByVal intTaxYear As Integer, ByVal intTaxSoftwareID As Integer, ByVal IntEngParentFaxFormID As Integer, ByVal IntEngParentFormID As Integer, ByVal intEngTaxFormTypeID As Integer) As DataSet
        Dim objWS As New VerificationWizard.VerificationWizard
        Dim objSPMarshalling As New DORLEVIKMarshalling

        Dim ds As DataSet
        Try
            objWS = DirectCast(InitializeWebService(objWS, "VerificationWizard.asmx"), VerificationWizard.VerificationWizard)
            ds = (objSPMarshalling.UnpackByte_Dataset(objWS.GetPrimaryFaxFormFields_2011(strGuid, intFaxFormID, intEngFaxFormID, intEngTaxFormID, intEngagementID, intEngagementTypeID, intTaxYear, intTaxSoftwareID, IntEngParentFaxFormID, IntEngParentFormID, intEngTaxFormTypeID)))

        Catch ex As Exception
            Throw ex
        Finally
            objSPMarshalling = Nothing
            objWS = Nothing
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' Same round trip as UpdateParentAssociationItem, with BlnSkipWizard sent as an extra
    ''' argument; the checker returned is unpacked from the reply.
    ''' </summary>
    Public Function UpdateParentAssociationItem_2011(ByVal strSessionID As String, ByVal objChecker As PVPLibrary.Class1040ScanChecker, ByVal BlnSkipWizard As Boolean) As PVPLibrary.Class1040ScanChecker
        Dim strByte As Byte()
        Dim objSPMarshalling As New DORLEVIKMarshalling
        Dim objWS As New VerificationWizard.VerificationWizard
        Try
            objWS = DirectCast(InitializeWebService(objWS, "VerificationWizard.asmx"), VerificationWizard.VerificationWizard)
            strByte = objWS.UpdateParentAssociationItem_2011(strSessionID, objSPMarshalling.PackByte_Checker(objChecker), BlnSkipWizard)
            Return objSPMarshalling.UnpackByte_Checker(strByte)

        Catch ex As Exception
            Throw ex
        Finally
            objSPMarshalling = Nothing
            objWS.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Sends the engagement id and returns the unpacked DataSet once the proxy reference has been
    ''' dropped.
    ''' </summary>
    Public Function GetSelfParentFaxForm_2011(ByVal strGuid As String, ByVal intEngagementID As Integer) As DataSet
        Dim objWS As New VerificationWizard.VerificationWizard
        Dim objspmarshaling As New DORLEVIKMarshalling

        Dim ds As DataSet
        Try
            objWS = DirectCast(InitializeWebService(objWS, "VerificationWizard.asmx"), VerificationWizard.VerificationWizard)
            ds = (objspmarshaling.UnpackByte_Dataset(objWS.GetSelfParentFaxForm_2011(strGuid, intEngagementID)))

        Catch ex As Exception
            Throw ex
        Finally
            objspmarshaling = Nothing
            objWS = Nothing
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' Sends the form, its type code and the target form id, and unpacks the byte reply into a
    ''' DataSet; the proxy is disposed in Finally.
    ''' </summary>
    Public Function EvaluateUnAssociatedMapping(ByVal strSessionID As String, ByVal intEngagementID As Integer, ByVal intEngagementFormID As Integer, ByVal strFormTypeDWPCode As String, ByVal intMoveToFormID As Integer) As DataSet
        Dim objSPMarshalling As New DORLEVIKMarshalling
        Dim objWS As New EvriFen.VerificationWizard.VerificationWizard
        Try
            objWS = DirectCast(InitializeWebService(objWS, "VerificationWizard.asmx"), VerificationWizard.VerificationWizard)
            Return objSPMarshalling.UnpackByte_Dataset(objWS.EvaluateUnAssociatedMapping(strSessionID, intEngagementID, intEngagementFormID, strFormTypeDWPCode, intMoveToFormID))

        Catch ex As Exception
            Throw ex
        Finally
            objSPMarshalling = Nothing
            objWS.Dispose()
        End Try
    End Function
End Class
