' Loads the verification container form. On Load it copies the global startup values and picks the
' operation mode. It then either builds the verification workspace through LoadDataAndControls or,
' in the other modes, calls LoadControls. RetrieveData fills objEngagement from an autosave file
' or the web service, and SetGlobalVariables, GetTemplateData and the page ID list passed to the
' download thread all read it afterwards, so RetrieveData has to run first. Template data is
' cached under TempArea, which RetrieveData builds from the strTempArea and CachingKey values that
' SetAppVariables sets. When no engagement is returned, LoadQueueWaiting swaps the working panels
' for a full-form waiting control, and UnloadQueueWaiting puts them back.
Option Explicit On
Imports System.Windows
Imports System.Threading
Partial Public Class RENVIVANContainer
    Inherits System.Windows.Forms.Form

#Region "Variable Declarations..."

#End Region

#Region "Form Loading and AutoSaving..."
    ''' <summary>
    ''' Runs once when the form loads. Every failure path still reaches the Finally block, which
    ''' closes and clears the loading splash form so it never outlives the load.
    ''' </summary>
    Private Sub RENVIVANContainer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            GetScreenResolution()
            CommonCode.SetLoadingMessage("Loading Verification Screen...")
            ' The mode is set before anything else because every later branch in this method, and
            ' in RetrieveData, reads OperationType.
            enmOperationType = GetOperationType(CommonCode.gstrOperationType)
            FromServiceCenter = CommonCode.gblnFromServiceCenter

            ' Copies the startup globals into the fields the rest of CommonCode reads, before any
            ' data is retrieved.
            CommonCode.DBPath = CommonCode.gstrDBPath
            CommonCode.intEngagementID = CommonCode.glngEngId
            CommonCode.intTaxsoftwareID = CommonCode.gintTaxsoftwareID
            CommonCode.strRWWebServicePath = CommonCode.gstrWebServicePath

            ' Only the referencing and data-entry modes set a heading here. In verification mode
            ' the caption set on the next line is later replaced by LoadDataAndControls with the
            ' engagement details.
            If OperationType = OperationTypeEnum.Referencing Then
                strHeading = "Referencing Application"
            ElseIf OperationType = OperationTypeEnum.DataEntry Then
                strHeading = "Data Capture Application"
            End If

            Me.Text = strHeading
            If OperationType = OperationTypeEnum.SPVerification Then
                CommonCode.SetLoadingMessage("Checking another instance of GalleVik...")
                ' When AppIsAlreadyRunning reports true, the user is warned and End stops the
                ' whole process at once, so a second verification session never starts loading
                ' data.
                If CommonCode.AppIsAlreadyRunning("GalleVik Verification") Then
                    MessageBox.Show("One instance of GalleVik is running... ", "GalleVik", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    End
                End If
                ' Verification mode builds the full workspace through LoadDataAndControls. The
                ' other modes take the LoadControls path, which can fall back to the queue-waiting
                ' screen.
                CommonCode.StartVerification(False)
                LoadDataAndControls()
                ' The dual-monitor flag is consumed here, being cleared before use so it applies
                ' to this load only. The window state is restored from DualMonitorSettings and the
                ' toolbar performs its own dual-monitor layout instead of AdjustScreenSettings.
                If blnDualMonitorMode = True Then
                    blnDualMonitorMode = False
                    Me.WindowState = CType(DualMonitorSettings.WindowState, System.Windows.Forms.FormWindowState)
                    objTB.DualMonitorLoad(True)
                Else
                    AdjustScreenSettings()
                End If
            Else
                LoadControls(True)
                Me.WindowState = FormWindowState.Maximized
            End If
            CommonCode.SetLoadingMessage("Loading completed...")
            If OperationType = OperationTypeEnum.SPVerification Then
                Timer_RDCstatus.Start()
                Timer_Refresh.Start()
                ' The autosave interval is in minutes: -1 turns autosave off, 0 means the default
                ' of 900000 ms (15 minutes), and a positive value is scaled by 60000, so 5 gives
                ' 300000 ms. Any other negative value leaves the timer as it was.
                If CommonCode.objRENVIVAN.objEngagement.AutoSaveInterval = -1 Then
                    Timer_AutoSave.Enabled = False
                ElseIf CommonCode.objRENVIVAN.objEngagement.AutoSaveInterval = 0 Then
                    Timer_AutoSave.Interval = 900000
                    Timer_AutoSave.Start()
                ElseIf CommonCode.objRENVIVAN.objEngagement.AutoSaveInterval > 0 Then
                    Timer_AutoSave.Interval = CommonCode.objRENVIVAN.objEngagement.AutoSaveInterval * 60000
                    Timer_AutoSave.Start()
                End If
            End If
            Me.Activate()
            Me.Focus()

            If Not CommonCode.objRENVIVAN.objSD Is Nothing Then
                ' The first uncertain field is highlighted only when a page is current (index not
                ' 0) and that page has not been sent for data entry.
                If CommonCode.objRENVIVAN.objSD.SourceDocCurPageIndex <> 0 AndAlso Not CommonCode.objRENVIVAN.objSD.IsThisPageSentForDataEntry(CommonCode.objRENVIVAN.objSD.SourceDocCurPageIndex) Then
                    HighlightFirstUncertainField(True, False)
                End If
            End If
        Catch objEx1 As System.Threading.ThreadAbortException
            ' A thread abort during load is cancelled so the form stays open. A
            ' ThreadStateException is swallowed with no action.
            Thread.ResetAbort()

        Catch objEx2 As System.Threading.ThreadStateException
        Catch ex As Exception
            ' blnSaved is set before the form closes, so the close path treats the aborted load as
            ' already saved.
            blnSaved = True
            CommonCode.FuncWebServiceErrorCheck(ex)
            Me.Close()
        Finally
            If Not CommonCode.frmGIF Is Nothing Then
                CommonCode.frmGIF.Close()
                CommonCode.frmGIF = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Must run after RetrieveData, since every value here is read from objEngagement. It also
    ''' fixes the local folder and image cache path before the local data folder is created.
    ''' </summary>
    Private Sub SetGlobalVariables()
        PageCaching.blnFromRW = True
        CommonCode.strClientNumber = objEngagement.ClientNumber
        CommonCode.strDomain = objEngagement.Domain
        CommonCode.DomainID = objEngagement.DomainID
        CommonCode.intTaxYear = objEngagement.TaxYear
        ' Status text built from the engagement ID and client number, for example "EngagementID:
        ' (42)  Client: C1".
        CommonCode.strMessage = "EngagementID: " & "(" & CommonCode.intEngagementID & ")" & _
                    "  Client: " & CommonCode.strClientNumber
        CommonCode.strWebSitePath = CommonCode.gstrWebServicePath
        CommonCode.strImageCachePath = objEngagement.ImageCachePath
        CommonCode.LocalFolder = objEngagement.ImageCachePath
        CommonCode.intEngTypeID = objEngagement.ServiceTypeID

        ' An image cache path with at least four "~"-separated parts holds both locations:
        ' "a~b~c~d" gives local folder "c" and image cache path "d". With fewer parts the whole
        ' string stays in both values.
        If Len(CommonCode.LocalFolder) > 0 Then
            Dim Temp As String() = CommonCode.LocalFolder.Split("~"c)
            If UBound(Temp) > 2 Then
                CommonCode.LocalFolder = Temp(2)
                CommonCode.strImageCachePath = Temp(3)
            End If
        End If
        ' Each path is passed through GetEnvironmentVariablePath with the named environment
        ' variable, after the split, so the split result is the value it starts from.
        CommonCode.LocalFolder = CommonCode.GetEnvironmentVariablePath("SYLANEXLOCALFILES", CommonCode.LocalFolder)
        CommonCode.strImageCachePath = CommonCode.GetEnvironmentVariablePath("IMAGECACHEPATH", CommonCode.strImageCachePath)

        PageCaching.CreateLocalDataFolder(CommonCode.intEngagementID, CommonCode.strClientNumber, _
        CommonCode.strDomain, CStr(CommonCode.intTaxYear))

    End Sub

    ''' <summary>
    ''' Shows the waiting screen in place of the work panels. The waiting control is created only if
    ''' it is not already on the form, so repeated calls reuse one instance.
    ''' </summary>
    Private Sub LoadQueueWaiting()
        Me.Text = strHeading & "[User : " & strUserName & " (" & _
        strUserDomain & ")]"
        If Not Me.Controls.Contains(objUCSPVQueueWaiting) Then
            objUCSPVQueueWaiting = New UCSPVQueueWaiting
            Me.Controls.Add(objUCSPVQueueWaiting)
        End If
        If Me.Controls.Contains(pnlToolbar) Then
            pnlToolbar.Visible = False
        End If
        If Me.Controls.Contains(pnlIDVerification) Then
            pnlIDVerification.Visible = False
        End If
        ' The control is marked as not loading, made to fill the form and brought to the front
        ' before it is activated, so it covers the hidden panels.
        objUCSPVQueueWaiting.blnLoadingControls = False
        objUCSPVQueueWaiting.Dock = DockStyle.Fill
        objUCSPVQueueWaiting.BringToFront()

        objUCSPVQueueWaiting.ActivateQueueWaiting()
    End Sub

    ''' <summary>
    ''' Reverses LoadQueueWaiting. The waiting control is disposed and the field cleared, so the
    ''' next LoadQueueWaiting builds a fresh one.
    ''' </summary>
    Private Sub UnloadQueueWaiting()
        If Me.Controls.Contains(objUCSPVQueueWaiting) Then
            objUCSPVQueueWaiting.Dock = DockStyle.None
            objUCSPVQueueWaiting.Hide()
            objUCSPVQueueWaiting.Dispose()
            objUCSPVQueueWaiting = Nothing
        End If
        If Me.Controls.Contains(pnlToolbar) Then
            pnlToolbar.Visible = True
        End If
        If Me.Controls.Contains(pnlIDVerification) Then
            pnlIDVerification.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the panels for the non-verification load. Every panel is emptied and its controls
    ''' disposed first, then a garbage collection is forced so the released controls are finalized
    ''' before new data arrives.
    ''' </summary>
    Public Sub LoadControls(Optional ByVal blnRetrieveData As Boolean = True)
        DisposeAllControls(pnlToolbar)
        pnlToolbar.Controls.Clear()
        DisposeAllControls(pnlIDVerification)
        pnlIDVerification.Controls.Clear()
        DisposeAllControls(pnlSourceDoc)
        pnlSourceDoc.Controls.Clear()
        DisposeAllControls(pnlInputForm)
        pnlInputForm.Controls.Clear()
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Try
            PageCaching.blnFromRW = True
            PageCaching.blnIsSPVRDC = True
            If blnRetrieveData Then
                RetrieveData()
            End If
            CommonCode.SetLoadingMessage("Loading Controls...")
            SetRDCLoadingMessage("Loading Controls...")
            ' A WSReturnObject of Nothing means the retrieval produced work, so the waiting screen
            ' is removed and the first uncertain field is highlighted when a page is current. Any
            ' returned object sends the user to the waiting screen, and an SPErrorObject also
            ' shows its error text first.
            If objEngagement.WSReturnObject Is Nothing Then
                UnloadQueueWaiting()
                Me.Activate()
                Me.Focus()
                Me.Refresh()
                If CommonCode.objRENVIVAN.objSD.SourceDocCurPageIndex > 0 Then
                    HighlightFirstUncertainField(True, False)
                End If
            Else
                If TypeOf objEngagement.WSReturnObject Is PVPLibrary.SPErrorObject Then
                    MessageBox.Show(objEngagement.WSReturnObject.ErrorDescription, "GalleVik")
                End If
                LoadQueueWaiting()
            End If
        Catch exp As Exception
            ' A failure while loading is logged and the waiting screen is shown. If that fallback
            ' fails too, the exception is swallowed.
            Try
                CommonCode.WriteErrorInFile(exp, False, 0)
                LoadQueueWaiting()
            Catch ex As Exception
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Builds the verification workspace. Data is retrieved, globals are set and lookup data is
    ''' loaded before any control is created, because the controls read them as they are built.
    ''' </summary>
    Public Sub LoadDataAndControls(Optional ByVal blnRefresh As Boolean = False)
        PageCaching.blnFromRW = True
        ' Clears the OCR template and variation picked in an earlier load so a new load starts
        ' with none selected.
        Cursor.Current = Cursors.WaitCursor
        objSelectedOCRTemplate = Nothing
        objSelectedOCRTypeVaration = Nothing
        RetrieveData()
        SetGlobalVariables()
        ' The engagement's lookup data, read by the input controls as they are built.
        CommonCode.SetLoadingMessage("Retrieving proforma and tax exempt data...")
        GetAllProforma()
        GetAllForeignTax()
        GetForeignTaxInfo()
        GetTaxExemptMuniCodes()
        GetMunibondMaster()
        ' Pages are used from index 1, so the ID list is sized to the same upper bound and slot 0
        ' is left at its default. For example, three pages at indexes 1 to 3 give IDs at
        ' arrPageID(1) to arrPageID(3).
        ReDim PageCaching.arrPageID(UBound(objEngagement.arrRENVIVANPage))

        For i As Integer = 1 To UBound(objEngagement.arrRENVIVANPage)
            PageCaching.arrPageID(i) = objEngagement.arrRENVIVANPage(i).ID
        Next
        Try
            ' Page images are downloaded on a separate STA thread so the form keeps loading. A
            ' failure to start the thread is swallowed and the load goes on without it.
            PageDownloadThread = New System.Threading.Thread(AddressOf PageCaching.DownloadAllImages_Loading)
            PageDownloadThread.ApartmentState = ApartmentState.STA
            PageDownloadThread.Start()
        Catch exThread As ThreadAbortException
            Thread.ResetAbort()
        Catch objexp As Exception
        End Try

        Me.Text = "GalleVik Verification (ApplicationID : " & objEngagement.ID & ", AccountID : " & _
                    objEngagement.Domain & ", Username : " & objEngagement.ClientNumber & ", Taxyear : " & _
                     objEngagement.TaxYear & " )"
        If blnRefresh Then
            ' A refresh replaces the controls of the last load, as LoadControls does.
            For Each pnl As Panel In New Panel() {pnlToolbar, pnlIDVerification, pnlSourceDoc, pnlInputForm}
                DisposeAllControls(pnl)
                pnl.Controls.Clear()
            Next
        End If
        CommonCode.SetLoadingMessage("Loading toolbar control...")
        objTB = New UCSPVToolbar
        pnlToolbar.Controls.Add(objTB)

        CommonCode.SetLoadingMessage("Loading document verification control...")
        objIV = New UCIDVerification
        pnlIDVerification.Controls.Add(objIV)

        CommonCode.SetLoadingMessage("Loading source document control...")
        ' The source document control fills its panel. It is also kept in objSD and
        ' SourceDocChildren, which other code in the class reads.
        objSDLocal = New UCSPVSourceDoc(True)
        objSDLocal.Location = New Point(0, 0)
        objSDLocal.Dock = DockStyle.Fill
        objSDLocal.Size = New Size(651, 499)
        objSDLocal.Width = 1200
        objSDLocal.Height = 1100
        pnlSourceDoc.Controls.Add(objSDLocal)
        objSD = objSDLocal
        SourceDocChildren.Add(objSDLocal)

        CommonCode.SetLoadingMessage("Loading input form control...")
        objIF = New UCSPVInputFormNew
        objIF.Dock = DockStyle.Fill
        pnlInputForm.Controls.Add(objIF)
        ' The input form's picture box is sized to the input form after that form has been docked
        ' and added, then docked to fill it.
        objIF.ObjPicBx.Width = objIF.Width
        objIF.ObjPicBx.Height = objIF.Height
        objIF.ObjPicBx.Dock = DockStyle.Fill

        ' SetSize runs before the first GoToPage so the page is shown at the final control size.
        objSDLocal.SetSize()
        ' The last page worked on is resumed when possible. If GetRENVIVANPageIndex returns 0 or less,
        ' page 1 is used.
        If objEngagement.LastPageID > 0 Then
            Dim index As Integer = objEngagement.GetRENVIVANPageIndex(objEngagement.LastPageID)
            If index <= 0 Then
                index = 1
            End If
            objSDLocal.GoToPage(index, False, False, False)
        Else
            objSDLocal.GoToPage(1, False, False, False)
        End If
        ' When the engagement is already in verification, the remove link is hidden and the
        ' superseded list takes the document type list's vertical position.
        If CommonCode.objRENVIVAN.objEngagement.InSPVerification = "Y" Then
            Me.objIV.llblRemoveSP.Visible = False
            Me.objIV.cmbSuperSeded.Top = Me.objIV.cmbDocType.Top
            Me.objIV.cmbSuperSeded.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Fills objEngagement and the reference counters for a load. In verification mode an autosaved
    ''' engagement for this ID is preferred over a fresh web service call.
    ''' </summary>
    Private Sub RetrieveData()
        Dim objData As EvriFen.DORLEVIKMainSupport
        objData = New EvriFen.DORLEVIKMainSupport
        Dim objRENVIVANWebService As EvriFen.SPVerification
        objRENVIVANWebService = New EvriFen.SPVerification()
        objRENVIVANWebService.SetUrl = CommonCode.gstrWebServicePath
        Dim strEngagementType As String = "E"
        CommonCode.strCaption = "GalleVik Verification"
        ' Outside verification the global engagement ID is reset to -1 and the caption becomes the
        ' referencing one.
        If OperationType <> OperationTypeEnum.SPVerification Then
            CommonCode.glngEngId = -1
            strEngagementType = "R"
            CommonCode.strCaption = "Referencing Application"
        End If
        CommonCode.StrUser = strUserName
        ' The caching key is appended to the temp area given at the start, so with "C:\T" and key
        ' "K" every call gives "C:\T/~K".
        TempArea = strTempArea & "/~" & CachingKey
        ' LoadScreenSettings runs only after TempArea has been set on the line above.
        LoadScreenSettings()
        CommonCode.SetLoadingMessage("Retrieving verification data...")
        If OperationType = RENVIVANContainer.OperationTypeEnum.SPVerification Then
            Dim tempobjEng As PVPLibrary.Engagement = ClassAutoSave.ChecAutoSaveFile(CommonCode.intEngagementID, ClassAutoSave.ApplicationType.Verification_Wizard)
            If Not tempobjEng Is Nothing Then
                objEngagement = tempobjEng
            Else

                ' A user ID of 0 means the command line did not supply one, so the global user ID
                ' is used instead.
                If intUserID = 0 Then
                    intUserID = CommonCode.gintUserID
                End If
                objEngagement = objRENVIVANWebService.PopulateEngagement(CommonCode.strGUID, intUserID, CommonCode.intEngagementID)
                ' A page array of length 1 holds only the unused slot 0, so there are no pages.
                ' The engagement is submitted and the user is told that there is nothing to
                ' verify.
                If CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage.Length = 1 Then
                    SubmitEngagement(True)
                    MessageBox.Show("No Data available for Verification.", "GalleVik", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                End If
            End If

        End If

        ' The user fields are set whichever source the engagement came from, so an autosaved
        ' engagement takes the current user.
        objEngagement.UserID = intUserID
        objEngagement.UserName = strUserName
        CommonCode.StrUser = strUserName

        ' Only verification mode syncs OCR templates and shows the move-to button.
        If OperationType = RENVIVANContainer.OperationTypeEnum.SPVerification Then
            GetTemplateData()
            _ShowMoveToButton = True
        End If
        PVPLibrary.RENVIVANReference.MaxFaxRowNumber = objEngagement.MaxFaxRowNumber
        ' New reference IDs start above the highest existing one. In verification the gap is
        ' 100000, in other modes 1, so a maximum of 250 gives 100250 or 251.
        If RENVIVANContainer.OperationTypeEnum.SPVerification = OperationType Then
            PVPLibrary.RENVIVANReference.MaxReferenceID = objEngagement.MaxReferenceID + 100000
        Else
            PVPLibrary.RENVIVANReference.MaxReferenceID = objEngagement.MaxReferenceID + 1
        End If
        ' Server time and local time are captured together at the same moment.
        dtmServerTime = objEngagement.ServerDateTime
        dtmLocalTime = Date.Now
        If CommonCode.gblnFromServiceCenter = True Then
            objEngagement.FromServiceCenter = "1"
        Else
            objEngagement.FromServiceCenter = ""
        End If
        objRENVIVANWebService = Nothing
        objData = Nothing
    End Sub

    ''' <summary>
    ''' Syncs the source template cache with the server version. The OCR template array is
    ''' snapshotted before the sync and restored afterwards, while the source template array ends as
    ''' Nothing.
    ''' </summary>
    Private Sub GetTemplateData()
        Dim objDataCache As DataCache
        objDataCache = New DataCache()
        Dim arrTemp(objEngagement.arrSPVOCRTemplate.Length - 1) As PVPLibrary.SPVOCRTemplate
        Array.Copy( _
        objEngagement.arrSPVOCRTemplate, _
        arrTemp, _
        objEngagement.arrSPVOCRTemplate.Length)
        Dim strLocalTemplateVersion As String
        ' The cached version string is cut at the first "~", so "12~x" gives "12". It is compared
        ' to the server version as text, and any difference triggers a fresh download.
        strLocalTemplateVersion = Split(objDataCache.GetVersionFromXML(TempArea, "TD"), "~")(0)
        Dim strServerTemplateVersion As String
        strServerTemplateVersion = objEngagement.SourceTemplateVersion

        If strLocalTemplateVersion <> strServerTemplateVersion Then
            WriteTemplateDataOnLocalMachine((strServerTemplateVersion))
        Else
            ReadTemplateDataOnLocalMachine(Nothing)
        End If
        objEngagement.arrSPVOCRTemplate = New PVPLibrary.SPVOCRTemplate(0) {}
        objEngagement.arrSPVOCRSourceTemplate = New PVPLibrary.SPVOCRTemplate(0) {}
        objEngagement.arrSPVOCRSourceTemplate = Nothing
        ReDim objEngagement.arrSPVOCRTemplate(arrTemp.Length - 1)
        Array.Copy(arrTemp, objEngagement.arrSPVOCRTemplate, arrTemp.Length)
        objDataCache = Nothing

    End Sub

#Region "Template data methods..."
    ''' <summary>
    ''' Downloads the source template with ID 0 and writes it under TempArea, then records the
    ''' version under the "TD" key so GetTemplateData can compare it on the next load.
    ''' </summary>
    Private Sub WriteTemplateDataOnLocalMachine(ByVal strTemplateVersion As String)
        Dim objRENVIVANWebService As EvriFen.SPVerification
        objRENVIVANWebService = New EvriFen.SPVerification()
        Dim objDataCache As DataCache
        objDataCache = New DataCache()
        Dim strMessage As String = "Error occured while writing to the disk...........................Would you like to try again?"
        Dim strTemplateName As String = ""
        strTemplateName = "Source Document"
        CommonCode.SetLoadingMessage("Downloading Template data " & strTemplateName & " ...")
        objRENVIVANWebService.SetUrl = CommonCode.gstrWebServicePath
        objEngagement.arrSPVOCRSourceTemplate = objRENVIVANWebService.PopulateTemplate(CommonCode.strGUID, 0)
        CommonCode.SetLoadingMessage("Synchronizing Template data " & strTemplateName & " ...")
        Dim blnFlag As Boolean = False
        Dim intCount As Integer = 1
        ' A failed write asks whether to retry and shows the attempt count, for example "1 of 3".
        ' Answering No, or failing on the third attempt, closes the form. The quit message appears
        ' only when the limit is reached without a No.
        Do While blnFlag = False
            blnFlag = objDataCache.WriteTemplateToLocalDisk(TempArea, objEngagement.arrSPVOCRSourceTemplate)
            If blnFlag = False Then
                Dim strRetryMessage As String = strMessage & vbCrLf & "No. of times checked: " & intCount & " of 3"
                Dim dlgAnswer As Object = MessageBox.Show(strRetryMessage, "GalleVik", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
                If intCount = 3 Or dlgAnswer = MsgBoxResult.No Then
                    blnFlag = False
                    intCount = 3
                    If dlgAnswer <> MsgBoxResult.No Then
                        MessageBox.Show("Could not write template data...possible errors are network connection failed..application will quit now", "GalleVik", MessageBoxButtons.OK)
                    End If

                    Me.Close()
                    Exit Do
                End If
                intCount += 1
            End If
        Loop
        If blnFlag = True Then
            ' The version is stored only after a successful write, and CInt requires the version
            ' text to be numeric.
            Dim temp As Object = objDataCache.UpdateXMLVersion(TempArea, "TD", CInt(strTemplateVersion), "0.0.0.0", "0.0.0.0")
        End If
        objRENVIVANWebService = Nothing
    End Sub

    ''' <summary>
    ''' Reads the cached source templates from TempArea. The parameter is not read.
    ''' </summary>
    Private Sub ReadTemplateDataOnLocalMachine(ByVal intTaxSoftwareID As Integer)
        Dim strErrorMessage As String = "Could not read template data......................probable reasons are network drive not found"
        Dim strTemplateName As String = ""
        strTemplateName = "Source Document"
        CommonCode.SetLoadingMessage("Retrieving template data " & strTemplateName & " ...")
        Dim intCount As Integer
        Dim blnFlag As Boolean = False
        Dim objDataCache As DataCache
        objDataCache = New DataCache()
        objEngagement.arrSPVOCRSourceTemplate = objDataCache.ReadTemplateDataFromLocalDisk(TempArea)
        If IsNothing(objEngagement.arrSPVOCRTemplate) Then
            ' Each pass asks the user before rereading from disk. Answering No, or reaching the
            ' third prompt, closes the form.
            For intCount = 1 To 3
                If blnFlag = False Then
                    Dim strRetryMessage As String = strErrorMessage & vbCrLf & "No. of times checked: " & intCount & " of 3"
                    Dim dlgAnswer As Object = MessageBox.Show(strRetryMessage, "GalleVik", MessageBoxButtons.YesNo)
                    If intCount = 3 Or dlgAnswer = MsgBoxResult.No Then
                        blnFlag = False
                        intCount = 3
                        If dlgAnswer <> MsgBoxResult.No Then
                            MessageBox.Show("Could not read template data...possible errors are network connection failed..application will quit now", "GalleVik", MessageBoxButtons.OK)
                        End If
                        Me.Close()
                        Exit For
                    End If
                End If
                objEngagement.arrSPVOCRSourceTemplate = objDataCache.ReadTemplateDataFromLocalDisk(TempArea)
            Next
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Tries up to three times to read one template by ID from the cache and stores the first
    ''' non-Nothing result at the given index. If all three reads return Nothing, the array is left
    ''' unchanged and no message is shown.
    ''' </summary>
    Public Sub ReadTemplateDataForSingleTemplate(ByVal TemplateID As Integer, ByVal SelectedOCRTemplateIndex As Integer)
        CommonCode.SetLoadingMessage("Retrieving template data...")
        Dim objDataCache As New DataCache
        Dim intCount As Integer
        Dim blnFlag As Boolean = False
        Dim strErrorMessage As String = "Could not read template data......................probable reasons are network drive not found"
        For intCount = 1 To 3
            Dim objTemplate As PVPLibrary.SPVOCRTemplate = objDataCache.ReadTemplateDataForTemplateID(TempArea, TemplateID)
            If Not objTemplate Is Nothing Then
                objEngagement.arrSPVOCRTemplate(SelectedOCRTemplateIndex) = objTemplate
                Exit For
            End If
        Next
    End Sub

#Region "DropDown Master data methods..."
    Private Sub GetDropDownData()
    End Sub


    Private Sub WriteDropDownDataOnLocalMachine(ByVal intTaxSoftwareID As Integer, ByVal strDropDownVersion As String)
    End Sub

    Private Sub ReadDropDownDataOnLocalMachine(ByVal intTaxSoftwareID As Integer)
    End Sub
#End Region

    ''' <summary>
    ''' Expects at least four "|"-separated fields: "a|b|c|d" sets the web site path to "b", the
    ''' temp area to "c" and the caching key to "d". Fewer fields throw IndexOutOfRangeException.
    ''' Field 0 is not read.
    ''' </summary>
    Public Sub SetAppVariables(ByVal strData As String)
        Dim arrData() As String = strData.Split("|"c)
        CommonCode.strWebSitePath = arrData(1)
        CachingKey = arrData(3)
        TempArea = arrData(2)
        TempArea = CommonCode.GetEnvironmentVariablePath("SYLANEXLOCALFILES", TempArea)
        ' strTempArea keeps the temp area before RetrieveData appends the caching key to it.
        strTempArea = TempArea
        If OperationType = OperationTypeEnum.SPVerification Then
            ' Only in verification mode does the image cache path take field 3, the same field as
            ' the caching key. In both modes it is then passed through GetEnvironmentVariablePath.
            ImageCachePath = arrData(3)
        End If
        ImageCachePath = CommonCode.GetEnvironmentVariablePath("IMAGECACHEPATH", ImageCachePath)
    End Sub

    ''' <summary>
    ''' Reads the user ID, name and domain from the command line text. CInt throws if the parsed
    ''' user ID is not numeric.
    ''' </summary>
    Private Sub SetCommandLineParameters(ByVal strCommandLineParam As String)
        Dim objParseParam As CommandLine = New CommandLine()
        CommonCode.SetLoadingMessage("Setting command line parameteres...")
        objParseParam.setParameterDetail(strCommandLineParam)
        Me.intUserID = CInt(objParseParam.UserId)
        Me.strUserName = objParseParam.UserName
        Me.strUserDomain = objParseParam.UserDomain
        CommonCode.StrUser = Me.strUserName
        objParseParam = Nothing
    End Sub

    ''' <summary>
    ''' Maps software IDs 1 to 5 to fixed display names. Any other ID gives an empty string.
    ''' </summary>
    Public Function GetTaxSoftwareName(ByVal intTaxSoftwareID As Integer) As String
        Select Case intTaxSoftwareID
            Case 1
                Return "GoSystem Tax RS"
            Case 2
                Return "Lacerte"
            Case 3
                Return "ProSystem fx"
            Case 4
                Return "UltraTax"
            Case 5
                Return "ProSeries"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Maps engagement type 5 to 1 and 6 to 3. Every other value is returned unchanged.
    ''' </summary>
    Public Function GetEngagementTypeID(ByVal intEngagementTypeID As Integer) As Integer
        Select Case intEngagementTypeID
            Case 5
                Return 1
            Case 6
                Return 3
            Case Else
                Return intEngagementTypeID
        End Select
    End Function

    ''' <summary>
    ''' Walks depth-first, so grandchildren are disposed before their parent. Any exception ends the
    ''' walk silently. The walk goes over a copy of the children, since a disposed child leaves its
    ''' parent's collection.
    ''' </summary>
    Public Sub DisposeAllControls(ByVal objControl As Control)
        Try
            If Not objControl Is Nothing Then
                For Each objChild As Control In New ArrayList(objControl.Controls)
                    DisposeAllControls(objChild)
                    objChild.Dispose()
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Answers whether a reference is locked. Because And and Or evaluate both sides, objRef is
    ''' dereferenced in every mode and must not be Nothing.
    ''' </summary>
    Public Function ReferenceNeedsLock(ByVal objRef As PVPLibrary.RENVIVANReference) As Boolean
        If OperationType = OperationTypeEnum.SPVerification Then
            ' In verification the answer depends on the page at intSelectedPageIndex: any nonzero
            ' status locks the reference, and status 0 leaves it editable.
            Dim intPageID As Integer = objRef.PageID
            Dim objPage As PVPLibrary.RENVIVANPage = objEngagement.arrRENVIVANPage(intSelectedPageIndex)
            If objPage.Status <> 0 Then
                objPage = Nothing
                Return True
            Else
                Return False
            End If
        ElseIf (OperationType = OperationTypeEnum.Referencing And objRef.DataCapturedBy <> "R") Or OperationType = OperationTypeEnum.DataEntry Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Linear search from index 1 that returns the first page with the given ID, or Nothing when no
    ''' page has it.
    ''' </summary>
    Private Function GetPageObject(ByVal intPageID As Integer) As PVPLibrary.RENVIVANPage
        Dim objPage As PVPLibrary.RENVIVANPage = Nothing
        For i As Integer = 1 To UBound(objEngagement.arrRENVIVANPage)
            If objEngagement.arrRENVIVANPage(i).ID = intPageID Then
                objPage = objEngagement.arrRENVIVANPage(i)
                Exit For
            End If
        Next
        Return objPage
    End Function
    ''' <summary>
    ''' Searches the whole display-info list without stopping, so when IDs repeat the last match
    ''' wins. It returns an empty string when nothing matches.
    ''' </summary>
    Public Function GetDisplayTip(ByVal intInfoID As Integer) As String
        Dim strDisplayTip As String = ""
        For i As Integer = 1 To UBound(objEngagement.arrRENVIVANDisplayInfo)
            If objEngagement.arrRENVIVANDisplayInfo(i).ID = intInfoID Then
                strDisplayTip = objEngagement.arrRENVIVANDisplayInfo(i).DisplayMessage
            End If
        Next
        Return strDisplayTip
    End Function

#End Region

End Class
