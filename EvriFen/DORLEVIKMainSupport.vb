' Wraps calls to several SOAP proxy types so the rest of the program can read and save engagement
' data through ordinary method calls. Each method that calls a service builds its proxy on the
' spot, sets the URL and passes the proxy to SetCookieToWebService. That method gives every proxy
' one cookie container, an unlimited timeout and the running account's credentials, so cookies
' from one reply go out with later requests. Set the Guid property before calling any method that
' sends it. Replies arrive as plain values, as a packed WSReturn envelope, or as a compressed
' DataSet, Engagement or ArrayList, and each must be read with the matching DORLEVIKMarshalling
' call. Failures are rethrown, reported through ShowErrorLogForm with ErrorOccured set, or turned
' into a default return value.
Imports PVPLibrary
''' <summary>
''' Client wrapper for the SP web services. Each method builds a new proxy, points it at GetPathURL
''' for the .asmx name and attaches the shared cookie through SetCookieToWebService. Most methods
''' send Guid as the session key. Many replies are byte arrays read through DORLEVIKMarshalling.
''' </summary>
Public Class DORLEVIKMainSupport
    Inherits SPCommonClass

    ''' <summary>
    ''' Backing field for Guid. It holds the session key that most methods send ahead of their other
    ''' arguments, and it stays Nothing until the property is set.
    ''' </summary>
    Private strguid As String

    ''' <summary>
    ''' Plain get and set with no checks. Each request reads the value at the moment it is sent, so
    ''' a new value takes effect on the next call without rebuilding anything.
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
    ''' Checks the session using the engagement, domain, user and service-center values carried on
    ''' objEng rather than this object's own properties. If building the proxy or the call throws,
    ''' the message goes to Debug output and the function reaches its end without a Return, so the
    ''' caller gets False instead of an exception.
    ''' </summary>
    Public Function CheckAuthentication(ByVal enumType As SPErrorObject.TypeofError, ByVal objEng As Engagement) As Boolean
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            Dim strServiceCenter As String
            ' The service-center state is sent as text, not as a Boolean. An empty
            ' FromServiceCenter gives "False" and any other value, for example "Y", gives "True".
            If objEng.FromServiceCenter = "" Then
                strServiceCenter = "False"
            Else : strServiceCenter = "True"
            End If
            Return wsSPService.CheckAuthentication(Guid, objEng.ID, objEng.DomainID, strServiceCenter, objEng.UserID)
        Catch ex As Exception
            Debug.WriteLine(ex.Message)
        Finally
            wsSPService = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same check, using this object's own EngagementID, DomainID, FromServicecenter and UserID.
    ''' GetTaxSoftwareForms, GetData, GetParentAttachmentCode and GetEngFormNonRefFields call this
    ''' overload after an error reply when Retry is set. An exception is written to Debug output and
    ''' the result is False.
    ''' </summary>
    Public Function CheckAuthentication(ByVal enumType As SPErrorObject.TypeofError) As Boolean
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            Dim strServiceCenter As String
            If FromServicecenter = "" Then
                strServiceCenter = "False"
            Else : strServiceCenter = "True"
            End If
            Return wsSPService.CheckAuthentication(Guid, EngagementID, DomainID, FromServicecenter, UserID)
        Catch ex As Exception
            Debug.WriteLine(ex.Message)
        Finally
            wsSPService = Nothing
        End Try
    End Function

#Region "COB Functions"

    ''' <summary>
    ''' Geting the rating data for given engagement
    ''' </summary>
    ''' <param name="intEngagementID">Which engagement to proceed</param>
    Public Function GetRatingData(ByVal intEngagementID As Integer) As String
        ' Returns the service's string unchanged. Any failure in proxy setup or in the call is
        ' rethrown to the caller.
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            Return wsSPService.GetRatingData(Guid, intEngagementID)
        Catch ex As Exception
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Saving the rating percentage
    ''' </summary>
    ''' <returns>saving success or failure</returns>
    Public Function SaveRatingData(ByVal intEngagementID As Integer, ByVal intFormsNotCaptured As Integer, ByVal intFieldsNotCaptured As Integer, ByVal intFieldsNotVerified As Integer) As Boolean
        ' The three counts are sent after the session key and the engagement in the order
        ' declared. The Boolean result comes straight from the service.
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            Return wsSPService.SaveRatingData(Guid, intEngagementID, intFormsNotCaptured, intFieldsNotCaptured, intFieldsNotVerified)
        Catch ex As Exception
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Saving the rating
    ''' </summary>
    Public Function SaveRating(ByVal intEngagementID As Integer, ByVal strUserComments As String, ByVal intRating As Integer, ByVal blnServicecenter As Boolean) As Boolean
        ' blnServicecenter is sent as a real Boolean here, unlike CheckAuthentication, which sends
        ' the service-center state as the text True or False.
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            Return wsSPService.SaveRating(Guid, intEngagementID, strUserComments, intRating, blnServicecenter)
        Catch ex As Exception
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Replaces the itemised rating rows for the session given in strGuid, which is used instead of
    ''' the Guid property. All items go through one proxy, one request per item, in list order.
    ''' </summary>
    Public Function SaveItemisedRatingData(ByVal strGuid As String, ByVal arlItems As ArrayList) As Boolean
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Dim strItem As String = ""
        ' Starts at False, so an empty list never enters the loop, sends nothing and reports
        ' False.
        SaveItemisedRatingData = False
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            For intCounter As Integer = 0 To arlItems.Count - 1
                ' Each element goes through CStr, so the list may hold any value convertible to
                ' String. An element that cannot be converted raises InvalidCastException, which
                ' the Catch rethrows.
                strItem = CStr(arlItems(intCounter))
                ' Only the first pass sends DeleteRatingItemisedData, and it carries the first
                ' item's text, so the clearing request happens once, before any save.
                If intCounter = 0 Then
                    wsSPService.DeleteRatingItemisedData(strGuid, strItem)
                End If
                SaveItemisedRatingData = wsSPService.SaveItemisedRatingData(strGuid, strItem)
                ' The loop stops at the first save that returns False. Example: items A, B and C
                ' with B failing sends delete(A), save(A), save(B) and returns False. C is never
                ' sent.
                If Not SaveItemisedRatingData Then
                    Return SaveItemisedRatingData
                End If
            Next
        Catch ex As Exception
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function

