''' <summary>
''' Wraps remote web service proxies to load engagements, OCR templates, drop-down lists, page
''' images, proforma data and foreign-tax data, and to save engagements and record wizard updates
''' and audit entries. Most calls build a proxy, give it a URL from GetPathURL and the shared cookie
''' container through InitializeWebService and SetCookieToWebService, then unpack the compressed
''' reply with a DORLEVIKMarshalling instance. Saving is a pipeline: SendForSave clones the
''' engagement without its four lookup arrays, FilterEngagements drops deleted references, the
''' server returns its saved copy, and SyncronizeEngagements copies server values back onto the
''' caller's pages and references by position. Page and reference arrays are read from index 1, so
''' slot 0 is never used.
''' </summary>
Public Class SPVerification
    Inherits SPCommonClass

    ''' <summary>
    ''' Fetches the whole engagement for one user and engagement ID as a compressed byte array and
    ''' decompresses it; the Finally block disposes the proxy whether or not the call succeeds.
    ''' </summary>
    Public Function PopulateEngagement(ByVal strSessionID As String, ByVal intUserID As Integer, ByVal intEngagementID As Integer) As PVPLibrary.Engagement
        Dim cma As New DORLEVIKMarshalling
        Dim ws As New RENVIVANService.RENVIVANService
        Try
            ' InitializeWebService returns the very instance it was given, so assigning back keeps
            ' ws as the same proxy, now carrying a URL, cookies and credentials.
            ws = InitializeWebService(ws, "RENVIVANService.asmx")
            PopulateEngagement = cma.DecompressEngagement(ws.PopulateAll(strSessionID, intUserID, intEngagementID))

        Catch ex As Exception

            Throw ex
        Finally
            cma = Nothing
            ws.Dispose()

        End Try
    End Function

    ''' <summary>
    ''' With the default template ID of 0 the ID is still sent to the server as 0; the reply is
    ''' decompressed as a full engagement, but only its template array is handed back.
    ''' </summary>
    Function PopulateTemplate(ByVal strSessionID As String, Optional ByVal intOCRTemplateID As Integer = 0) As PVPLibrary.SPVOCRTemplate()
        Dim cma As New DORLEVIKMarshalling
        Dim eng As PVPLibrary.Engagement
        Dim ws As New RENVIVANService.RENVIVANService
        Try
            ws = InitializeWebService(ws, "RENVIVANService.asmx")
            eng = cma.DecompressEngagement(ws.PopulateTemplate(strSessionID, intOCRTemplateID))
        Catch ex As Exception
            Throw ex
        Finally
            cma = Nothing
            ws.Dispose()

        End Try
        ' Runs after the Finally block; if the service call threw, the exception has already left
        ' the function and this line is not reached.
        Return eng.arrSPVOCRTemplate
    End Function

    ''' <summary>
    ''' Uses a different proxy class and service page from the engagement calls, but the same setup
    ''' and decompression steps.
    ''' </summary>
    Public Function PopulateDropDown(ByVal strSessionID As String, ByVal intTaxSoftwareID As Integer, ByVal intEngagementTypeID As Integer, ByVal intTaxYear As Integer) As DataSet
        Dim cma As New DORLEVIKMarshalling
        Dim ws As New development.SPDatabaseService
        Try
            ws = InitializeWebService(ws, "spdatabaseservice.asmx")
            Return cma.DecompressDataSet(ws.PopulateDropDown(strSessionID, intTaxSoftwareID, intEngagementTypeID, intTaxYear))
        Catch ex As Exception
            Throw ex
        Finally
            cma = Nothing
            ws.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Works through late binding on Object, so any proxy passed in must expose Url,
    ''' cookiecontainer, timeout and Credentials, or the assignment fails at run time.
    ''' </summary>
    Private Function InitializeWebService(ByVal objWebservice As Object, ByVal strServiceName As String) As Object
        Dim obj As Object = objWebservice
        obj.Url = GetPathURL(strServiceName)
        SetCookieToWebService(objWebservice)
        Return objWebservice
    End Function

    ''' <summary>
    ''' The cookie container in spwscookie is created on the first call and then reused, so every
    ''' proxy set up here shares one set of session cookies; a timeout of -1 lets a proxy wait with
    ''' no limit.
    ''' </summary>
    Public Sub SetCookieToWebService(ByVal objWs As Object)
        If spwscookie Is Nothing Then
            spwscookie = New System.Net.CookieContainer()
            objWs.cookiecontainer = spwscookie
            objWs.timeout = -1
            Me.ResetVariable()
        Else
            objWs.cookiecontainer = spwscookie
            objWs.timeout = -1
            Me.ResetVariable()
        End If
        ' Sends the Windows identity of the running process with each request.
        objWs.Credentials = System.Net.CredentialCache.DefaultCredentials
    End Sub

    ''' <summary>
    ''' Failures while saving are not thrown to the caller; they come back in the ErrorDescription
    ''' of the returned engagement.
    ''' </summary>
    Function SaveEngagement(ByVal strGuid As String, ByVal eng As PVPLibrary.Engagement, ByVal intUserID As Integer, Optional ByVal blnIsSubmitted As Boolean = False) As PVPLibrary.Engagement
        Return SendForSave(strGuid, eng, intUserID, blnIsSubmitted)
    End Function

    Private Function SendForSave(ByVal strGuid As String, ByVal eng As PVPLibrary.Engagement, ByVal intUserID As Integer, ByVal blnIsSubmitted As Boolean) As PVPLibrary.Engagement
        Try
            Dim cma As New DORLEVIKMarshalling
            ' The four lookup arrays are held here and detached from eng so the clone is made
            ' without them; they are put back right after, leaving the caller's object as it was.
            Dim arrRENVIVANFormType() As PVPLibrary.RENVIVANFormType = eng.arrRENVIVANFormType
            Dim arrSPVOCRTemplate() As PVPLibrary.SPVOCRTemplate = eng.arrSPVOCRTemplate
            Dim arrSPVOCRSourceTemplate() As PVPLibrary.SPVOCRTemplate = eng.arrSPVOCRSourceTemplate
            Dim arrRENVIVANDocumentType() As PVPLibrary.RENVIVANDocumentType = eng.arrRENVIVANDocumentType

            eng.arrRENVIVANFormType = Nothing
            eng.arrSPVOCRTemplate = Nothing
            eng.arrSPVOCRSourceTemplate = Nothing
            eng.arrRENVIVANDocumentType = Nothing

            Dim ClonedEngmt As PVPLibrary.Engagement = cma.Clone(eng)

            eng.arrRENVIVANFormType = arrRENVIVANFormType
            eng.arrSPVOCRTemplate = arrSPVOCRTemplate
            eng.arrSPVOCRSourceTemplate = arrSPVOCRSourceTemplate
            eng.arrRENVIVANDocumentType = arrRENVIVANDocumentType

            ' These ReDims only rebind the local variables to new one-element arrays; eng already
            ' holds the original arrays again, so it is unaffected.
            ReDim arrRENVIVANFormType(0)
            ReDim arrSPVOCRTemplate(0)
            ReDim arrSPVOCRSourceTemplate(0)
            ReDim arrRENVIVANDocumentType(0)

            ' Clearing the arrays on the clone as well ensures the compressed payload carries none
            ' of the lookup data.
            ClonedEngmt.arrRENVIVANFormType = Nothing
            ClonedEngmt.arrSPVOCRTemplate = Nothing
            ClonedEngmt.arrSPVOCRSourceTemplate = Nothing
            ClonedEngmt.arrRENVIVANDocumentType = Nothing

            Dim ws As New RENVIVANService.RENVIVANService
            ' Points at SPVservice.asmx rather than RENVIVANService.asmx, and sets the URL
            ' directly instead of going through InitializeWebService.
            ws.Url = GetPathURL("SPVservice.asmx")
            ' Filtering works on the clone, which FilterEngagements changes in place and returns.
            Dim mdseng As PVPLibrary.Engagement = FilterEngagements(ClonedEngmt)
            Dim arrByte() As Byte = cma.CompressEngagement(mdseng)
            Dim arr() As Byte
            ws.Timeout = -1
            SetCookieToWebService(ws)
            arr = ws.SaveEngagement(strGuid, arrByte, intUserID, blnIsSubmitted)
            Dim modifiedENGMT1 As PVPLibrary.Engagement = cma.DecompressEngagement(arr)
            ' The server's error text replaces the caller's before syncing, so a clean save clears
            ' any earlier message only if the server returns an empty one.
            eng.ErrorDescription = modifiedENGMT1.ErrorDescription
            SyncronizeEngagements(eng, modifiedENGMT1)
        Catch ex As Exception
            ' Any failure, including one while syncing, ends up here; eng may then be only partly
            ' synced.
            eng.ErrorDescription = Err.Description
        End Try
        Return eng
    End Function

    ''' <summary>
    ''' Only pages are synced, matched by array position, so both engagements must list pages in the
    ''' same order.
    ''' </summary>
    Public Function SyncronizeEngagements(ByVal OriginalEng As PVPLibrary.Engagement, ByVal newEng As PVPLibrary.Engagement) As PVPLibrary.Engagement
        Try
            SyncronizePages(OriginalEng.arrRENVIVANPage, newEng.arrRENVIVANPage)
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Private Sub SyncronizePages(ByVal arrOldPages() As PVPLibrary.RENVIVANPage, ByVal arrNewPages() As PVPLibrary.RENVIVANPage)
        Try
            ' FilterPages keeps every page index, so page i in the reply lines up with page i
            ' here.
            For i As Integer = 1 To UBound(arrOldPages)
                ' The full reference list, including deleted ones, is kept before ReplacePages so
                ' it can be walked against the shorter list the server returned.
                Dim arrOldReferences() As PVPLibrary.RENVIVANReference = arrOldPages(i).arrRENVIVANReference

                ReplacePages(arrOldPages(i), arrNewPages(i))

                arrOldPages(i).arrRENVIVANReference = SyncronizeReferences(arrOldReferences, arrNewPages(i).arrRENVIVANReference)
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Only the page's Operation is taken from the server copy; the page's other fields stay as
    ''' they were.
    ''' </summary>
    Friend Sub ReplacePages(ByVal OldPage As PVPLibrary.RENVIVANPage, ByVal NewPage As PVPLibrary.RENVIVANPage)
        OldPage.Operation = NewPage.Operation
    End Sub

    Private Function SyncronizeReferences(ByVal arrOldReferences() As PVPLibrary.RENVIVANReference, ByVal arrNewReferences() As PVPLibrary.RENVIVANReference) As PVPLibrary.RENVIVANReference()
        Dim i As Integer
        ' j moves only past references that FilterReferences sent, because the server returns only
        ' what was sent. For example, if old references 1 to 4 are sent except 2, then old 1, 3 and
        ' 4 pair with new 1, 2 and 3.
        Dim j As Integer = 1
        Try
            ' A page without a reference array, which FilterReferences sends as an empty one, has
            ' nothing to sync.
            If IsNothing(arrOldReferences) Then Return arrOldReferences
            For i = 1 To UBound(arrOldReferences)
                ' This test must stay the same as the one in FilterReferences, or j pairs old
                ' references with the wrong new ones. For example, a reference with Operation
                ' Deleted, DupOperation eKeepOriginal and DeleteFlag NotDeleted was sent, so it
                ' takes the next new reference.
                If (arrOldReferences(i).Operation <> PVPLibrary.RENVIVANReference.OperationEnum.Deleted Or arrOldReferences(i).DupOperation = PVPLibrary.RENVIVANReference.OperationEnum.eKeepOriginal) And arrOldReferences(i).DeleteFlag = PVPLibrary.RENVIVANReference.DeletedEnum.NotDeleted Then
                    ReplaceReference(arrOldReferences(i), arrNewReferences(j))
                    j = j + 1
                End If
            Next
            ' The same array comes back, edited in place; references that were not sent keep their
            ' old values.
            Return arrOldReferences

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Fax references are matched on page, fax row and DWP code, all others on ID; if the pair does
    ''' not match, nothing is copied. Both branches copy the same fields.
    ''' </summary>
    Friend Sub ReplaceReference(ByVal objOldRef As PVPLibrary.RENVIVANReference, ByVal objNewRef As PVPLibrary.RENVIVANReference)
        Dim ret As Boolean

        If objOldRef.Operation = PVPLibrary.RENVIVANReference.OperationEnum.eFax Then
            ret = (objOldRef.PageID = objNewRef.PageID) And (objOldRef.FaxRowNumber = objNewRef.FaxRowNumber) And (objOldRef.FaxDWPCode = objNewRef.FaxDWPCode)
            If ret = True Then
                objOldRef.ID = objNewRef.ID
                objOldRef.Operation = objNewRef.Operation
                objOldRef.DeleteFlag = objNewRef.DeleteFlag
                objOldRef.PageID = objNewRef.PageID
                objOldRef.VerifiedValue = objNewRef.VerifiedValue
                objOldRef.DataCapturedBy = objNewRef.DataCapturedBy
                objOldRef.DataEntryDone = objNewRef.DataEntryDone
                objOldRef.Left = objNewRef.Left
                objOldRef.Right = objNewRef.Right
                objOldRef.Top = objNewRef.Top
                objOldRef.Bottom = objNewRef.Bottom
                objOldRef.FaxRowNumber = objNewRef.FaxRowNumber
                objOldRef.DupOperation = objNewRef.DupOperation
            End If
        Else
            ret = objOldRef.ID = objNewRef.ID
            If ret = True Then
                objOldRef.ID = objNewRef.ID
                objOldRef.Operation = objNewRef.Operation
                objOldRef.DeleteFlag = objNewRef.DeleteFlag
                objOldRef.PageID = objNewRef.PageID
                objOldRef.VerifiedValue = objNewRef.VerifiedValue
                objOldRef.DataCapturedBy = objNewRef.DataCapturedBy
                objOldRef.DataEntryDone = objNewRef.DataEntryDone
                objOldRef.Left = objNewRef.Left
                objOldRef.Right = objNewRef.Right
                objOldRef.Top = objNewRef.Top
                objOldRef.Bottom = objNewRef.Bottom
                objOldRef.FaxRowNumber = objNewRef.FaxRowNumber
                objOldRef.DupOperation = objNewRef.DupOperation
            End If
        End If

    End Sub

    ''' <summary>
    ''' Swaps the page array for a filtered one on the engagement passed in and returns that same
    ''' object.
    ''' </summary>
    Function FilterEngagements(ByVal eng As PVPLibrary.Engagement) As PVPLibrary.Engagement
        Dim arrRENVIVANPage() As PVPLibrary.RENVIVANPage
        arrRENVIVANPage = FilterPages(eng.arrRENVIVANPage)
        eng.arrRENVIVANPage = arrRENVIVANPage
        Return eng
    End Function

    ''' <summary>
    ''' The output has the same bounds as the input so page indices still line up after filtering;
    ''' slot 0 stays Nothing.
    ''' </summary>
    Private Function FilterPages(ByVal arrPages() As PVPLibrary.RENVIVANPage) As PVPLibrary.RENVIVANPage()
        Dim arrOutput(UBound(arrPages)) As PVPLibrary.RENVIVANPage
        For i As Integer = 1 To UBound(arrPages)
            arrOutput(i) = arrPages(i)
            ' arrOutput(i) is the same page object as arrPages(i), so this also replaces the
            ' reference array on the input page.
            arrOutput(i).arrRENVIVANReference = FilterReferences(arrPages(i))
        Next
        Return arrOutput
    End Function

    ''' <summary>
    ''' Keeps references whose DeleteFlag is NotDeleted and whose Operation is not Deleted unless
    ''' DupOperation is eKeepOriginal. Output starts with an empty slot 0 and grows by one per kept
    ''' reference; for references 1 to 4 where 2 is flagged deleted, the result is slots 0 to 3
    ''' holding nothing, 1, 3 and 4.
    ''' </summary>
    Private Function FilterReferences(ByVal SinglePage As PVPLibrary.RENVIVANPage) As PVPLibrary.RENVIVANReference()
        ' As a Short, i allows at most 32767 references on a page before the loop overflows.
        Dim i As Short
        Dim arrOutput(0) As PVPLibrary.RENVIVANReference
        If IsNothing(SinglePage.arrRENVIVANReference) = False Then
            For i = 1 To UBound(SinglePage.arrRENVIVANReference)
                If SinglePage.arrRENVIVANReference(i).DeleteFlag = PVPLibrary.RENVIVANReference.DeletedEnum.NotDeleted Then
                    If SinglePage.arrRENVIVANReference(i).Operation <> PVPLibrary.RENVIVANReference.OperationEnum.Deleted Or SinglePage.arrRENVIVANReference(i).DupOperation = PVPLibrary.RENVIVANReference.OperationEnum.eKeepOriginal Then
                        ReDim Preserve arrOutput(UBound(arrOutput) + 1)
                        arrOutput(UBound(arrOutput)) = SinglePage.arrRENVIVANReference(i)
                    End If
                End If
            Next
        End If
        Return arrOutput
    End Function
    ''' <summary>
    ''' Fetches either the thumbnail or the full page image as bytes and turns them into an Image.
    ''' </summary>
    Function GetImage(ByVal strSessionID As String, ByVal intEngagementID As Integer, ByVal intEngagementPageID As Integer, ByVal blnIsThumbnail As Boolean) As System.Drawing.Image
        Dim cma As New DORLEVIKMarshalling

        Dim ws As New RENVIVANService.RENVIVANService
        Try
            ws = InitializeWebService(ws, "RENVIVANService.asmx")
            Return cma.UnpackByte_Image(ws.GetImage(strSessionID, intEngagementID, intEngagementPageID, blnIsThumbnail))

        Catch ex As Exception

            Throw ex
        Finally
            cma = Nothing
            ws.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns the proforma data for one engagement as a decompressed DataSet.
    ''' </summary>
    Public Function GetProformaData(ByVal strGuid As String, ByVal intEngID As Integer) As DataSet
        Dim cma As New DORLEVIKMarshalling

        Dim ws As New RENVIVANService.RENVIVANService
        Try
            ws = InitializeWebService(ws, "RENVIVANService.asmx")
            Return cma.DecompressDataSet(ws.GetProforma(strGuid, intEngID))

        Catch ex As Exception

            Throw ex
        Finally
            cma = Nothing
            ws = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Sends one field value from the verification wizard to the server; nothing comes back.
    ''' </summary>
    Public Sub UpdateWizardData(ByVal strGuid As String, ByVal intEngagementID As Integer, _
                                ByVal intEngagementFaxformFieldID As Integer, _
                                ByVal strFieldValue As String, ByVal intWizardtype As Integer, _
                                ByVal intUserID As Integer, ByVal strModName As String)
        Dim cma As New DORLEVIKMarshalling
        Dim ws As New VerificationWizard.VerificationWizard
        Try
            ws = InitializeWebService(ws, "VerificationWizard.asmx")
            ws.UpdateWizardData(strGuid, intEngagementID, intEngagementFaxformFieldID, strFieldValue, intWizardtype, intUserID, strModName)
        Catch ex As Exception
            Throw ex
        Finally
            cma = Nothing
            ws = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Sends one audit record with the old and new values and the action taken; nothing comes back.
    ''' </summary>
    Public Sub InsertAuditTrail(strGuid As String, intEngagementID As Integer, intEngagementFaxformFieldID As Integer, strTableName As String, _
                                strAppName As String, strOldValue As String, strNewValue As String, _
                                strAction As String, intUserID As Integer)
        Dim cma As New DORLEVIKMarshalling
        Dim ws As New VerificationWizard.VerificationWizard
        Try
            ws = InitializeWebService(ws, "VerificationWizard.asmx")
            ws.InsertAuditTrail(strGuid, intEngagementID, intEngagementFaxformFieldID, strTableName, strAppName, strOldValue, strNewValue, strAction, intUserID)
        Catch ex As Exception
            Throw ex
        Finally
            cma = Nothing
            ws = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other reads, the DataSet comes straight from the proxy with no decompression
    ''' step.
    ''' </summary>
    Public Function GetForeignTaxData(ByVal strGuid As String) As DataSet
        Dim cma As New DORLEVIKMarshalling

        Dim ws As New RENVIVANService.RENVIVANService
        Try
            ws = InitializeWebService(ws, "RENVIVANService.asmx")
            Return ws.GetForeignTax(strGuid)

        Catch ex As Exception

            Throw ex
        Finally
            cma = Nothing
            ws = Nothing
        End Try
    End Function
End Class