#End Region

    Public Function GetUltraZpxValue(ByVal intEngId As Long, ByVal strGuid As String) As Integer
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            ' This call and the Ultra, DRABEVO, porting and lock calls below send the engagement ID
            ' before the session key, which is the reverse of most calls in this class.
            Return wsSPService.GetUltraZpxValue(intEngId, strGuid)
        Catch ex As Exception
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Takes the same argument order as GetUltraZpxValue and uses the caller's strGuid. The String
    ''' reply is returned as given.
    ''' </summary>
    Public Function GetUltraClient(ByVal intEngId As Long, ByVal strGuid As String) As String
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            Return wsSPService.GetUltraClient(intEngId, strGuid)
        Catch ex As Exception
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function

    ''' <summary>
    ''' The reply is a String, not a Boolean, so callers must compare its text.
    ''' </summary>
    Public Function IsDRABEVODomain(ByVal intEngId As Long, ByVal strGuid As String) As String
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            ' The starting "N" is always overwritten by the reply, and a failed call rethrows, so
            ' this method never returns that starting value.
            Dim blnDRABEVO As String = "N"
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            blnDRABEVO = wsSPService.IsDRABEVODomain(intEngId, strGuid)
            Return blnDRABEVO
        Catch ex As Exception
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function

    ''' <summary>
    ''' The Integer reply is returned unchanged. What each value means is decided by the service.
    ''' </summary>
    Public Function IsPortingdone(ByVal intEngId As Long, ByVal strGuid As String) As Integer
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            Return wsSPService.IsPortingdone(intEngId, strGuid)
        Catch ex As Exception
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function


    ''' <summary>
    ''' The argument order is engagement, then user, then the caller's session key. The String reply
    ''' is returned as given.
    ''' </summary>
    Public Function CheckLockedBy(ByVal intEngId As Long, ByVal UserId As Integer, ByVal strGuid As String) As String
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            Return wsSPService.CheckLockedBy(intEngId, UserId, strGuid)
        Catch ex As Exception
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Sends only the engagement and the caller's session key. No user id is passed here, unlike
    ''' CheckLockedBy.
    ''' </summary>
    Public Function SaveLockedBy(ByVal intEngId As Long, ByVal strGuid As String) As Boolean
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            Return wsSPService.SaveLockedBy(intEngId, strGuid)
        Catch ex As Exception
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function

    ''' <summary>
    ''' There is no Try block, so proxy or call failures reach the caller directly. Row and column
    ''' go as text, and the Integer reply is returned unchanged.
    ''' </summary>
    Public Function SaveVariance2007(ByVal EngagementID As Integer, ByVal SheetName As String, ByVal row As String, ByVal col As String, ByVal value As String, ByVal FormInstanceID As Integer, ByVal CurrentRange As String) As Integer
        Dim wsSPService As New EvriFen.development.SPDatabaseService
        wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
        SetCookieToWebService(wsSPService)
        Return wsSPService.SaveVariance2007(Guid, EngagementID, SheetName, row, col, value, FormInstanceID, CurrentRange)
    End Function

    ''' <summary>
    ''' The variance is identified by Varianceid. Engagement, sheet, cell and range are also sent,
    ''' in the order the service expects after the session key. Failures propagate because there is
    ''' no Try.
    ''' </summary>
    Public Function DeleteVariance2007(ByVal Varianceid As Integer, ByVal EngagementID As Integer, ByVal SheetName As String, ByVal row As String, ByVal col As String, ByVal currentrange As String) As Integer
        Dim wsSPService As New EvriFen.development.SPDatabaseService
        wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
        SetCookieToWebService(wsSPService)
        Return wsSPService.DeleteVariance2007(Guid, Varianceid, EngagementID, SheetName, row, col, currentrange)
    End Function

    ''' <summary>
    ''' Sends a whole table of variances in one request. It returns the server's WSReturn rather
    ''' than a DataSet, so callers must read its error fields and payload themselves.
    ''' </summary>
    Public Function SaveBatchVariance2007(ByVal dt As DataTable, ByVal intEngId As Integer) As WSReturn
        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Dim objWsRet As New WSReturn
        Dim byArr As Byte()
        Dim ds As New DataSet()
        ' DataTableCollection.Add throws ArgumentException when dt already belongs to another
        ' DataSet. This runs before the Try, so the caller must pass a table that is not held by
        ' any DataSet.
        ds.Tables.Add(dt)
        objWsRet.DatasetObject = ds

        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService()
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            ' The table travels inside a packed WSReturn, and the reply is unpacked the same way.
            ' Both directions rely on the DORLEVIKMarshalling WSReturn byte format.
            byArr = objDorleVikMarshal.PackWSReturn_ByteArray(objWsRet)
            ' The reply replaces byArr and is unpacked into a new WSReturn, so the envelope built
            ' above is not the one returned.
            byArr = wsSPService.SaveBatchVariance2007(Guid, byArr, intEngId)
            objWsRet = objDorleVikMarshal.UnpackByte_WSReturn(byArr)
            Return objWsRet
        Catch ex As Exception
            Throw ex
        Finally
            objDorleVikMarshal = Nothing
            wsSPService = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Works like SaveBatchVariance2007 but takes a whole DataSet. The DataSet goes into the
    ''' envelope without the table-adding step, so the ownership rule of SaveBatchVariance2007 does
    ''' not apply here.
    ''' </summary>
    Public Function UpdateOldVariance2007(ByVal ds As DataSet, ByVal intEngId As Integer) As WSReturn
        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Dim objWsRet As New WSReturn
        Dim byArr As Byte()
        objWsRet.DatasetObject = ds

        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService()
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            byArr = objDorleVikMarshal.PackWSReturn_ByteArray(objWsRet)
            byArr = wsSPService.UpdateOldVariance2007(Guid, byArr, intEngId)
            objWsRet = objDorleVikMarshal.UnpackByte_WSReturn(byArr)
            Return objWsRet
        Catch ex As Exception
            Throw ex
        Finally
            objDorleVikMarshal = Nothing
            wsSPService = Nothing
        End Try
    End Function


    ''' <summary>
    ''' The reply here is a String and is returned without unpacking. When varianceTable is Nothing,
    ''' no request is made and the function reaches its end without a Return, so the caller gets
    ''' Nothing.
    ''' </summary>
    Public Function SaveVariancesOnSubmit(ByVal intEngId As Integer, ByVal CreatedBy As Integer, ByVal varianceTable As DataTable, ByVal CurrLSDiffID As Integer) As String
        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Dim objWsRet As New WSReturn
        Dim byArr As Byte()
        Dim ds As New DataSet()
        ' The same ownership rule applies: varianceTable must not already belong to another
        ' DataSet, or Add throws before any request is made.
        If Not (varianceTable Is Nothing) Then ds.Tables.Add(varianceTable)
        objWsRet.DatasetObject = ds

        If Not (varianceTable Is Nothing) Then
            Dim wsSPService As New EvriFen.development.SPDatabaseService()
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            byArr = objDorleVikMarshal.PackWSReturn_ByteArray(objWsRet)
            Dim strData As String = wsSPService.SaveVarianceOnSubmit(Guid, intEngId, CreatedBy, byArr, CurrLSDiffID)
            ' The DataSet is disposed once the request has returned. The caller's table stays in
            ' this DataSet's Tables collection, so it cannot be added to another DataSet
            ' afterwards.
            ds.Dispose()
            ds = Nothing
            Return strData
        End If
    End Function

    Public Function UpdateDiffVarianceData(ByVal intEngId As Integer, ByVal CurrLSDiffID As Integer) As Integer
        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Dim wsSPService As New EvriFen.development.SPDatabaseService()
        wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
        SetCookieToWebService(wsSPService)
        ' CInt converts whatever type the proxy returns to Integer. A reply that cannot convert
        ' raises InvalidCastException and an out-of-range one raises OverflowException. Either
        ' goes straight to the caller, since there is no Try.
        Dim VarianceCount As Integer = CInt(wsSPService.UpdateDiffVarianceData(Guid, intEngId, CurrLSDiffID))
        Return VarianceCount
    End Function


    Private Function AddNewFormSave(ByVal intEngagementID As Integer, ByVal intuserId As Integer, _
    ByVal intTaxSoftwareID As Integer, _
   ByVal intAssociatedID As Integer, _
    ByVal strFormIdentifierDescription As String, _
   ByVal strFormIdentifierValue As String, _
    ByVal strFormIdentifierFormFieldID As String, _
    ByVal strFormIdenGroupFieldID As String, ByVal strIdenProformadDataID As String, _
    ByVal strMandatoryFieldDesc As String, ByVal strMandatoryFieldValue As String, _
    ByVal strMandatoryFormFieldID As String, ByVal strMandatoryGroupFieldID As String, _
    ByVal strManProformadDataID As String, ByVal strEngPageID As String, _
    ByVal intObjtype As Integer, ByVal intTaxFormID As Integer) As System.Data.DataSet
        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Dim objWsRet As New WSReturn
        Dim byArr As Byte()
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            Return objWsRet.DatasetObject
        Catch ex As Exception
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function

    Private Function EditNewFormSave(ByVal intEngagementID As Integer, ByVal intuserId As Integer, ByVal intTaxSoftwareID As Integer,
    ByVal intTreeID As Integer, ByVal intFormID As Integer, ByVal strFormIdentifierFormFieldID As String,
    ByVal strFormIdenGroupFieldID As String, ByVal strIdenProformadDataID As String,
    ByVal strFormIdentifierDescription As String, ByVal strFormIdentifierValue As String,
    ByVal strEngFormIdentifierFormFieldID As String, ByVal strMandatoryFormFieldID As String, ByVal strMandatoryGroupFieldID As String,
    ByVal strManProformadDataID As String, ByVal strMandatoryFieldDesc As String, ByVal strMandatoryFieldValue As String,
    ByVal strEngFormMandatoryFormFieldID As String, ByVal intTaxFormID As Integer)
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            wsSPService.WSEditNewFormSave(Guid, intEngagementID, intuserId, intTaxSoftwareID, intTreeID, intFormID, strFormIdentifierFormFieldID,
            strFormIdenGroupFieldID, strIdenProformadDataID, strFormIdentifierDescription, strFormIdentifierValue,
            strEngFormIdentifierFormFieldID, strMandatoryFormFieldID, strMandatoryGroupFieldID, strManProformadDataID, strMandatoryFieldDesc,
            strMandatoryFieldValue, strEngFormMandatoryFormFieldID, intTaxFormID)
        Catch ex As Exception
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Sends the form identifier and mandatory-field values and returns the DataSet from the packed
    ''' reply. An error reply or an exception shows the error log form and leaves the function
    ''' without a Return, so the caller gets Nothing. Test for Nothing or check ErrorOccured rather
    ''' than catching exceptions.
    ''' </summary>
    Public Function AddNewFormSave_1(ByVal intEngagementID As Integer, ByVal intuserId As Integer, _
ByVal intTaxSoftwareID As Integer, _
ByVal intAssociatedID As Integer, _
ByVal strFormIdentifierDescription As String, _
ByVal strFormIdentifierValue As String, _
ByVal strFormIdentifierFormFieldID As String, _
ByVal strFormIdenGroupFieldID As String, ByVal strIdenProformadDataID As String, _
ByVal strMandatoryFieldDesc As String, ByVal strMandatoryFieldValue As String, _
ByVal strMandatoryFormFieldID As String, ByVal strMandatoryGroupFieldID As String, _
ByVal strManProformadDataID As String, ByVal intParentFormID As String, _
ByVal intFormTypeID As Integer, ByVal intTaxFormID As Integer, _
ByVal intMaxTreeId As Integer, ByVal intParentTreeId As Integer) As System.Data.DataSet
        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Dim objWsRet As New WSReturn
        Dim byArr As Byte()
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            ' All parameters follow Guid in declaration order. Reordering either this method or
            ' the service method shifts values into the wrong fields without any compile error
            ' when the types match.
            objWsRet = objDorleVikMarshal.UnpackByte_WSReturn(wsSPService.WSAddNewFormSave_1(Guid, intEngagementID, intuserId, intTaxSoftwareID, intAssociatedID, strFormIdentifierDescription, strFormIdentifierValue, strFormIdentifierFormFieldID, strFormIdenGroupFieldID, strIdenProformadDataID, strMandatoryFieldDesc, strMandatoryFieldValue, strMandatoryFormFieldID, strMandatoryGroupFieldID, strManProformadDataID, intParentFormID, intFormTypeID, intTaxFormID, intMaxTreeId, intParentTreeId))
            ' The envelope's ErrorType decides success. Any value other than NoError counts as a
            ' failure even though the call itself returned.
            If objWsRet.ErrorType <> SPErrorObject.TypeofError.NoError Then
                'Error occured in WS Call
                ErrorOccured = True
                ShowErrorLogForm(False, True, True, objWsRet.IsAdminLogin, objWsRet.ErrorType, objWsRet.ErrorDescription, , objWsRet.ErrorObject)
            Else
                ErrorOccured = False
                Return objWsRet.DatasetObject
            End If

        Catch ex As Exception
            ' This overload stores ErrorNumber 1 and takes its text from ex. The filled envelope
            ' then feeds the same form call as the error-reply path.
            PopulateWsReturnErrorObject(objWsRet, Err.Number, ex)
            'Save Error Log PVP_ErrorLogInsert
            ShowErrorLogForm(False, True, True, objWsRet.IsAdminLogin, objWsRet.ErrorType, objWsRet.ErrorDescription, , objWsRet.ErrorObject)
        Finally
            wsSPService = Nothing
        End Try
    End Function

    ''' <summary>
    ''' No return type is declared, so the result is an Object holding the string payload of the
    ''' unpacked reply. ErrorType is not checked, so an error reply still returns whatever
    ''' GetStringData gives. Exceptions rethrow.
    ''' </summary>
    Public Function EditNewFormSave_1(ByVal intEngagementID As Integer, ByVal intuserId As Integer, ByVal intTaxSoftwareID As Integer,
ByVal intTreeID As Integer, ByVal intFormID As Integer, ByVal strFormIdentifierFormFieldID As String,
ByVal strFormIdenGroupFieldID As String, ByVal strIdenProformadDataID As String,
ByVal strFormIdentifierDescription As String, ByVal strFormIdentifierValue As String,
ByVal strEngFormIdentifierFormFieldID As String, ByVal strMandatoryFormFieldID As String, ByVal strMandatoryGroupFieldID As String,
ByVal strManProformadDataID As String, ByVal strMandatoryFieldDesc As String, ByVal strMandatoryFieldValue As String,
ByVal strEngFormMandatoryFormFieldID As String, ByVal intTaxFormID As Integer)
        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Dim objWsRet As WSReturn
        Dim byArr As Byte()
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            byArr = wsSPService.WSEditNewFormSave_1(Guid, intEngagementID, intuserId, intTaxSoftwareID, intTreeID, intFormID, strFormIdentifierFormFieldID,
            strFormIdenGroupFieldID, strIdenProformadDataID, strFormIdentifierDescription, strFormIdentifierValue,
            strEngFormIdentifierFormFieldID, strMandatoryFormFieldID, strMandatoryGroupFieldID, strManProformadDataID, strMandatoryFieldDesc,
            strMandatoryFieldValue, strEngFormMandatoryFormFieldID, intTaxFormID)
            objWsRet = objDorleVikMarshal.UnpackByte_WSReturn(byArr)
            Return objWsRet.GetStringData
        Catch ex As Exception
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the unpacked WSReturn even when it carries an error, after the error log form has
    ''' been shown, so callers must check ErrorType or ErrorOccured. Only the exception path yields
    ''' Nothing, because that path has no Return.
    ''' </summary>
    Public Function GetTaxSoftwareForms(ByVal intEngagementID As Integer, ByVal intFormTypeID As Integer) As WSReturn
        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Dim objWsRet As New WSReturn
        Dim wsSPService As EvriFen.development.SPDatabaseService


        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            objWsRet = objDorleVikMarshal.UnpackByte_WSReturn(wsSPService.GetTaxSoftwareForms(Guid, intEngagementID, intFormTypeID))
            If objWsRet.ErrorType <> SPErrorObject.TypeofError.NoError Then
                'Error occured in WS Call
                ErrorOccured = True
                ShowErrorLogForm(False, True, True, objWsRet.IsAdminLogin, objWsRet.ErrorType, objWsRet.ErrorDescription, , objWsRet.ErrorObject)
                ' When Retry is set after the form closes, only CheckAuthentication runs. Its
                ' Boolean is not read, the forms request is not repeated, and the error envelope
                ' is still returned.
                If Retry Then
                    CheckAuthentication(objWsRet.ErrorType)
                End If
                ErrorOccured = True

            Else
                ErrorOccured = False

            End If
            Return objWsRet
        Catch ex As Exception
            ' The exception is turned into the same envelope shape the service uses, so the form
            ' shows it like a server error. The function then ends without a Return.
            PopulateWsReturnErrorObject(objWsRet, Err.Number, ex)
            'Save Error Log PVP_ErrorLogInsert
            ShowErrorLogForm(False, True, True, objWsRet.IsAdminLogin, objWsRet.ErrorType, objWsRet.ErrorDescription, , objWsRet.ErrorObject)

        Finally
            objDorleVikMarshal = Nothing
            wsSPService = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fills the given envelope from an exception: the message becomes the description and the
    ''' exception itself the ErrorObject, with ErrorType InternalError, ErrorNumber 1 and
    ''' ErrorOccured set. ex is typed Object, so Message is found by late binding at run time. An
    ''' object without Message raises MissingMemberException.
    ''' </summary>
    Public Sub PopulateWsReturnErrorObject(ByVal objWsRet As WSReturn, ByVal intErrorNum As Integer, ByVal ex As Object)
        objWsRet.ErrorDescription = ex.Message
        objWsRet.ErrorNumber = 1
        objWsRet.ErrorType = SPErrorObject.TypeofError.InternalError
        objWsRet.ErrorObject = ex
        ErrorOccured = True
    End Sub
    ''' <summary>
    ''' This variant has no exception to read. It writes a fixed description and ErrorType
    ''' Exiterrors and leaves ErrorObject as it was.
    ''' </summary>
    Public Sub PopulateWsReturnErrorObject(ByVal objWsRet As WSReturn, ByVal intErrorNum As Integer)
        objWsRet.ErrorDescription = "Sylanex Express has encountered some Internal Errror"
        objWsRet.ErrorNumber = 1
        objWsRet.ErrorType = SPErrorObject.TypeofError.Exiterrors
        ErrorOccured = True
    End Sub

    ''' <summary>
    ''' Returns the unpacked WSReturn only when ErrorType is NoError. An error reply or an exception
    ''' ends with Nothing after the error log form is shown, unlike GetTaxSoftwareForms, which hands
    ''' back the error envelope.
    ''' </summary>
    Public Function GetData(ByVal intEngagementID As Integer, ByVal intFormTypeID As Integer, ByVal intEngagementFormID As Integer, _
    ByVal intTaxFormID As Integer, ByVal intParentFormId As Integer) As WSReturn
        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Dim objWsRet As New WSReturn
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Dim blnValue As Boolean

        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            ' CompareGUID runs before the data request, so each GetData costs two round trips on
            ' the same proxy and cookie container.
            blnValue = wsSPService.CompareGUID(Guid)
            objWsRet = objDorleVikMarshal.UnpackByte_WSReturn(wsSPService.GetData(Guid, intEngagementID, intFormTypeID, intEngagementFormID, intTaxFormID, intParentFormId))
            If objWsRet.ErrorType <> SPErrorObject.TypeofError.NoError Then
                'Error occured in WS Call
                ErrorOccured = True
                ShowErrorLogForm(False, True, True, objWsRet.IsAdminLogin, objWsRet.ErrorType, objWsRet.ErrorDescription, , objWsRet.ErrorObject)
                ' Retry re-runs CheckAuthentication only. GetData is not called again, and the
                ' function still ends with Nothing.
                If Retry Then
                    CheckAuthentication(objWsRet.ErrorType)

                End If

            Else
                ErrorOccured = False
                Return objWsRet
            End If
        Catch ex As Exception
            PopulateWsReturnErrorObject(objWsRet, Err.Number, ex)
            'Save Error Log PVP_ErrorLogInsert
            ShowErrorLogForm(False, True, True, objWsRet.IsAdminLogin, objWsRet.ErrorType, objWsRet.ErrorDescription, , objWsRet.ErrorObject)

        Finally
            wsSPService = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Uses the same success and failure handling as GetData: the envelope on success, Nothing
    ''' after the error form otherwise. The five key values follow the session key in declaration
    ''' order.
    ''' </summary>
    Public Function GetParentAttachmentCode(ByVal intFormFieldID As Integer, ByVal intParentFormTypeId As Integer, ByVal intEngTypeID As Integer, ByVal intTaxSoftwareID As Integer, ByVal intTaxYear As Integer) As WSReturn
        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Dim objWsRet As New WSReturn
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Dim blnValue As Boolean

        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            blnValue = wsSPService.CompareGUID(Guid)
            objWsRet = objDorleVikMarshal.UnpackByte_WSReturn(wsSPService.GetParentAttachmentCode(Guid, intFormFieldID, intParentFormTypeId, intEngTypeID, intTaxSoftwareID, intTaxYear))
            If objWsRet.ErrorType <> SPErrorObject.TypeofError.NoError Then
                'Error occured in WS Call
                ErrorOccured = True
                ShowErrorLogForm(False, True, True, objWsRet.IsAdminLogin, objWsRet.ErrorType, objWsRet.ErrorDescription, , objWsRet.ErrorObject)
                If Retry Then
                    CheckAuthentication(objWsRet.ErrorType)
                End If

            Else
                ErrorOccured = False
                Return objWsRet
            End If
        Catch ex As Exception
            PopulateWsReturnErrorObject(objWsRet, Err.Number, ex)
            'Save Error Log PVP_ErrorLogInsert
            ShowErrorLogForm(False, True, True, objWsRet.IsAdminLogin, objWsRet.ErrorType, objWsRet.ErrorDescription, , objWsRet.ErrorObject)

        Finally
            wsSPService = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Follows the same pattern as GetData for a single engagement form, including the CompareGUID
    ''' request before the main call.
    ''' </summary>
    Public Function GetEngFormNonRefFields(ByVal intEngagementID As Integer, ByVal intEngagementFormID As Integer) As WSReturn
        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Dim objWsRet As New WSReturn
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Dim blnValue As Boolean

        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            blnValue = wsSPService.CompareGUID(Guid)
            objWsRet = objDorleVikMarshal.UnpackByte_WSReturn(wsSPService.GetEngFormNonRefFields(Guid, intEngagementID, intEngagementFormID))
            If objWsRet.ErrorType <> SPErrorObject.TypeofError.NoError Then
                'Error occured in WS Call
                ErrorOccured = True
                ShowErrorLogForm(False, True, True, objWsRet.IsAdminLogin, objWsRet.ErrorType, objWsRet.ErrorDescription, , objWsRet.ErrorObject)
                If Retry Then
                    CheckAuthentication(objWsRet.ErrorType)
                End If

            Else
                ErrorOccured = False
                Return objWsRet
            End If
        Catch ex As Exception
            PopulateWsReturnErrorObject(objWsRet, Err.Number, ex)
            'Save Error Log PVP_ErrorLogInsert
            ShowErrorLogForm(False, True, True, objWsRet.IsAdminLogin, objWsRet.ErrorType, objWsRet.ErrorDescription, , objWsRet.ErrorObject)

        Finally
            wsSPService = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Calls AddOrganizer and returns the DataSet from the reply. TaxSoftWare is mapped through
    ''' GetTaxSoftwareID first, so an enum value outside that mapping is sent as 0.
    ''' </summary>
    Public Function dsAddOrganizer(ByVal intEngID As Long, ByVal intFormTypeID As Integer, _
    ByVal intEngagementTypeID As Integer, ByVal TaxSoftWare As Engagement.TaxSoftwareEnum, _
    ByVal intUserID As Integer, ByVal intParentFormId As Integer, ByVal intTaxYear As Integer) As DataSet
        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Dim objLocalWsMarshal As New DORLEVIKMarshalling
        Dim objWsRet As New WSReturn
        Dim byArr() As Byte
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            Dim intTaxSoftwareID As Integer = GetTaxSoftwareID(TaxSoftWare)
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            ' The reply is a packed WSReturn and is read with objLocalWsMarshal.
            byArr = wsSPService.AddOrganizer(Guid, intEngID, intFormTypeID, intEngagementTypeID, intTaxSoftwareID, intUserID, intParentFormId, intTaxYear)
            objWsRet = objLocalWsMarshal.UnpackByte_WSReturn(byArr)
            If objWsRet.ErrorType <> SPErrorObject.TypeofError.NoError Then
                'Error occured in WS Call
                ErrorOccured = True
                ' Unlike the other error-form calls in this class, this one passes no error
                ' object, so the server's ErrorObject is not handed to the form.
                ShowErrorLogForm(False, True, True, objWsRet.IsAdminLogin, objWsRet.ErrorType, objWsRet.ErrorDescription)
            Else
                ErrorOccured = False
                Return objWsRet.DatasetObject
            End If

        Catch ex As Exception
            PopulateWsReturnErrorObject(objWsRet, Err.Number, ex)

            'Save Error Log PVP_ErrorLogInsert
            ShowErrorLogForm(False, True, True, objWsRet.IsAdminLogin, objWsRet.ErrorType, objWsRet.ErrorDescription, , objWsRet.ErrorObject)
        Finally
            objLocalWsMarshal = Nothing

            objDorleVikMarshal = Nothing
            wsSPService = Nothing
            objDorleVikMarshal = Nothing
        End Try
        ' Reached only when no Return ran, that is after an error reply or an exception, so the
        ' caller gets Nothing.
        Exit Function

    End Function

    ''' <summary>
    ''' The file contents come back as a String exactly as the service sends them. Failures rethrow.
    ''' </summary>
    Public Function GetFile(ByVal strFilename As String, ByVal intEngagementId As Integer) As String
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            Dim strFileData As String = wsSPService.GetFile(Guid, strFilename, intEngagementId)
            Return strFileData
        Catch ex As Exception
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Uses the caller's StrSessionId as the session key. The parameters arrive as engagement then
    ''' file name, but XmlGetFile takes file name then engagement, so the call swaps them. Keep that
    ''' swap if either signature changes. The bytes are returned raw, with no unpacking.
    ''' </summary>
    Public Function XmlGetExportFile(ByVal StrSessionId As String, ByVal intEngId As Integer, ByVal strFileName As String) As Byte()
        Dim objSPMarshal As New DORLEVIKMarshalling

        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            Dim byData() As Byte
            byData = wsSPService.XmlGetFile(StrSessionId, strFileName, intEngId)
            Return byData
        Catch ex As Exception
            Throw ex
        Finally
            objSPMarshal = Nothing
            wsSPService = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Uses the same session argument and the same swap as XmlGetExportFile, calling
    ''' GetUltraAllFile. The jagged Object array is handed back as the proxy builds it.
    ''' </summary>
    Public Function GetAllUltraExportFile(ByVal StrSessionId As String, ByVal intEngId As Integer, ByVal strFileName As String) As Object()()
        Dim objSPMarshaling As New DORLEVIKMarshalling
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            Dim arrObj()() As Object

            arrObj = wsSPService.GetUltraAllFile(StrSessionId, strFileName, intEngId)
            Return arrObj
        Catch ex As Exception
            Throw ex
        Finally
            objSPMarshaling = Nothing
            wsSPService = Nothing
        End Try
    End Function

    ''' <summary>
    ''' intStatus is 0 when omitted. No return type is declared and nothing is returned, so callers
    ''' get Nothing, and only an exception signals failure.
    ''' </summary>
    Public Function startExp(ByVal EngID As Long, ByVal strFileName As String, Optional ByVal intStatus As Integer = 0)
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            wsSPService.StartExport(Guid, EngID, strFileName, intStatus)
        Catch ex As Exception
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function

    ''' <summary>
    ''' The Boolean comes straight from the service. Guid and EngID are the only inputs.
    ''' </summary>
    Public Function blnCheckValidExport_Pro(ByVal EngID As Integer) As Boolean
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            Return wsSPService.blnCheckValidExport_Pro(Guid, EngID)
        Catch ex As Exception
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Passes its parameters to GetPathofExport in the order it takes them, tax software first.
    ''' GetPathOfExport further down calls the same service method but takes domain first and swaps,
    ''' so the two cannot be swapped for each other by position.
    ''' </summary>
    Public Function GetExportPath(ByVal intTaxsoftwareId As Integer, ByVal intDomainid As Integer, ByVal intTaxYear As Integer) As DataSet
        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Dim objWsRet As New WSReturn
        Dim wsSPService As EvriFen.development.SPDatabaseService

        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            Return wsSPService.GetPathofExport(Guid, intTaxsoftwareId, intDomainid, intTaxYear)
        Catch ex As Exception
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function

#Region "Document Loading Functions"

    ''' <summary>
    ''' Loads an engagement, retrying until a reply arrives without an attached error or the user
    ''' leaves through the error form. objLoading is late-bound and must expose hide and show, which
    ''' are called around the form. blnFdtData is forwarded as given.
    ''' </summary>
    Public Function PopulateEngagement(ByVal objLoading As Object, ByVal intEng As Long, Optional ByVal blnFdtData As Boolean = False) As Engagement
        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Dim objSPErrorObject As New WSReturn
        Dim objEng As Engagement
        Dim byArr() As Byte
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Dim intCounter As Integer
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            ' A Timeout of -1 means the client never gives up waiting, so a slow load is not cut
            ' off on this side.
            wsSPService.Timeout = -1
            While True
                Try
                    ErrorOccured = False
                    byArr = wsSPService.PopulateEngagement(Guid, intEng, blnFdtData)
                    ' The reply is read with DecompressEngagement. PopulatePages uses
                    ' UnpackByte_Engagement, so each method must stay paired with its own reader.
                    objEng = objDorleVikMarshal.DecompressEngagement(byArr)
                    ' An engagement whose WSReturnObject is set counts as a failure even though
                    ' the call and the decompression succeeded.
                    If Not IsNothing(objEng.WSReturnObject) Then
                        intCounter += 1
                        ' The first two failures retry silently. Trace: failures raise intCounter
                        ' to 1 and then 2 with no UI, and the third reaches 3 and shows the form.
                        ' Choosing Retry sets the counter back to 2, so each later failure shows
                        ' the form again at once instead of after three more tries.
                        If intCounter = 3 Then
                            objLoading.hide()
                            ErrorOccured = True
                            ShowErrorLogForm(False, True, True, objSPErrorObject.IsAdminLogin, SPErrorObject.TypeofError.Exiterrors, objSPErrorObject.ErrorDescription, , objEng.WSReturnObject)

                            ' The choice is read from LogOff, Cancel and Retry after
                            ' ShowErrorLogForm returns. LogOff is tested first, so it wins when
                            ' more than one is set.
                            If LogOff Then
                                Exit While
                            ElseIf Cancel Then
                                Cancel = True
                                Exit While
                            ElseIf Retry Then
                                objLoading.show()
                                intCounter = 2
                                ' The next pass assigns objEng again, so clearing WSReturnObject
                                ' only affects the engagement currently held.
                                objEng.WSReturnObject = Nothing
                            End If
                        End If
                    Else
                        Exit While
                    End If
                Catch ex As Exception
                    ' Exceptions from the call or from decompression count toward the same limit
                    ' of three. On this path LogOff or Cancel ends the loop. Retry shows the loading
                    ' form again and sets the counter back to 2.
                    ErrorOccured = True
                    intCounter += 1
                    If intCounter = 3 Then
                        objLoading.hide()
                        PopulateWsReturnErrorObject(objSPErrorObject, Err.Number, ex)
                        ShowErrorLogForm(False, True, True, objSPErrorObject.IsAdminLogin, objSPErrorObject.ErrorType, objSPErrorObject.ErrorDescription, , objSPErrorObject.ErrorObject)
                        If LogOff Then
                            Exit While
                        ElseIf Cancel Then
                            Cancel = True
                            Exit While
                        ElseIf Retry Then
                            objLoading.show()
                            intCounter = 2
                        End If
                    End If
                End Try
            End While
            ' After LogOff or Cancel, objEng is returned as it stands. It is Nothing if no reply
            ' was ever decompressed, otherwise the last one, with its WSReturnObject still set.
            Return objEng
        Catch ex As System.Web.Services.Protocols.SoapException
            MsgBox(ex.Message, , "SylaNex Express")
        Catch ex As Exception
            Throw ex
        Finally
            objDorleVikMarshal = Nothing
            wsSPService = Nothing

        End Try
    End Function

    ''' <summary>
    ''' Uses the same retry loop and counter rules as PopulateEngagement, with no loading form to
    ''' hide or show.
    ''' </summary>
    Public Function PopulatePages(ByVal intEng As Long) As Engagement
        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Dim objWsRet As New WSReturn
        Dim objEng As Engagement
        Dim byArr() As Byte
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Dim intCounter As Integer
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            wsSPService.Timeout = -1
            While True
                Try
                    ErrorOccured = False
                    byArr = wsSPService.PopulatePages(Guid, intEng)
                    objEng = objDorleVikMarshal.UnpackByte_Engagement(byArr)
                    If Not IsNothing(objEng.WSReturnObject) Then
                        intCounter += 1
                        If intCounter = 3 Then
                            ErrorOccured = True
                            ShowErrorLogForm(False, True, True, objWsRet.IsAdminLogin, SPErrorObject.TypeofError.Exiterrors, objWsRet.ErrorDescription, , objEng.WSReturnObject)
                            If LogOff Then
                                Exit While
                            ElseIf Cancel Then
                                Cancel = True
                                Exit While
                            ElseIf Retry Then
                                intCounter = 2
                                objEng.WSReturnObject = Nothing
                            End If
                        End If
                    Else
                        Exit While
                    End If

                Catch ex As Exception
                    ErrorOccured = True
                    intCounter += 1
                    If intCounter = 3 Then
                        PopulateWsReturnErrorObject(objWsRet, Err.Number, ex)
                        ShowErrorLogForm(False, True, True, objWsRet.IsAdminLogin, objWsRet.ErrorType, objWsRet.ErrorDescription, , objWsRet.ErrorObject)
                        If LogOff Then
                            Exit While
                        ElseIf Cancel Then
                            Cancel = True
                            Exit While
                        ElseIf Retry Then
                            intCounter = 2

                        End If
                    End If
                End Try
            End While
            ' As in PopulateEngagement, leaving through LogOff or Cancel returns whatever objEng
            ' last held, possibly Nothing or an engagement with WSReturnObject set.
            Return objEng
        Catch ex As System.Web.Services.Protocols.SoapException
            MsgBox(ex.Message, , "SylaNex Express Lite")
        Catch ex As Exception
            Throw ex
        Finally
            objDorleVikMarshal = Nothing
            wsSPService = Nothing

        End Try
    End Function
#End Region

#Region "Cache Functions"
    ''' <summary>
    ''' Fetches drop-down data for one tax software, return type and year as a compressed DataSet.
    ''' ErrorOccured is cleared on entry and set only if an exception escapes, which is then
    ''' rethrown.
    ''' </summary>
    Public Function PopulateDropDown(ByVal Taxsoftware As PVPLibrary.Engagement.TaxSoftwareEnum, ByVal ReturnType As PVPLibrary.Engagement.ReturnTypeEnum, ByVal intTaxYear As Integer) As DataSet
        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Dim byArr() As Byte
        Dim objWsRet As PVPLibrary.WSReturn
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Dim intTaxSoftwareID As Integer
        Dim intReturnType As Integer
        ErrorOccured = False
        Try
            intTaxSoftwareID = GetTaxSoftwareID(Taxsoftware)
            ' Return types map to 1 pbf, 2 SocialSecurity, 3 INetVB11 and 4 EFDT. Any other value
            ' leaves intReturnType at 0, and 0 is what gets sent. Example: EFDT sends 4.
            Select Case ReturnType
                Case Engagement.ReturnTypeEnum.pbf
                    intReturnType = 1
                Case Engagement.ReturnTypeEnum.SocialSecurity
                    intReturnType = 2
                Case Engagement.ReturnTypeEnum.INetVB11
                    intReturnType = 3
                Case Engagement.ReturnTypeEnum.EFDT
                    intReturnType = 4
            End Select
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            wsSPService.Timeout = -1
            SetCookieToWebService(wsSPService)
            byArr = wsSPService.PopulateDropDown(Guid, intTaxSoftwareID, intReturnType, intTaxYear)
            ' The reply is a compressed DataSet, not a WSReturn envelope, so no error fields are
            ' checked.
            Return objDorleVikMarshal.DecompressDataSet(byArr)
        Catch ex As Exception
            ErrorOccured = True
            Throw ex
        Finally
            wsSPService = Nothing
            objWsRet = Nothing
            objDorleVikMarshal = Nothing
        End Try

    End Function
    ''' <summary>
    ''' Sends the DataSet compressed by CompressDataSet. PopulateShapes reads the data back with
    ''' DecompressDataSet, so both directions use the same compression. Returns True whenever the
    ''' call completes, and a failure sets ErrorOccured and rethrows.
    ''' </summary>
    Public Function SaveShapes(ByVal intEngid As Integer, ByVal ds As DataSet) As Boolean
        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Dim byArr() As Byte
        ErrorOccured = False
        Dim wsSPservice As EvriFen.development.SPDatabaseService

        Try
            wsSPservice = New EvriFen.development.SPDatabaseService
            wsSPservice.Url = GetPathURL("spdatabaseservice.asmx")
            wsSPservice.Timeout = -1
            SetCookieToWebService(wsSPservice)
            wsSPservice.SaveShapes(Guid, intEngid, objDorleVikMarshal.CompressDataSet(ds))
            Return True
        Catch ex As Exception
            ErrorOccured = True
            Throw ex
        Finally
            wsSPservice = Nothing

            objDorleVikMarshal = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Uses the same return-type mapping as PopulateDropDown, but no tax software is sent, and the
    ''' service takes the year before the return type.
    ''' </summary>
    Public Function PopulateCacheLSDMTData(ByVal ReturnType As PVPLibrary.Engagement.ReturnTypeEnum, ByVal intTaxYear As Integer) As DataSet
        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Dim byArr() As Byte
        Dim objWsRet As PVPLibrary.WSReturn
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Dim intTaxSoftwareID As Integer
        Dim intReturnType As Integer
        ErrorOccured = False
        Try
            Select Case ReturnType
                Case Engagement.ReturnTypeEnum.pbf
                    intReturnType = 1
                Case Engagement.ReturnTypeEnum.SocialSecurity
                    intReturnType = 2
                Case Engagement.ReturnTypeEnum.INetVB11
                    intReturnType = 3
                Case Engagement.ReturnTypeEnum.EFDT
                    intReturnType = 4
            End Select
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            wsSPService.Timeout = -1
            SetCookieToWebService(wsSPService)
            byArr = wsSPService.PopulateLSDMTDataCaching(Guid, intTaxYear, intReturnType)


            Return objDorleVikMarshal.DecompressDataSet(byArr)
        Catch ex As Exception
            ErrorOccured = True
            Throw ex
        Finally
            wsSPService = Nothing
            objWsRet = Nothing
            objDorleVikMarshal = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Maps the enum to the IDs the service uses: ProFX 1, GoSystem 2, UltraTax 3, None 4,
    ''' ProSystem 5. Any other enum value returns 0.
    ''' </summary>
    Private Function GetTaxSoftwareID(ByVal TaxSoftware As PVPLibrary.Engagement.TaxSoftwareEnum) As Integer
        Dim strReturnText As Integer
        Select Case TaxSoftware
            Case Engagement.TaxSoftwareEnum.ProFX
                strReturnText = 1
            Case Engagement.TaxSoftwareEnum.GoSystem
                strReturnText = 2
            Case Engagement.TaxSoftwareEnum.UltraTax
                strReturnText = 3
            Case Engagement.TaxSoftwareEnum.None
                strReturnText = 4
            Case Engagement.TaxSoftwareEnum.ProSystem
                strReturnText = 5
        End Select
        Return strReturnText
    End Function

    ''' <summary>
    ''' Unpacks the envelope and returns its DataSet without looking at ErrorType, so an error reply
    ''' yields whatever DatasetObject holds. There is no Try, so failures propagate.
    ''' </summary>
    Public Function GetVariances2007(ByVal intEngagementId As Integer) As DataSet
        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Dim wsSPService As New EvriFen.development.SPDatabaseService
        wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
        wsSPService.Timeout = -1
        SetCookieToWebService(wsSPService)
        Dim byArr() As Byte = wsSPService.GetVariances2007(Guid, intEngagementId)
        Dim objWsRet As PVPLibrary.WSReturn = objDorleVikMarshal.UnpackByte_WSReturn(byArr)
        Return objWsRet.DatasetObject
    End Function

    ''' <summary>
    ''' Per-engagement counterpart of PopulateCacheLSDMTData. This reply is a WSReturn envelope, not
    ''' a compressed DataSet, so the two cannot share a reader.
    ''' </summary>
    Public Function PopulateLSDMTData(ByVal intEngagementId As Integer) As DataSet
        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Dim wsSPService As New EvriFen.development.SPDatabaseService
        wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
        wsSPService.Timeout = -1
        SetCookieToWebService(wsSPService)
        Dim byArr() As Byte = wsSPService.PopulateLSDMTData(Guid, intEngagementId)
        Dim objWsRet As PVPLibrary.WSReturn = objDorleVikMarshal.UnpackByte_WSReturn(byArr)
        Return objWsRet.DatasetObject
    End Function

    ''' <summary>
    ''' Reads the shapes stored by SaveShapes. The reply is a compressed DataSet, not an envelope.
    ''' </summary>
    Public Function PopulateShapes(ByVal intEngagementId As Integer) As DataSet
        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Dim wsSPService As New EvriFen.development.SPDatabaseService
        wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
        wsSPService.Timeout = -1
        SetCookieToWebService(wsSPService)
        Dim byArr() As Byte = wsSPService.GetShapes(Guid, intEngagementId)
        Dim dsShapes As DataSet = objDorleVikMarshal.DecompressDataSet(byArr)
        Return dsShapes
    End Function
    Public Function GetResubmitPages(ByVal intEngagementId As Integer) As DataSet
        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Dim wsSPService As New EvriFen.development.SPDatabaseService
        wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
        wsSPService.Timeout = -1
        SetCookieToWebService(wsSPService)
        'No reset variance, any reject pages populate and duplicated delete pages default output will return dataset
        Dim result As Byte() = wsSPService.GetResubmitPages(Guid, intEngagementId)
        ' Decompressed directly, because this reply is a compressed DataSet rather than a WSReturn
        ' envelope.
        Dim objds As DataSet = objDorleVikMarshal.DecompressDataSet(result)
        Return objds
    End Function
    ''' <summary>
    ''' Domainabbreviation goes as text before the engagement id. The compressed DataSet reply is
    ''' decompressed here.
    ''' </summary>
    Public Function GetStamps(ByVal Domainabbreviation As String, ByVal intEngId As Integer) As DataSet
        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Dim wsSPService As New EvriFen.development.SPDatabaseService
        wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
        wsSPService.Timeout = -1
        SetCookieToWebService(wsSPService)
        Dim result As Byte() = wsSPService.GetStamps(Guid, Domainabbreviation, intEngId)
        Dim objds As DataSet = objDorleVikMarshal.DecompressDataSet(result)
        Return objds
    End Function
    ''' <summary>
    ''' Sends the folder type and the array of file names in one request and decompresses the reply
    ''' into an ArrayList. The order and types of its elements come from the service.
    ''' </summary>
    Public Function GetStampImages(ByVal Foldertype As String, ByVal ArrFilename As String()) As ArrayList
        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Dim byarr() As Byte
        Dim ds As DataSet
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            byarr = wsSPService.GetStampImages(Guid, Foldertype, ArrFilename)
            Return objDorleVikMarshal.DecompressArrayList(byarr)
        Catch ex As Exception
            Throw ex
        Finally
            wsSPService = Nothing
            objDorleVikMarshal = Nothing
        End Try
    End Function
    ''' <summary>
    ''' isNRReturn is forwarded as given. The envelope's DataSet is returned without checking
    ''' ErrorType.
    ''' </summary>
    Public Function ImportTRPFx(ByVal intEngTypeId As Integer, ByVal TaxYear As Integer, ByVal isNRReturn As Boolean) As DataSet

        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Dim wsSPService As New EvriFen.development.SPDatabaseService
        wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
        wsSPService.Timeout = -1
        SetCookieToWebService(wsSPService)

        Dim result As Byte() = wsSPService.ImportTRPFx(Guid, intEngTypeId, TaxYear, isNRReturn)

        Dim objWsRet As PVPLibrary.WSReturn = objDorleVikMarshal.UnpackByte_WSReturn(result)
        Return objWsRet.DatasetObject

    End Function

    ''' <summary>
    ''' Makes no request and always returns the same fixed message.
    ''' </summary>
    Public Function CheckDropDown() As String
        Return "Loading Engagement Manager.."
    End Function
#End Region

#Region "Engagement Functions"

    ''' <summary>
    ''' Sends only the domain id, with no session key. The DataSet comes straight from the proxy.
    ''' </summary>
    Public Function GetNoteTypes(ByVal intDomainID As Integer) As DataSet
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            wsSPService.Timeout = -1
            SetCookieToWebService(wsSPService)
            Return wsSPService.GetNoteTypes(intDomainID)
        Catch ex As Exception
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Users come back as a single String, not a DataSet. Any splitting is left to the caller.
    ''' </summary>
    Public Function GetVendorSpaceUsers(ByVal lngEngagementID As Long) As String
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Dim strUsers As String = ""
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            wsSPService.Timeout = -1
            SetCookieToWebService(wsSPService)
            strUsers = wsSPService.GetVendorSpaceUsers(Guid, lngEngagementID)
            Return strUsers
        Catch ex As Exception
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function

    ''' <summary>
    ''' The DataSet is returned as the proxy delivers it, with no decompression or envelope.
    ''' </summary>
    Public Function GetUserData(ByVal intEngId As Integer) As DataSet
        Try
            Dim wsSPService As New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            Dim dsData As DataSet = wsSPService.GetUserData(Guid, intEngId)
            wsSPService = Nothing
            Return dsData
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Has the same shape as GetUserData: one engagement id after the session key and a plain
    ''' DataSet back.
    ''' </summary>
    Public Function GetDomainEngStatus(ByVal intEngId As Integer) As DataSet
        Try
            Dim wsSPService As New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            Dim dsData As DataSet = wsSPService.GetDomainEngStatus(Guid, intEngId)
            wsSPService = Nothing
            Return dsData
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' strKey is sent after the engagement id, and the status text is returned as given.
    ''' </summary>
    Public Function GetEngagementstatus(ByVal intEngagementId As Integer, ByVal strKey As String) As String
        Dim strEngagementstatus As String = ""
        Try
            Dim wsSPService As New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            strEngagementstatus = wsSPService.GetEngagementStatus(Guid, intEngagementId, strKey)
            wsSPService = Nothing
            Return strEngagementstatus
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the service's Integer. A failure rethrows, so the 0 that blnResult starts with
    ''' reaches the caller only when the service itself returns 0.
    ''' </summary>
    Public Function CheckFormStaus(ByVal intEngID As Integer) As Integer
        Dim blnResult As Integer

        Try
            Dim wsSPService As New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            blnResult = wsSPService.CheckFormStatus(Guid, intEngID)
            wsSPService = Nothing
        Catch ex As Exception
            Throw ex
        End Try
        Return blnResult

    End Function

    Public Function HelloWorld() As String
    End Function

#End Region

#Region "Lead Sheet Functions/Grouping Sheet"
    ''' <summary>
    ''' Fetches the lead sheet text, looping until a clean reply arrives or the user leaves. There
    ''' are two kinds of failure. An envelope whose ErrorObject is set shows the form every time it
    ''' occurs, while exceptions are counted. IsPDF, IsDebug and strValue are forwarded unchanged.
    ''' </summary>
    Public Function GetLeadSheet(ByVal intEngagementId As Integer, ByVal IsPDF As Boolean, ByVal IsDebug As Boolean, ByVal strValue As String) As String
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Dim objDorleVikMarshal As DORLEVIKMarshalling
        Dim objWsRet As WSReturn
        Dim byArr() As Byte
        Dim intErrCt As Integer

        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            objWsRet = New WSReturn
            objDorleVikMarshal = New DORLEVIKMarshalling
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            wsSPService.Timeout = -1
            SetCookieToWebService(wsSPService)

            While True
                Try
                    ErrorOccured = False
                    ' Clearing objWsRet before each call means a thrown call leaves it Nothing
                    ' instead of holding the previous reply.
                    objWsRet = Nothing
                    byArr = wsSPService.GetLeadSheet(Guid, intEngagementId, IsPDF, IsDebug, strValue)
                    objWsRet = objDorleVikMarshal.UnpackByte_WSReturn(byArr)
                    ' Failure is judged here by ErrorObject being set, not by ErrorType as in
                    ' GetData.
                    If Not IsNothing(objWsRet.ErrorObject) Then
                        ShowErrorLogForm(False, True, True, objWsRet.IsAdminLogin, SPErrorObject.TypeofError.Exiterrors, objWsRet.ErrorDescription, , objWsRet.ErrorObject)
                        ErrorOccured = True
                        ' LogOff or Cancel ends the loop. Retry, or no flag at all, falls through
                        ' and the loop repeats the request at once.
                        If LogOff Then
                            Exit While
                        ElseIf Cancel Then
                            Exit While
                        ElseIf Retry = True Then
                        End If

                    Else
                        Return objWsRet.GetStringData
                    End If
                Catch ex As Exception
                    ErrorOccured = True
                    ' Trace: the first and second exceptions retry with no UI, and the third shows
                    ' the form. Cancel then resets the count to 0 and exits. Any other choice sets
                    ' it to 2, so the next exception shows the form again.
                    intErrCt += 1
                    If intErrCt = 3 Then
                        objWsRet = New WSReturn
                        PopulateWsReturnErrorObject(objWsRet, Err.Number, ex)
                        ShowErrorLogForm(False, True, True, objWsRet.IsAdminLogin, SPErrorObject.TypeofError.InternalError, objWsRet.ErrorDescription, , ex)
                        If Cancel = True Then
                            intErrCt = 0
                            Exit While
                        Else
                            intErrCt = 2
                        End If
                    End If
                End Try
            End While
            ' Reached only after leaving the loop. The function then ends without a Return, so the
            ' caller gets Nothing, which means no lead sheet was obtained.
            wsSPService = Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' The result is assigned to the function name and returned when the method ends, and a failure
    ''' rethrows. The overload further down takes a String session key first and returns nothing.
    ''' </summary>
    Public Function SubmitEngagement(ByVal intEngagementId As Integer, ByVal intSendTo As Integer, ByVal intSendFor As Integer, ByVal strusername As String, ByVal intDomainStatusId As Integer) As Boolean
        Try
            Dim wsSPService As New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            SubmitEngagement = wsSPService.SubmitEngagement(Guid, intEngagementId, intSendTo, intSendFor, strusername, intDomainStatusId)
            wsSPService = Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region


#Region "Retrive Correct path"
    Public Function GetConString() As String
        Try
            'Make sure web.config of local hub and datamanagement have same code
            Dim strResult As String = ""
            Dim intTaxSoftwareType As Integer
            Dim intTaxYear As Integer
            Dim intTaxSoftwareVersion As Integer
            Dim strYear As String
            strResult = ""
            Return strResult
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function GetURL(ByVal intReturnType As Integer, ByVal intTaxsoftwaretype As Integer, ByVal intTaxYear As Integer) As String
        Try
            'Make sure web.config of local hub and datamanagement have same code
            Dim wsSPService As New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            wsSPService = Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' This overload is chosen when the second argument is a String. ErrorOccured is cleared before
    ''' the request and set if the request fails, then the exception is rethrown. The reply text is
    ''' returned as is.
    ''' </summary>
    Public Function GetURL(ByVal intEngagementId As Integer, ByVal CallBy As String) As String

        Try
            'Make sure web.config of local hub and datamanagement have same code
            Dim wsSPService As New EvriFen.development.SPDatabaseService
            Dim objWsRet As New PVPLibrary.WSReturn
            Dim strConString As String = ""
            Dim intHubcollectionId As Integer = 0
            Dim intCollecionId As Integer = 0
            Dim intEngTypeId As Integer = 0
            Dim intTaxYear As Integer = 0
            Dim intTaxsoftwareId As Integer = 0
            Dim objCollection As Collection
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            ErrorOccured = False
            strConString = wsSPService.GetURL(Guid, intEngagementId, CallBy)
            wsSPService = Nothing
            Return strConString
        Catch ex As Exception
            ErrorOccured = True
            Throw ex
        End Try
    End Function

#End Region

#Region "Get/Set Cookie"
    ''' <summary>
    ''' Takes Object so any proxy type can pass through. CookieContainer, Timeout and Credentials
    ''' are found by late binding at run time, and a proxy without them raises
    ''' MissingMemberException. The first call creates the spwscookie container and later calls
    ''' reuse it, so cookies from any earlier reply go out with later requests whatever the proxy
    ''' type. ResetVariable runs on both branches.
    ''' </summary>
    Public Sub SetCookieToWebService(ByVal objWs As Object)
        If spwscookie Is Nothing Then
            spwscookie = New System.Net.CookieContainer
            objWs.cookiecontainer = spwscookie
            objWs.timeout = -1
            ResetVariable()

        Else
            ' Reusing the same container object, rather than a copy, is what lets cookies set on
            ' one proxy appear on the next.
            objWs.cookiecontainer = spwscookie

            ' A Timeout of -1 means the client waits without limit. Every proxy that passes
            ' through here ends up with that setting.
            objWs.timeout = -1
            ResetVariable()

        End If
        ' DefaultCredentials carries the credentials of the account the program runs under, so
        ' servers using integrated authentication see that account on every proxy.
        objWs.Credentials = System.Net.CredentialCache.DefaultCredentials
    End Sub

    ''' <summary>
    ''' Replaces the container that all later proxies share. Passing Nothing starts an empty
    ''' container and drops earlier cookies. Passing a container adopts it as is, so cookies
    ''' gathered elsewhere are reused. The container now in use is returned.
    ''' </summary>
    Public Function SetCookie(ByVal value As Net.CookieContainer) As Net.CookieContainer
        If value Is Nothing Then
            spwscookie = New System.Net.CookieContainer
            Return spwscookie
        Else
            spwscookie = value
            Return value
        End If
    End Function
#End Region

#Region "Get data for State management"
    Public Function GetStates(ByVal intEngagementID As Integer) As DataSet
        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Dim objWsRet As New WSReturn
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            ' The DataSet comes back from the proxy as is, and failures rethrow.
            Return wsSPService.GetStates(Guid, intEngagementID)
        Catch ex As Exception
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function

    ''' <summary>
    ''' strStates goes as one String. A failure is not rethrown: it is turned into an envelope and
    ''' shown on the error log form. The method has no return type and yields Nothing in either
    ''' case.
    ''' </summary>
    Public Function SetStates(ByVal intEngagementID As Integer, ByVal strStates As String)
        Dim objWsRet As New WSReturn
        Dim wsSPService As EvriFen.development.SPDatabaseService

        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            wsSPService.SetStates(Guid, intEngagementID, strStates)
        Catch ex As Exception
            PopulateWsReturnErrorObject(objWsRet, Err.Number, ex)
            'Save Error Log PVP_ErrorLogInsert
            ShowErrorLogForm(False, True, True, objWsRet.IsAdminLogin, objWsRet.ErrorType, objWsRet.ErrorDescription, , objWsRet.ErrorObject)
        Finally
            wsSPService = Nothing
        End Try
    End Function

#End Region

#Region "SendForOCR"
    ''' <summary>
    ''' The two page-id lists are sent as Strings in the order given. A failure is shown on the
    ''' error log form rather than rethrown, so the return value cannot tell callers whether the
    ''' call worked.
    ''' </summary>
    Public Function SendForOCR(ByVal intEngagementID As Integer, _
    ByVal strEngPageIDForOCR As String, ByVal strEngPageIDNotForOCR As String)
        Dim objWsRet As New WSReturn
        Dim wsSPService As EvriFen.development.SPDatabaseService

        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            wsSPService.SendForOCR(Guid, intEngagementID, strEngPageIDForOCR, strEngPageIDNotForOCR)
        Catch ex As Exception
            PopulateWsReturnErrorObject(objWsRet, Err.Number, ex)
            'Save Error Log PVP_ErrorLogInsert
            ShowErrorLogForm(False, True, True, objWsRet.IsAdminLogin, objWsRet.ErrorType, objWsRet.ErrorDescription, , objWsRet.ErrorObject)
        Finally
            wsSPService = Nothing
        End Try
    End Function

#End Region


#Region "GoExportPartialForms"

    ''' <summary>
    ''' Returns the service's Boolean. blnStatus starts False, but an exception rethrows before the
    ''' Return, so False reaches the caller only when the service sends it.
    ''' </summary>
    Public Function SetExportPartial(ByVal intEngagementid As Integer, ByVal GoExportPartialForms As String) As Boolean
        Dim objSPMarshal As New EvriFen.DORLEVIKMarshalling
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Dim blnStatus As Boolean = False
        Dim byerror() As Byte
        Dim strError As String = ""
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            ' The text is sent compressed through DORLEVIKMarshalling.CompressString, not as plain
            ' text.
            byerror = objSPMarshal.CompressString(GoExportPartialForms)
            blnStatus = wsSPService.SaveDataPartialForms(Guid, intEngagementid, byerror)
        Catch ex As Exception
            Throw ex
        Finally
            objSPMarshal = Nothing
            wsSPService = Nothing
        End Try
        Return blnStatus
    End Function
    ''' <summary>
    ''' Reads the saved export data back as a compressed DataSet.
    ''' </summary>
    Public Function GetExportPartial(ByVal intEngId As Integer) As DataSet
        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Dim wsSPService As New EvriFen.development.SPDatabaseService
        wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
        wsSPService.Timeout = -1
        SetCookieToWebService(wsSPService)
        Dim result As Byte() = wsSPService.GetExportPartial(Guid, intEngId)
        Dim objds As DataSet = objDorleVikMarshal.DecompressDataSet(result)
        Return objds
    End Function
#End Region

#Region "GetTaxsoftwarePath"
    Public Function GetTaxsoftwarePath(ByVal intEngId As Integer) As DataSet
        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Dim objWsRet As New WSReturn
        Dim wsSPService As EvriFen.development.SPDatabaseService


        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            ' The reply is an envelope, and its DataSet is returned without checking ErrorType.
            objWsRet = objDorleVikMarshal.UnpackByte_WSReturn(wsSPService.GetTaxSoftwarePath(Guid, intEngId))
            Return objWsRet.DatasetObject
        Catch ex As Exception
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function
#End Region

#Region "Export Variance Calculation"
    ''' <summary>
    ''' Calls SPOtherService rather than SPDatabaseService. The Engagement reply is read with
    ''' UnpackByte_Engagement, and blnPopulateVarianceOnly is False when omitted.
    ''' </summary>
    Public Function CalculateOCR(ByVal intEngagementid As Integer, Optional ByVal blnPopulateVarianceOnly As Boolean = False) As Engagement
        Dim wsSPService As New EvriFen.Other.SPOtherService
        Dim ByArr() As Byte
        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Try
            'Make sure web.config of local hub and datamanagement have same code


            wsSPService.Url = GetPathURL("SPOtherService.asmx")
            SetCookieToWebService(wsSPService)
            ByArr = wsSPService.CalculateOCR(Guid, intEngagementid, blnPopulateVarianceOnly)
            Return objDorleVikMarshal.UnpackByte_Engagement(ByArr)
        Catch ex As Exception
            Throw ex
        Finally
            objDorleVikMarshal = Nothing
            wsSPService = Nothing
        End Try

    End Function
#End Region

    ''' <summary>
    ''' Takes the domain first but sends tax software first, to match GetPathofExport's order after
    ''' the session key. GetExportPath takes the other parameter order.
    ''' </summary>
    Public Function GetPathOfExport(ByVal intDomainId As Integer, ByVal intTaxsoftwareID As Integer, ByVal intTaxYear As Integer) As DataSet
        Try
            Dim wsSPService As New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            Dim dsData As DataSet = wsSPService.GetPathofExport(Guid, intTaxsoftwareID, intDomainId, intTaxYear)
            wsSPService = Nothing
            Return dsData
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Uses the same reordering as GetPathOfExport, with intToFrom sent last.
    ''' </summary>
    Public Function GetExportFilePaths(ByVal intDomainId As Integer, ByVal intTaxsoftwareID As Integer, ByVal intTaxYear As Integer, ByVal intToFrom As Integer) As DataSet
        Try
            Dim wsSPService As New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            Dim dsData As DataSet = wsSPService.GetExportFilePaths(Guid, intTaxsoftwareID, intDomainId, intTaxYear, intToFrom)
            wsSPService = Nothing
            Return dsData
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function GetControlNumber(ByVal intEngagementId As Integer) As DataSet
        Try
            Dim wsSPService As New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            ' Sends only the engagement id, with no session key.
            Dim dsData As DataSet = wsSPService.GetControlNumber(intEngagementId)
            wsSPService = Nothing
            Return dsData
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function GetLacIDFile(ByVal strFileName As String, ByVal intEngID As Integer) As Byte()
        Try
            Dim wsSPService As New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            ' The service takes the engagement id as text, so it is converted with CStr, and the
            ' file name goes before it. The bytes are returned unprocessed.
            Dim bytdata() As Byte = wsSPService.GetLacFile(Guid, strFileName, CStr(intEngID))
            wsSPService = Nothing
            Return bytdata
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function GetExportSkipData(ByVal intEngagementID As Integer) As DataSet
        Dim objDorleVikMarshal As New DORLEVIKMarshalling

        Try
            Dim wsSPService As New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            ' The reply is a compressed DataSet, decompressed inline. Failures rethrow.
            Return objDorleVikMarshal.DecompressDataSet(wsSPService.GetExportSkipData(Guid, intEngagementID))
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Calls RENVIVANService with the caller's session value rather than the Guid property.
    ''' </summary>
    Public Function GetWizardURL(ByVal strGuid As String, ByVal intEngagementID As Integer) As String
        Try
            'Make sure web.config of local hub and datamanagement have same code
            Dim wsSPService As New EvriFen.RENVIVANService.RENVIVANService
            Dim strConString As String = ""
            ' The proxy is pointed at spvservice.asmx here, while GetFaxFormFieldName points the
            ' same proxy type at RENVIVANService.asmx.
            wsSPService.Url = GetPathURL("spvservice.asmx")
            SetCookieToWebService(wsSPService)
            strConString = wsSPService.GetWizardURL(strGuid, intEngagementID, "E")
            wsSPService = Nothing
            Return strConString
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Proxy setup sits outside the Try, so a setup failure propagates. A failed call, however,
    ''' returns the empty DataSet created above, so callers see an empty DataSet instead of an
    ''' exception.
    ''' </summary>
    Public Function GetDiagnosticData(ByVal guid As String, ByVal intEngagementID As Integer) As DataSet
        Dim wsSPService As New EvriFen.development.SPDatabaseService
        wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
        SetCookieToWebService(wsSPService)
        Dim dsDiagnostic As New DataSet

        Try
            dsDiagnostic = wsSPService.GetDiagnosticData(guid, intEngagementID)
            Return dsDiagnostic
        Catch ex As Exception
            Return dsDiagnostic
        End Try
    End Function

    ''' <summary>
    ''' BitVerified is text read with CBool and sent as 1 or 0. Example: "True" sends 1 and "0"
    ''' sends 0. Text that is neither a Boolean nor a number raises InvalidCastException, which is
    ''' rethrown.
    ''' </summary>
    Public Sub UpdateDiagnosticData(ByVal StrGuid As String, ByVal StrEngagementId As String, ByVal StrEngagementDiagId As String, ByVal BitVerified As String)
        Try
            Dim wsSPService As New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            wsSPService.UpdateDiagnosticData(StrGuid, StrEngagementId, StrEngagementDiagId, IIf(CBool(BitVerified), 1, 0))
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function GetSPPolicy(ByVal sessionid As String, ByVal intDomainID As Integer, ByVal intEngagementTypeID As Integer) As DataSet
        Try
            Dim wsSPService As New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            ' Returns the plain DataSet from GetSPPolicy. GetSPPolicyData below takes the same
            ' domain and engagement-type inputs but reads a compressed reply.
            Dim dsData As DataSet = wsSPService.GetSPPolicy(Guid, intDomainID, intEngagementTypeID)
            wsSPService = Nothing
            Return dsData
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function GetImage(ByVal intEngagementID As Integer, ByVal intEngagementPageID As Integer, ByVal blnIsThumbnail As Boolean) As System.Drawing.Image
        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            ' The image bytes from the service are turned into an Image by UnpackByte_Image.
            ' blnIsThumbnail is forwarded as given.
            Return objDorleVikMarshal.UnpackByte_Image(wsSPService.GetImage(Guid, intEngagementID, intEngagementPageID, blnIsThumbnail))
        Catch ex As Exception
            Throw ex
        Finally
            wsSPService = Nothing
            objDorleVikMarshal = Nothing
        End Try
    End Function

    Public Function GetProfxDefaultOption(ByVal sessionid As String, ByVal intDomainID As Integer, ByVal intTaxYear As Integer) As DataSet
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            ' The DataSet for the domain and year is returned exactly as the proxy gives it.
            Dim ds As DataSet = wsSPService.GetProfxDefaultOptions(Guid, intDomainID, intTaxYear)
            Return ds
        Catch ex As Exception
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function

#Region "AddImages.asmx"
    ''' <summary>
    ''' The methods in this region take the session key as an argument instead of reading Guid, and
    ''' each builds a new proxy of the localhost AddImages type. This one returns the service's
    ''' response text unchanged.
    ''' </summary>
    Public Function AddImagesValidity(ByVal guid As String, ByVal intEngagementID As Integer, ByVal intDomainId As Integer) As String
        Try
            Dim wsSPService As New EvriFen.localhost.AddImages
            wsSPService.Url = GetPathURL("AddImages.asmx")
            SetCookieToWebService(wsSPService)
            Dim strresponse As String = ""
            strresponse = wsSPService.AddImagesValidity(guid, intEngagementID, intDomainId)
            Return strresponse
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function GetNoofPages(ByVal guid As String, ByVal intEngagementID As Integer) As DataSet
        Try
            Dim wsSPService As New EvriFen.localhost.AddImages
            wsSPService.Url = GetPathURL("AddImages.asmx")
            SetCookieToWebService(wsSPService)
            ' The page data comes back as a plain DataSet.
            Dim ds As DataSet = wsSPService.GetNoofPages(guid, intEngagementID)
            Return ds
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' intPages is a Short, so counts above 32767 cannot be passed in.
    ''' </summary>
    Public Function TotalPagesAddedBinder(ByVal guid As String, ByVal intEngagementID As Integer, ByVal intPages As Short) As Boolean
        Try
            Dim wsSPService As New EvriFen.localhost.AddImages
            wsSPService.Url = GetPathURL("AddImages.asmx")
            SetCookieToWebService(wsSPService)
            Return wsSPService.TotalPagesAddedBinder(guid, intEngagementID, intPages)
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Function

    Public Function GetPublicationData(ByVal guid As String, ByVal intEngagementID As Integer) As DataSet
        Try
            Dim wsSPService As New EvriFen.localhost.AddImages
            wsSPService.Url = GetPathURL("AddImages.asmx")
            SetCookieToWebService(wsSPService)
            ' The DataSet is returned as the proxy gives it, and failures rethrow.
            Dim ds1 As DataSet = wsSPService.GetPublicationData(guid, intEngagementID)
            Return ds1
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Sends the whole byte array in one request, with blnCreateFile forwarded as given. There is
    ''' no return type, so callers get Nothing, and only an exception signals failure.
    ''' </summary>
    Public Function UploadFile(ByVal guid As String, ByVal intEngagementID As Integer, ByVal strFileName As String, ByVal arrFiledata() As Byte, ByVal blnCreateFile As Boolean)
        Try
            Dim wsSPService As New EvriFen.localhost.AddImages
            wsSPService.Url = GetPathURL("AddImages.asmx")
            SetCookieToWebService(wsSPService)
            wsSPService.UploadFile(guid, intEngagementID, strFileName, arrFiledata, blnCreateFile)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Any failure, including a FileName of Nothing or a failed call, returns Nothing instead of
    ''' throwing, so callers must test the result.
    ''' </summary>
    Public Function CreatePagesAndThumbnail(ByVal guid As String, ByVal objDocInfo As PVPLibrary.DocumentInfo, ByVal FileType As String, ByVal intEngagementID As Integer, ByVal strDomain As String, ByVal intSecNo As Int32) As PVPLibrary.DocumentInfo
        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Dim byArr() As Byte
        Dim objDocinfoReturn As PVPLibrary.DocumentInfo = Nothing

        Try
            ' Each apostrophe in FileName is doubled before packing. For example, a'b.pdf becomes
            ' a''b.pdf.
            objDocInfo.FileName = objDocInfo.FileName.Replace("'", "''")
            byArr = objDorleVikMarshal.packByte_EngagementDocInfo(objDocInfo)
            Dim wsSPService As New EvriFen.localhost.AddImages
            wsSPService.Url = GetPathURL("AddImages.asmx")
            SetCookieToWebService(wsSPService)
            objDocinfoReturn = objDorleVikMarshal.UnpackByte_EngagementDocInfo(wsSPService.CreatePagesAndThumbnail(guid, byArr, FileType, intEngagementID, strDomain, intSecNo))
        Catch ex As Exception
            objDocinfoReturn = Nothing
        Finally
            objDorleVikMarshal = Nothing
        End Try

        Return objDocinfoReturn
    End Function


    ''' <summary>
    ''' Doubles apostrophes in the local strfilename the same way, so a'b.xls becomes a''b.xls. Any
    ''' failure yields False, so False can mean either a refusal from the service or an error.
    ''' </summary>
    Public Function UpdateBinderfileDetails(ByVal guid As String, ByVal intEngagementID As Integer, ByVal strfilename As String, ByVal intnoofPages As Integer, ByVal Filetype As Short, ByVal intSocDocType As Short, ByVal intIsEmail As Integer) As Boolean
        Try
            UpdateBinderfileDetails = False
            strfilename = strfilename.Replace("'", "''")
            Dim wsSPService As New EvriFen.localhost.AddImages
            wsSPService.Url = GetPathURL("AddImages.asmx")
            SetCookieToWebService(wsSPService)
            UpdateBinderfileDetails = wsSPService.UpdateBinderfileDetails(guid, intEngagementID, strfilename, intnoofPages, Filetype, intSocDocType, intIsEmail)
        Catch ex As Exception
            UpdateBinderfileDetails = False
        End Try
    End Function

    ''' <summary>
    ''' On failure strresponse has never been assigned, so the caller gets Nothing instead of an
    ''' exception.
    ''' </summary>
    Public Function UpdateFile(ByVal guid As String, ByVal intEngagementID As Integer, ByVal intUserId As Integer, ByVal strSendOcr As String, ByVal strFileName As String, ByVal strSendRENVIVAN As String, ByVal strFilePath As String, ByVal blnOlnlyExcel As Boolean, ByVal intnoofExcelSheets As Integer) As String
        Dim strresponse As String
        Try
            Dim wsSPService As New EvriFen.localhost.AddImages
            wsSPService.Url = GetPathURL("AddImages.asmx")
            SetCookieToWebService(wsSPService)
            strresponse = wsSPService.UpdateFile(guid, intEngagementID, intUserId, strSendOcr, strFileName, strSendRENVIVAN, strFilePath, blnOlnlyExcel, intnoofExcelSheets)
            Return strresponse
        Catch ex As Exception
            Return strresponse
        End Try
    End Function

    ''' <summary>
    ''' This overload is picked by its leading String session key and eight arguments. It returns
    ''' nothing, and failures rethrow.
    ''' </summary>
    Public Function SubmitEngagement(ByVal guid As String, ByVal intEngagementID As Integer, ByVal ChkNotifybymailValue As String, ByVal ChkMakeCCtoownerValue As String, ByVal strNeedsRENVIVAN As String, ByVal intSPVprocessedBy As Integer, ByVal intReturnSentForOCR As Integer, ByVal blnOlnlyExcel As Boolean)
        Try
            Dim wsSPService As New EvriFen.localhost.AddImages
            wsSPService.Url = GetPathURL("AddImages.asmx")
            SetCookieToWebService(wsSPService)
            wsSPService.SubmitEngagement(guid, intEngagementID, ChkNotifybymailValue, ChkMakeCCtoownerValue, strNeedsRENVIVAN, intSPVprocessedBy, intReturnSentForOCR, blnOlnlyExcel)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function CheckJobsStatus(ByVal guid As String, ByVal intEngagementID As Integer) As String
        Try
            Dim wsSPService As New EvriFen.localhost.AddImages
            wsSPService.Url = GetPathURL("AddImages.asmx")
            SetCookieToWebService(wsSPService)
            ' The status comes back as text and is returned unchanged.
            Dim strStatus As String = wsSPService.CheckJobsStatus(guid, intEngagementID)
            Return strStatus
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function CheckResubmitValidity(ByVal guid As String, ByVal intEngagementID As Integer, ByVal blnBinder As Boolean) As String
        Try
            Dim wsSPService As New EvriFen.localhost.AddImages
            wsSPService.Url = GetPathURL("AddImages.asmx")
            SetCookieToWebService(wsSPService)
            Dim strresponse As String = ""
            ' blnBinder is forwarded as given, and the response text is returned unchanged.
            strresponse = wsSPService.CheckResubmitValidity(guid, intEngagementID, blnBinder)
            Return strresponse
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function GetProcessedby(ByVal guid As String, ByVal intEngagementID As Integer) As DataSet
        Try
            Dim wsSPService As New EvriFen.localhost.AddImages
            wsSPService.Url = GetPathURL("AddImages.asmx")
            SetCookieToWebService(wsSPService)
            ' The DataSet is returned as the proxy gives it.
            Dim ds As DataSet = wsSPService.GetProcessedby(guid, intEngagementID)
            Return ds
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Uses the sessionid argument as the session key. There is no return type, so only exceptions
    ''' report failure.
    ''' </summary>
    Public Function ResubmitProcess(ByVal sessionid As String, ByVal strBinderTofull As String, ByVal intEngagementID As Integer, ByVal strSC As String, ByVal blnFileUploaded As Boolean, ByVal strNotesAdded As String, ByVal intUserid As Integer)
        Try
            Dim wsSPService As New EvriFen.localhost.AddImages
            wsSPService.Url = GetPathURL("AddImages.asmx")
            SetCookieToWebService(wsSPService)
            wsSPService.ResubmitProcess(sessionid, strBinderTofull, intEngagementID, strSC, blnFileUploaded, strNotesAdded, intUserid)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region "Save Reference Form Id"
    Public Sub UpdateReferenceFormID(ByVal StrGuid As String, ByVal IntEngID As Integer, ByVal IntEngagementFormId1 As Integer, ByVal IntEngagementFormId2 As Integer)
        Try
            Dim wsSPService As New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            ' The caller's StrGuid is the session key, and both form ids are sent in the order
            ' given.
            wsSPService.UpdateReferenceFormID(StrGuid, IntEngID, IntEngagementFormId1, IntEngagementFormId2)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Rating Functions"
    ''' <summary>
    ''' Get the data for fb rating screen on loading
    ''' </summary>
    Public Function GetRatingCategoryData(ByVal strguid As String, ByVal intCategoryCodeID As Integer, ByVal intEngagementID As Integer, ByVal blnIsEngRated As Boolean) As DataSet
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            wsSPService.Timeout = -1
            SetCookieToWebService(wsSPService)
            ' The caller's strguid is sent rather than the Guid property, and blnIsEngRated is
            ' forwarded as given.
            Return wsSPService.GetRatingCategory(strguid, intCategoryCodeID, intEngagementID, blnIsEngRated)
        Catch ex As Exception
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function

    Public Function GetRatingItemisedDataAtLoad(ByVal strguid As String, ByVal intEngagementID As Integer, ByVal intCategoryCodeID As Integer) As DataSet
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            wsSPService.Timeout = -1
            SetCookieToWebService(wsSPService)
            ' The argument order is session, engagement, category, whereas GetRatingCategoryData
            ' puts the category before the engagement.
            Return wsSPService.GetRatingItemisedDataAtLoad(strguid, intEngagementID, intCategoryCodeID)
        Catch ex As Exception
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Get the data for FB reporting sheet
    ''' </summary>
    Public Function GetDataAtReportLoadScreen(ByVal strguid As String) As DataSet
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            wsSPService.Timeout = -1
            SetCookieToWebService(wsSPService)
            ' Only the caller's session key is sent. The DataSet comes back as the proxy gives it.
            Return wsSPService.GetDataAtReportLoadScreen(strguid)
        Catch ex As Exception
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function

    ''' <summary>
    ''' To get the data for FB report
    ''' </summary>
    Public Function GetRatingReport(ByVal strguid As String, ByVal intTaxYear As Integer, ByVal intCategoryID As Integer) As DataSet
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            wsSPService.Timeout = -1
            SetCookieToWebService(wsSPService)
            ' Tax year then category follow the session key.
            Return wsSPService.GetRatingReport(strguid, intTaxYear, intCategoryID)
        Catch ex As Exception
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function
#End Region

#Region "Checklist Functions"
    ''' <summary>
    ''' Decompresses the checklist reply. The Finally disposes the proxy, then forces a full garbage
    ''' collection and waits for pending finalizers, which blocks the calling thread until they
    ''' finish, on every call.
    ''' </summary>
    Public Function GetChecklistDataSet(ByVal intEngagementID As Integer) As DataSet
        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Dim byResult() As Byte
        Dim dsChecklist As DataSet
        Dim wsSPService As EvriFen.development.SPDatabaseService

        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            byResult = wsSPService.GetChecklistDataSet(Guid, intEngagementID)
            dsChecklist = objDorleVikMarshal.DecompressDataSet(byResult)
            Return dsChecklist
        Catch ex As Exception
            Throw ex
        Finally
            objDorleVikMarshal = Nothing

            ' The IsNot Nothing test covers the case where the constructor threw before
            ' wsSPService was assigned.
            If (wsSPService IsNot Nothing) Then
                wsSPService.Dispose()
                wsSPService = Nothing

            End If

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try
    End Function

    Public Function GetSPPolicyData(ByVal intDomainID As Integer, ByVal intEngagementTypeID As Integer) As DataSet
        Dim objDorleVikMarshal As New DORLEVIKMarshalling

        Dim wsSPService As EvriFen.development.SPDatabaseService

        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)

            ' The compressed reply is decompressed inline, and the Finally below applies the same
            ' Dispose and forced collection as GetChecklistDataSet.
            Return objDorleVikMarshal.DecompressDataSet(wsSPService.GetSPPolicyData(Guid, intDomainID, intEngagementTypeID))

        Catch ex As Exception
            Throw ex
        Finally
            objDorleVikMarshal = Nothing

            If (wsSPService IsNot Nothing) Then
                wsSPService.Dispose()
                wsSPService = Nothing

            End If

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try
    End Function

    Public Function GetSPPolicyDetails(ByVal intEngagementID As Integer, ByVal blnIsResubmit As Boolean) As DataSet
        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Dim wsSPService As EvriFen.development.SPDatabaseService

        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)

            ' blnIsResubmit is forwarded as given, and the compressed reply is decompressed before
            ' the cleanup in Finally runs.
            Return objDorleVikMarshal.DecompressDataSet(wsSPService.GetSPPolicyDetails(Guid, intEngagementID, blnIsResubmit))

        Catch ex As Exception
            Throw ex
        Finally
            objDorleVikMarshal = Nothing

            If (wsSPService IsNot Nothing) Then
                wsSPService.Dispose()
                wsSPService = Nothing

            End If

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End Try
    End Function
    ''' <summary>
    ''' arrQueries goes to the service in one request as an array of strings. It is followed by the
    ''' same Dispose and forced collection.
    ''' </summary>
    Public Function SaveCheckListData(ByVal arrQueries() As String, ByVal intEngagementID As Integer) As Boolean
        Dim wsSPService As EvriFen.development.SPDatabaseService

        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            Return wsSPService.SaveCheckListData(Guid, arrQueries, intEngagementID)
        Catch ex As Exception
            Throw ex
        Finally
            If (wsSPService IsNot Nothing) Then
                wsSPService.Dispose()
                wsSPService = Nothing

            End If

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()
        End Try
    End Function

#End Region

#Region "EngagementIndex"
    Public Function PopulateEngagementIndexDataSet(ByVal lngEngId As Long, ByVal blnCustomEngagement As Boolean) As DataSet
        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Dim wsSPService As New EvriFen.development.SPDatabaseService
        wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
        wsSPService.Timeout = -1
        SetCookieToWebService(wsSPService)
        ' The reply is an envelope, and its DataSet is returned without an ErrorType check. There
        ' is no Try, so failures propagate.
        Dim byArr() As Byte = wsSPService.PopulateEngagementIndexDataSet(Guid, lngEngId, blnCustomEngagement)
        Dim objWsRet As PVPLibrary.WSReturn = objDorleVikMarshal.UnpackByte_WSReturn(byArr)
        Return objWsRet.DatasetObject
    End Function

    Public Function PopulatePreDefinedIndexDescription(ByVal intEngID As Integer, ByVal DomainID As Integer) As DataSet
        Dim objDorleVikMarshal As New DORLEVIKMarshalling
        Dim wsSPService As New EvriFen.development.SPDatabaseService
        wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
        wsSPService.Timeout = -1
        SetCookieToWebService(wsSPService)
        ' Engagement then domain follow the session key. The envelope's DataSet is returned
        ' unchecked.
        Dim byArr() As Byte = wsSPService.PopulatePreDefinedIndexDescription(Guid, intEngID, DomainID)
        Dim objWsRet As PVPLibrary.WSReturn = objDorleVikMarshal.UnpackByte_WSReturn(byArr)
        Return objWsRet.DatasetObject
    End Function

    ''' <summary>
    ''' ErrorOccured is cleared on entry and set only when an exception escapes. The Integer result
    ''' comes from the service.
    ''' </summary>
    Public Function EditTreeNode(ByVal strIndexNumber As String, ByVal strIndexName As String, ByVal intCurrentIndexId As Integer,
    ByVal intUserID As Integer, ByVal lngEngId As Integer) As Integer
        ErrorOccured = False
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("Spdatabaseservice.asmx")
            wsSPService.Timeout = -1
            SetCookieToWebService(wsSPService)
            Dim intresult As Integer = wsSPService.EditTreeNode(Guid, strIndexNumber, strIndexName, intCurrentIndexId, intUserID, lngEngId)
            Return intresult
        Catch ex As Exception
            ErrorOccured = True
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function

    Public Function AddTreeNode(ByVal intEngID As Integer, ByVal strIndexNumber As String, ByVal strIndexName As String,
    ByVal intParentIndexId As Integer, ByVal intUserID As Integer) As Integer
        ErrorOccured = False
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("Spdatabaseservice.asmx")
            wsSPService.Timeout = -1
            SetCookieToWebService(wsSPService)
            ' strIndexNumber is this method's second parameter, but it goes last in the request,
            ' after the user id. Keep that placement if either signature changes.
            Dim intresult As Integer = wsSPService.AddTreeNode(Guid, intEngID, strIndexName, intParentIndexId, intUserID, strIndexNumber)
            Return intresult
        Catch ex As Exception
            ErrorOccured = True
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function

    Public Function DeleteTreeNode(ByVal intCurrentIndexId As Integer, ByVal lngEngId As Integer) As Integer
        ErrorOccured = False
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("Spdatabaseservice.asmx")
            wsSPService.Timeout = -1
            SetCookieToWebService(wsSPService)
            ' The index id comes before the engagement here, matching this method's own parameter
            ' order.
            Dim intresult As Integer = wsSPService.DeleteTreeNode(Guid, intCurrentIndexId, lngEngId)
            Return intresult
        Catch ex As Exception
            ErrorOccured = True
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function

    Public Function AddPredefineWorkPaper(ByVal intDomainID As Integer, ByVal intEngID As Integer, ByVal strIndexNumber As String,
    ByVal strIndexName As String, ByVal strDescription As String, ByVal intUserID As Integer) As Boolean
        ErrorOccured = False
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("Spdatabaseservice.asmx")
            wsSPService.Timeout = -1
            SetCookieToWebService(wsSPService)
            Dim blnresult As Boolean = False
            ' The service method is AddNewPredefineWorkPaper. This method returns True only when
            ' the reply is True, otherwise False.
            blnresult = wsSPService.AddNewPredefineWorkPaper(Guid, intDomainID, intEngID, strIndexNumber, strIndexName, strDescription, intUserID)
            If blnresult = True Then
                Return True
            End If
            Return False
        Catch ex As Exception
            ErrorOccured = True
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function

    Public Function EditPredefineWorkPaper(ByVal intPredefineIndexID As Integer, ByVal strIndexNumber As String,
    ByVal strIndexName As String, ByVal intUserID As Integer, ByVal intEngId As Integer, ByVal strDescription As String) As Boolean
        ErrorOccured = False
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("Spdatabaseservice.asmx")
            wsSPService.Timeout = -1
            SetCookieToWebService(wsSPService)
            Dim blnresult As Boolean = False
            ' The arguments follow the session key in this method's own parameter order.
            blnresult = wsSPService.EditPredefineWorkPaper(Guid, intPredefineIndexID, strIndexNumber, strIndexName, intUserID, intEngId, strDescription)
            If blnresult = True Then
                Return True
            End If
            Return False
        Catch ex As Exception
            ErrorOccured = True
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Returns True whenever the request completes without an exception, so nothing from the
    ''' service decides the result. blnFromSerCenter is text and defaults to "N"; blnRemoveSignOff
    ''' and blnUpdateAll default to False.
    ''' </summary>
    Public Function SaveSignOff(ByVal intEngID As Integer, ByVal strPageID As String, ByVal strSignOffLevel As String,
    ByVal strLastLevel As String, ByVal intSignOffBy As Integer, ByVal strSignOffName As String, ByVal dtCreatedOn As Date,
    ByVal blnSaveUpdate As Boolean, Optional ByVal blnRemoveSignOff As Boolean = False, Optional ByVal blnUpdateAll As Boolean = False,
    Optional ByVal blnFromSerCenter As String = "N") As Boolean

        ErrorOccured = False
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("Spdatabaseservice.asmx")
            wsSPService.Timeout = -1
            SetCookieToWebService(wsSPService)

            wsSPService.SaveSignOff(Guid, intEngID, strPageID, strSignOffLevel, strLastLevel, intSignOffBy, strSignOffName,
            dtCreatedOn, blnSaveUpdate, blnRemoveSignOff, blnUpdateAll, blnFromSerCenter)
            Return True
        Catch ex As Exception
            ErrorOccured = True
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function

    ''' <summary>
    ''' The page id is an Integer here, while SaveSignOff takes it as a String.
    ''' </summary>
    Public Function PopulateSignOffHistory(ByVal intEngID As Integer, ByVal intPageID As Integer, ByVal strSignOffLevel As String) As DataSet
        Dim dsSignOffhistory As New DataSet
        ErrorOccured = False
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("Spdatabaseservice.asmx")
            wsSPService.Timeout = -1
            SetCookieToWebService(wsSPService)

            dsSignOffhistory = wsSPService.PopulateSignOffHistory(Guid, intEngID, intPageID, strSignOffLevel)

            Return dsSignOffhistory
        Catch ex As Exception
            ErrorOccured = True
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Uses the AddImages.AddImages proxy type, not the localhost AddImages type, with Guid as the
    ''' session key. Nothing is returned explicitly, so callers get 0 after a completed call.
    ''' Failures rethrow.
    ''' </summary>
    Public Function AddWorksheet(ByVal intEngagementID As Integer, ByVal strWorkbookname As String, ByVal strsheetNames() As String) As Integer
        Dim objSPMarshal As New DORLEVIKMarshalling
        Dim wsSPService As EvriFen.AddImages.AddImages


        Try
            'Make sure web.config of local hub and datamanagement have same code

            wsSPService = New EvriFen.AddImages.AddImages
            wsSPService.Url = GetPathURL("addimages.asmx")
            SetCookieToWebService(wsSPService)
            Call wsSPService.AddWorksheet(Guid, intEngagementID, strWorkbookname, strsheetNames)

        Catch ex As Exception
            Throw ex
        Finally
            wsSPService = Nothing
            objSPMarshal = Nothing
        End Try

    End Function

    ''' <summary>
    ''' A failure is written to Debug output and the function ends without a Return, so the caller
    ''' gets 0, the same as a 0 from the service.
    ''' </summary>
    Public Function RenameSheetName(ByVal intEngagementID As Integer, ByVal intEngagementPageID As Integer, ByVal strNewExcelSheetName As String, ByVal strExcelFileName As String) As Integer
        Dim intResult As Integer = 0
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            intResult = wsSPService.RenameSheetNameInPages(Guid, intEngagementID, intEngagementPageID, strNewExcelSheetName, strExcelFileName)
            Return intResult

        Catch ex As Exception
            Debug.WriteLine(ex.Message)
        Finally
            wsSPService = Nothing
        End Try
    End Function

    ''' <summary>
    ''' dspath is replaced by the reply on success, and a failure rethrows, so the empty starting
    ''' DataSet never reaches the caller.
    ''' </summary>
    Public Function SPDomainDefaultInputOption(ByVal intDomainID As Integer, ByVal intEngagementTypeId As Integer, ByVal intTaxSoftwareId As Integer, ByVal intTaxYear As Integer) As DataSet
        Dim dspath As New DataSet
        Try
            Dim wsSPService As New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("SPDatabaseService.asmx")
            wsSPService.Timeout = -1
            SetCookieToWebService(wsSPService)
            dspath = wsSPService.SPDomainDefaultInputOption(Guid, intDomainID, intEngagementTypeId, intTaxSoftwareId, intTaxYear)
        Catch ex As Exception
            Throw ex
        End Try
        Return dspath
    End Function

    ''' <summary>
    ''' Takes the same inputs and has the same shape as SPDomainDefaultInputOption, but calls
    ''' SPDefaultInputOption on the service.
    ''' </summary>
    Public Function SPDefaultInputOption(ByVal intDomainID As Integer, ByVal intEngagementTypeId As Integer, ByVal intTaxSoftwareId As Integer, ByVal intTaxYear As Integer) As DataSet
        Dim dspath As New DataSet
        Try
            Dim wsSPService As New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("SPDatabaseService.asmx")
            wsSPService.Timeout = -1
            SetCookieToWebService(wsSPService)
            dspath = wsSPService.SPDefaultInputOption(Guid, intDomainID, intEngagementTypeId, intTaxSoftwareId, intTaxYear)
        Catch ex As Exception
            Throw ex
        End Try
        Return dspath
    End Function

    ''' <summary>
    ''' The Boolean comes from the service for the domain. Failures rethrow, so the False default is
    ''' not returned on error.
    ''' </summary>
    Public Function LaunchAppByNewMethod(ByVal intDomainID As Integer) As Boolean
        Dim blnExist As Boolean = False
        Try
            Dim wsSPService As New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("SPDatabaseService.asmx")
            wsSPService.Timeout = -1
            SetCookieToWebService(wsSPService)
            blnExist = wsSPService.LaunchAppByNewMethod(Guid, intDomainID)
        Catch ex As Exception
            Throw ex
        End Try
        Return blnExist
    End Function

    ''' <summary>
    ''' Returns the service's Boolean for the engagement. Failures rethrow.
    ''' </summary>
    Public Function Is1040NR(ByVal intEngId As Integer) As Boolean
        Dim blnExist As Boolean = False
        Try
            Dim wsSPService As New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("SPDatabaseService.asmx")
            wsSPService.Timeout = -1
            SetCookieToWebService(wsSPService)
            blnExist = wsSPService.Is1040NR(Guid, intEngId)
        Catch ex As Exception
            Throw ex
        End Try
        Return blnExist
    End Function

    ''' <summary>
    ''' The caller's StrGuid is the session key. The Integer reply is returned as given.
    ''' </summary>
    Public Function UpdateReSubmitData(ByVal StrGuid As String, ByVal IntEngagementId As Integer, ByVal IntDiffExist As Integer, ByVal IntEditedBy As Integer, ByVal IntReSubmitID As Integer) As Integer
        Try
            Dim intCount As Integer
            Dim wsSPService As New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            intCount = wsSPService.UpdateReSubmitData(StrGuid, IntEngagementId, IntDiffExist, IntEditedBy, IntReSubmitID)
            Return intCount
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Public Function GetProcessorDetails(ByVal sessionid As String, ByVal intEngagementID As Integer) As DataSet
        Try
            Dim wsSPService As New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            ' The DataSet is returned as the proxy gives it.
            Dim dsData As DataSet = wsSPService.GetProcessorDetails(Guid, intEngagementID)
            wsSPService = Nothing
            Return dsData
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ' Getting all the print options from database
    Public Function GetPrintOptions(ByVal IntDomainId As Integer, ByVal intEngagementid As Integer, ByVal intIsSPEL As Integer) As DataSet
        Dim dsdata As New DataSet
        Try
            Dim wsSPService As New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            ' intIsSPEL is forwarded as given, and the DataSet is returned unchanged.
            dsdata = wsSPService.GetPrintOptions(Guid, IntDomainId, intEngagementid, intIsSPEL)
            Return dsdata
        Catch Ex As Exception
            Throw Ex
        End Try
    End Function

    ' Saving all the print options selected by the user
    Public Sub SavePrintOptions(ByVal IntDomainId As Integer, ByVal intEngagementid As Integer, ByVal intScanPDFWithRef As Integer,
                                ByVal intScanPDFWithoutRef As Integer, ByVal intScanPDFRefType As Integer, ByVal intPrintDiagnostics1040Scan As Integer,
                                ByVal intPrintNotesSPE As Integer, ByVal intIsSPEL As Integer)
        Try
            Dim wsSPService As New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            ' All option values go as Integers in the order declared, after the session key,
            ' domain and engagement.
            wsSPService.SavePrintOptions(Guid, IntDomainId, intEngagementid, intScanPDFWithRef, intScanPDFWithoutRef,
                                         intScanPDFRefType, intPrintDiagnostics1040Scan, intPrintNotesSPE, intIsSPEL)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Data Analytics Extensions"

    Public Function PopulateEngDataForPro(ByVal intEngagementId As Integer) As DataSet
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            ' The DataSet is returned exactly as the proxy gives it.
            Return wsSPService.PopulateEngDataForPro(Guid, intEngagementId)
        Catch ex As Exception
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function
#End Region

#Region "Currency Conversion"

    Public Function GetForeignCurrAmtDetails(ByVal intEngagementID As Integer) As DataSet
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            ' The third argument is a fixed text key that this class always sends. The DataSet is
            ' returned as given.
            Return wsSPService.GetForeignCurrencyAmounts(Guid, intEngagementID, "ForCurrAmts")
        Catch ex As Exception
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function

    Public Function CurrencyPopulateStatus(ByVal intEngagementID As Integer, ByVal UpdateVal As Boolean) As Boolean
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            ' UpdateVal is forwarded, and the service's Boolean is returned.
            Return wsSPService.PopulateCurrencyStatus(Guid, intEngagementID, UpdateVal)
        Catch ex As Exception
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function

#End Region

#Region "groupdata"

    Public Function GetOrganizerPageId(ByVal intEngagementID As Integer) As Integer
        Dim wsSPService As EvriFen.development.SPDatabaseService
        Try
            wsSPService = New EvriFen.development.SPDatabaseService
            wsSPService.Url = GetPathURL("spdatabaseservice.asmx")
            SetCookieToWebService(wsSPService)
            ' The Integer reply is returned unchanged.
            Return wsSPService.GetOrganizerPageId(Guid, intEngagementID)
        Catch ex As Exception
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Calls RENVIVANService, not SPDatabaseService. The DataSet is returned as the proxy gives it.
    ''' </summary>
    Public Function GetFaxFormFieldName(ByVal intEngagementID As Integer, ByVal intFaxFormID As Integer, ByVal intTaxYear As Integer) As DataSet
        Dim objWsMarshal As New DORLEVIKMarshalling
        Dim wsSPService As New EvriFen.RENVIVANService.RENVIVANService
        Try

            wsSPService.Url = GetPathURL("RENVIVANService.asmx")
            SetCookieToWebService(wsSPService)
            ' The session key here is the Guid property, whereas GetWizardURL takes it from the
            ' caller.
            Return wsSPService.GetFaxFormFieldName(Guid, intEngagementID, intFaxFormID, intTaxYear)
        Catch ex As Exception
            Throw ex
        Finally
            wsSPService = Nothing
        End Try
    End Function

#End Region

End Class
