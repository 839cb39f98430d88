Imports PVPLibrary
Imports System.IO
Imports System.IO.Directory
Imports System.Xml
Imports System.Data
Imports System.Text
Imports System.Security.Cryptography
Imports EvriFen.LBWebservice
Imports EvriFen.Encrypt
Imports System.Threading
Imports System.Runtime.InteropServices

Partial Public Class RENVIVANContainer
    Inherits System.Windows.Forms.Form

#Region " Form Methods Common to all Applications "

    ''' <summary>
    ''' This method used to call removed superseded methods
    ''' </summary>
    Public Sub RemoveSuperseded(ByVal blnIsSupersededStampPresent As Boolean, ByVal blnIsPageSuperseded As Boolean)
        Dim objRENVIVANRef As RENVIVANReference
        Dim i As Integer
        Dim blnSupercededValueForThisPage As Boolean

        blnSupercededValueForThisPage = blnIsPageSuperseded
        ' Both branches reset EngagementFormID and mark the page Modify, so the change is saved
        ' either way.
        If blnSupercededValueForThisPage = False Then
            objRENVIVAN.objEngagement.arrRENVIVANPage(objRENVIVAN.objSD.SourceDocCurPageIndex).IsSuperseded = False
            objRENVIVAN.objEngagement.arrRENVIVANPage(objRENVIVAN.objSD.SourceDocCurPageIndex).EngagementFormID = 0
            objRENVIVAN.objEngagement.arrRENVIVANPage(objRENVIVAN.objSD.SourceDocCurPageIndex).Operation = PVPLibrary.RENVIVANPage.OperationEnum.Modified
            objRENVIVAN.IsSupercededPage = False
        Else
            objRENVIVAN.objEngagement.arrRENVIVANPage(objRENVIVAN.objSD.SourceDocCurPageIndex).IsSuperseded = True
            objRENVIVAN.objEngagement.arrRENVIVANPage(objRENVIVAN.objSD.SourceDocCurPageIndex).EngagementFormID = 0
            objRENVIVAN.objEngagement.arrRENVIVANPage(objRENVIVAN.objSD.SourceDocCurPageIndex).Operation = PVPLibrary.RENVIVANPage.OperationEnum.Modified
            objRENVIVAN.IsSupercededPage = True
        End If

        'Enable/disable all references
        For i = 1 To UBound(objRENVIVAN.objEngagement.arrRENVIVANPage(objRENVIVAN.objSD.SourceDocCurPageIndex).arrRENVIVANReference)
            objRENVIVANRef = objRENVIVAN.objEngagement.arrRENVIVANPage(objRENVIVAN.objSD.SourceDocCurPageIndex).arrRENVIVANReference(i)
            ' References on a superseded page are frozen, and unfreezing the page releases them.
            objRENVIVANRef.FreezeData = blnIsPageSuperseded
        Next

        objSD.RedrawReferences()
        ' The controls are redrawn between SuspendLayout and ResumeLayout so only one layout pass
        ' runs.
        objIF.SuspendLayout()
        objIF.DrawControls()
        objIF.ResumeLayout()
        ' The stamp is drawn only when InSPVerification is "Y" or FromServiceCenter is "1".
        If blnIsSupersededStampPresent = True AndAlso Not (objRENVIVAN.objEngagement.InSPVerification <> "Y" And objRENVIVAN.objEngagement.FromServiceCenter <> "1") Then
            objRENVIVAN.objSD.AddSupercededStamp()
        End If
        If objRENVIVAN.objSD.blnIsMessageWindowClosedByUser = False Then
            objRENVIVAN.objSD.AddMessageWindowToSourceDoc()
        End If

        'Disable All fields if Bookmark or Incorrect SSN pages
        If objRENVIVAN.IsBokmarkOnly_ON = True Or objRENVIVAN.IsIncorrectSSN_ON = True Then
            objRENVIVAN.objIF.ToggleTemplateFieldsVisibility(False)
        End If


    End Sub

#End Region

    ''' <summary>
    ''' Loads page reveiw settings like Does it move to next page after review or not
    ''' </summary>
    Public Sub LoadReviewOptions()
        Try
            Dim chldNode As XmlNode
            Dim subChldNode As XmlNode
            blnFirstclickP = True ' Added to bypass name match error at the start of ON AF Screen 5 pages field template which is triggered  by MoveNextPage
            Dim file As String
            'XML objects
            Dim xmcPVPSetting As XmlDocument = New XmlDocument()
            Dim lst As XmlNodeList
            file = strTempArea
            ' There is one settings file per user, in strTempArea. It is the same path
            ' SaveReviewoptions writes.
            Dim path As String = IO.Path.Combine(file, "WELLETIX_PageSettings_" + StrUser + ".xml")
            If System.IO.File.Exists(path) = True Then ' goes inside if file exists
                Try
                    xmcPVPSetting.Load(path)
                    lst = xmcPVPSetting.SelectNodes("PageReviewSettings")

                    For Each chldNode In lst.Item(0).ChildNodes
                        Select Case chldNode.Name
                            Case "PageReview"
                                For Each subChldNode In chldNode.ChildNodes
                                    Select Case subChldNode.InnerText
                                        Case "MoveNext"
                                            blnMoveNextPageP = True

                                        Case "DoNotMoveNext" ' option Stay on the page and save review 
                                            blnMoveNextPageP = False


                                    End Select
                                Next
                        End Select
                    Next
                Catch exP As Exception
                    exP = Nothing
                    ' An unreadable file opens the options dialog only when arrRENVIVANPage.Length is
                    ' more than 2, meaning at least two pages after the unused slot 0.
                    If (objRENVIVAN.objEngagement.arrRENVIVANPage.Length > 2) Then
                        Dim frmReviewOptions1 As New frmReviewOptions
                        frmReviewOptions1.ShowDialog(Me)
                        frmReviewOptions1 = Nothing

                        If blnFormLoad = False Then
                            If blnMoveNextPageP Then
                                objRENVIVAN.NextPage()
                            End If
                        End If
                        Return
                    End If
                End Try
                If blnFormLoad = False Then
                    If blnMoveNextPageP Then
                        objRENVIVAN.NextPage()
                    End If
                End If
            Else
                ' With no file, the dialog is skipped while the form is still loading.
                If blnFormLoad = False Then
                    If (objRENVIVAN.objEngagement.arrRENVIVANPage.Length > 2) Then
                        Dim frmReviewOptions1 As New frmReviewOptions
                        frmReviewOptions1.ShowDialog(Me)
                        frmReviewOptions1 = Nothing


                        If blnFormLoad = False Then
                            If blnMoveNextPageP Then
                                objRENVIVAN.NextPage()
                            End If
                        End If
                    End If
                End If
            End If
        Catch exP As Exception
            exP = Nothing
        End Try
    End Sub

    Public Sub SaveReviewoptions()
        Dim file As String

        Try


            'XML objects
            Dim xmcPVPSetting As XmlDocument = New XmlDocument()
            file = strTempArea
            Dim file_path As String = IO.Path.Combine(file, "WELLETIX_PageSettings_" + StrUser + ".xml")
            ' This overwrites any existing settings file with a single PageReview element.
            Dim objWriter As New System.Xml.XmlTextWriter(System.IO.File.CreateText(file_path).BaseStream, System.Text.Encoding.UTF8)
            'Start Document
            objWriter.WriteStartDocument()
            'Start User
            objWriter.WriteStartElement("PageReviewSettings")
            'MoveNextPage

            objWriter.WriteElementString("PageReview", CType(IIf(blnMoveNextPageP, "MoveNext", "DoNotMoveNext"), String))
            objWriter.WriteEndElement()

            objWriter.Close()
        Catch exP As Exception
            exP = Nothing
        End Try
    End Sub

    Public Sub SkipVerification()
        Dim objRef() As RENVIVANReference
        Dim i As Integer
        Dim k As Integer
        Dim StrSkipped As String
        Dim intUserID As Integer
        Dim blnIsOrganizerPage As Boolean
        ' CDbl on a non-numeric UnCertainChar throws here, and the pages after it are left
        ' unchanged. Changes already made to earlier pages stay.
        Try
            StrSkipped = ""
            StrSkipped = "S"
            intUserID = objRENVIVAN.objEngagement.UserID

            For i = 1 To UBound(objRENVIVAN.objEngagement.arrRENVIVANPage)
                ' Pages for which DeleteOrganizerPage returns True are skipped.
                blnIsOrganizerPage = DeleteOrganizerPage(objRENVIVAN.objEngagement.arrRENVIVANPage(i))
                If blnIsOrganizerPage = True Then
                    Continue For
                End If

                objRef = objRENVIVAN.objEngagement.arrRENVIVANPage(i).arrRENVIVANReference
                For k = 1 To UBound(objRef)
                    ' Only references with uncertain characters are touched. Values already
                    ' verified as "Y" keep that mark, and deleted references keep their Delete
                    ' operation.
                    If CDbl(objRef(k).UnCertainChar) > 0 Then
                        If objRef(k).Verified.ToUpper() <> "Y" Then
                            objRef(k).Verified = StrSkipped
                        End If
                        If objRef(k).Operation <> RENVIVANReference.OperationEnum.Deleted Then
                            objRef(k).Operation = RENVIVANReference.OperationEnum.Modified
                        End If
                    End If
                    ' Every reference on the selected page is highlighted again, whether or not it
                    ' was skipped.
                    If i = Me.SelectedPageIndex Then
                        objRENVIVAN.objIF.HightlightReference(objRef(k).ID, True)
                    End If

                Next
                ' This releases only the local array. The page still holds its references.
                ReDim objRef(0)

                If i = Me.SelectedPageIndex Then
                    objRENVIVAN.objSD.RedrawReferences()
                End If
            Next

        Catch exP As Exception
        End Try
    End Sub
#Region "Source Document related methods"
    Public Sub SelectPrimarySourceDoc()
        Try
            objSD = objSDLocal
        Catch exp As Exception
            WriteErrorInFile(exp, True, 0)
        End Try

    End Sub

#End Region

#Region "Auto Save"
    Public Function GetServerTime() As String
        Dim dtmTemp As Date
        ' This adds the local seconds elapsed since dtmLocalTime to dtmServerTime. Example: server
        ' 10:00:00 was taken at local 09:58:30, and it is now local 10:05:30, so 420 s later the
        ' result is "10:07 AM".
        dtmTemp = DateAdd(DateInterval.Second, DateDiff(DateInterval.Second, Me.dtmLocalTime, DateTime.Now), Me.dtmServerTime)
        Return (Format(dtmTemp, "MMM dd yyyy hh:mm tt"))
    End Function
    Public Function GetTimeDifference() As Long
        ' This is positive when the local clock is ahead of the server. Example: server 10:00:00
        ' and local 10:00:45 gives 45.
        Return (DateDiff(DateInterval.Second, Me.dtmServerTime, Me.dtmLocalTime))
    End Function
    Private autoSaveWorker As Thread
    Private Sub Timer_AutoSave_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer_AutoSave.Tick
        ' The timer is stopped first so ticks cannot pile up while a save starts. It is restarted
        ' only while the engagement is not in RENVIVAN, so once IsEngagementInRENVIVAN returns True the
        ' autosave stays off for the rest of the session.
        Timer_AutoSave.Stop()
        If IsEngagementInRENVIVAN() = False Then
            Try

                If autoSaveWorker Is Nothing OrElse Not autoSaveWorker.IsAlive Then
                    autoSaveWorker = New Thread(AddressOf AutoSaveData)
                    autoSaveWorker.Start()
                End If
            Catch ex As Exception
            End Try
            ' This restarts as soon as the thread is launched, not when the save finishes; a tick
            ' that finds the previous save still running does not start another.
            Timer_AutoSave.Start()
        End If

    End Sub
    Private Sub AutoSaveData()
        Try
            objRENVIVAN.ShowSavingFormInStatus(True, "")
            ClassAutoSave.SaveData(Me.objEngagement, ClassAutoSave.ApplicationType.Verification_Wizard)
            objRENVIVAN.ShowSavingFormInStatus(False, "")

        Catch ex As Exception
        Finally
            ' Repeated in Finally so the status indicator is cleared even when SaveData throws.
            objRENVIVAN.ShowSavingFormInStatus(False, "")
        End Try
    End Sub
    ''' <summary>
    ''' An engagement counts as in RENVIVAN if the flag is "Y" or the status is one of the three RENVIVAN
    ''' states.
    ''' </summary>
    Public Function IsEngagementInRENVIVAN() As Boolean
        If objRENVIVAN.objEngagement.InSPVerification = "Y" Or _
                objRENVIVAN.objEngagement.SylaNexStatus = Engagement.SylaNexStatusEnum.InRENVIVAN_ServiceCenter Or _
                objRENVIVAN.objEngagement.SylaNexStatus = Engagement.SylaNexStatusEnum.InRENVIVAN_ReRoute Or _
                objRENVIVAN.objEngagement.SylaNexStatus = Engagement.SylaNexStatusEnum.RENVIVAN_ReRoute_ServiceCenter Then
            Return True
        Else
            Return False
        End If
    End Function
    Private Function GetTaxExemptMuniCodes() As Boolean
        Dim objSyncService As New EvriFen.SPVerificationWizard
        objSyncService.SetUrl = gstrWebServicePath
        dsTaxExemptCodes = objSyncService.GetTaxExemptMuniCodes(strGUID, intEngagementID)
        Return True
    End Function
    Private Function GetMunibondMaster() As Boolean
        Dim objSyncService As New EvriFen.SPVerificationWizard
        objSyncService.SetUrl = gstrWebServicePath
        dsMuniBondMasters = objSyncService.GetMuniBondMasterData(strGUID, intEngagementID)
        ' ObjMuniBondLogic is only built when tables come back, so it may stay Nothing.
        If dsMuniBondMasters.Tables.Count > 0 Then
            ObjMuniBondLogic = New MuniBondLogic
            ObjMuniBondLogic.MasterTables = dsMuniBondMasters
        End If
        Return True
    End Function
    ' Purpose 1) EFM 28 & Proforma Calculation
    Public Function GetAllProforma() As DataSet
        Dim objSyncService As New EvriFen.SPVerification
        objSyncService.SetUrl = gstrWebServicePath
        DSAllProforma = objSyncService.GetProformaData(strGUID, objRENVIVAN.objEngagement.ID)
        Return DSAllProforma
    End Function

    ' Calculation of Foreign Tax Paid on Line 65 Except Line 49A & 65
    Public Function GetAllForeignTax() As DataSet
        Dim DsForeignTax As New DataSet
        Dim objSyncService As New EvriFen.SPVerification
        objSyncService.SetUrl = gstrWebServicePath
        DsForeignTax = objSyncService.GetForeignTaxData(strGUID)

        objEngagement.ForeignTax = DsForeignTax.Tables(0)
        For i As Integer = 0 To objRENVIVAN.objEngagement.ForeignTax.Rows.Count - 1
            ' A DBNull is read as 1, so only an explicit 0 in column 1 puts the column 0 code into
            ' StrForeignTax. Other rows go to StrForeignTaxField only when column 2 is 0.
            If IIf(IsDBNull(objRENVIVAN.objEngagement.ForeignTax.Rows(i).Item(1)), 1, objRENVIVAN.objEngagement.ForeignTax.Rows(i).Item(1)) = 0 Then
                ' The codes are joined with commas onto whatever is already there, so calling this
                ' twice lists each code twice.
                If objRENVIVAN.StrForeignTax = "" Then
                    objRENVIVAN.StrForeignTax = objRENVIVAN.objEngagement.ForeignTax.Rows(i).Item(0)
                Else
                    objRENVIVAN.StrForeignTax = objRENVIVAN.StrForeignTax & "," & objRENVIVAN.objEngagement.ForeignTax.Rows(i).Item(0)
                End If
            Else
                If IIf(IsDBNull(objRENVIVAN.objEngagement.ForeignTax.Rows(i).Item(2)), 1, objRENVIVAN.objEngagement.ForeignTax.Rows(i).Item(2)) = 0 Then
                    If objRENVIVAN.StrForeignTaxField = "" Then
                        objRENVIVAN.StrForeignTaxField = objRENVIVAN.objEngagement.ForeignTax.Rows(i).Item(0)
                    Else
                        objRENVIVAN.StrForeignTaxField = objRENVIVAN.StrForeignTaxField & "," & objRENVIVAN.objEngagement.ForeignTax.Rows(i).Item(0)
                    End If
                End If
            End If
        Next
    End Function

    Private Sub GetForeignTaxInfo()
        objRENVIVAN.IntForeignTax = 0
        objRENVIVAN.BlnForeignTax = False

        ' Index 0 of both arrays is skipped here, as in the other loops in this class.
        For i As Integer = 1 To objRENVIVAN.objEngagement.arrRENVIVANPage.Length - 1
            For ii As Integer = 1 To objRENVIVAN.objEngagement.arrRENVIVANPage(i).arrRENVIVANReference.Length - 1

                ' Only non-deleted references with DataType 1 whose non-empty FaxDWPCode equals one
                ' entry of the comma-joined StrForeignTax are added.
                If Array.IndexOf(objRENVIVAN.StrForeignTax.Split(","c), objRENVIVAN.objEngagement.arrRENVIVANPage(i).arrRENVIVANReference(ii).FaxDWPCode) >= 0 And objRENVIVAN.objEngagement.arrRENVIVANPage(i).arrRENVIVANReference(ii).FaxDWPCode <> "" And objRENVIVAN.objEngagement.arrRENVIVANPage(i).arrRENVIVANReference(ii).Operation <> RENVIVANReference.OperationEnum.Deleted And objRENVIVAN.objEngagement.arrRENVIVANPage(i).arrRENVIVANReference(ii).DataType = 1 Then

                    If IIf(IsDBNull(objRENVIVAN.objEngagement.arrRENVIVANPage(i).arrRENVIVANReference(ii).VerifiedValue), "", objRENVIVAN.objEngagement.arrRENVIVANPage(i).arrRENVIVANReference(ii).VerifiedValue) <> "" Then
                        objRENVIVAN.IntForeignTax = objRENVIVAN.IntForeignTax + objRENVIVAN.objEngagement.arrRENVIVANPage(i).arrRENVIVANReference(ii).VerifiedValue

                        ' The limit is 600 for filing status 2 and 300 otherwise. Example:
                        ' verified values 250 and 100 under status 1 total 350, which sets
                        ' BlnForeignTax.
                        If objRENVIVAN.objEngagement.FilingStatus = 2 And objRENVIVAN.IntForeignTax > 600 Then
                            objRENVIVAN.BlnForeignTax = True
                        ElseIf objRENVIVAN.objEngagement.FilingStatus <> 2 And objRENVIVAN.IntForeignTax > 300 Then
                            objRENVIVAN.BlnForeignTax = True
                        End If
                    End If
                End If
            Next
        Next
        ' This keeps the first non-zero total as the starting figure, and later calls do not
        ' overwrite it.
        If objRENVIVAN.IntForeignTaxStart = 0 Then
            objRENVIVAN.IntForeignTaxStart = objRENVIVAN.IntForeignTax
        End If
    End Sub

#End Region

#Region "Msg and dialog Methods"


#End Region
#Region " Form Control Movement related methods "
    Private Sub RENVIVANContainer_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        GetScreenResolution()
    End Sub

    Private Function GetScreenResolution()
        ' This records the screen that now holds the form each time it moves.
        objScreen = Screen.FromControl(Me)

    End Function


    Private Sub RENVIVANContainer_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        GetScreenResolution()
    End Sub

#End Region

#Region "Template data methods"

    Private Sub GetTemplateData_Old()
    End Sub

    Private Sub WriteTemplateDataOnLocalMachine_Old(ByVal intTaxSoftwareID As Integer, ByVal strTemplateVersion As String)
    End Sub

    Private Sub ReadTemplateDataOnLocalMachine_Old(ByVal intTaxSoftwareID As Integer)
    End Sub

    Public Sub ReadTemplateDataForSingleTemplate_Old(ByVal intTaxSoftwareID As Integer, ByVal TemplateID As Integer, ByVal DocumentTypeID As Integer, ByVal SelectedOCRTemplateIndex As Integer)
    End Sub
#End Region


    ''' <summary>
    ''' These are shared fields, so there is one set per process for all instances of the form.
    ''' </summary>
    Public Class NormalSettings
        Public Shared ScreenWidth As Integer
        Public Shared ScreenHeight As Integer
        Public Shared ScreenTop As Integer
        Public Shared ScreenLeft As Integer
        Public Shared WindowState As Integer
        Public Shared SourceTabWidth As Integer
        Public Shared SourceTabHeight As Integer
        Public Shared FormTabWidth As Integer
        Public Shared FormTabHeight As Integer
        Public Shared Resolution As String
        Public Shared MonitorWidth As Integer

    End Class

    Public Class DualMonitorSettings
        Public Shared ScreenWidth As Integer
        Public Shared ScreenHeight As Integer
        Public Shared ScreenTop As Integer
        Public Shared ScreenLeft As Integer
        Public Shared WindowState As Integer
        Public Shared SourceTabWidth As Integer
        Public Shared SourceTabHeight As Integer
        Public Shared FormTabWidth As Integer
        Public Shared FormTabHeight As Integer
        Public Shared Resolution As String
        Public Shared MonitorWidth As Integer

    End Class


    Public Enum OperationTypeEnum
        SPVerification
        Referencing
        DataEntry
    End Enum

End Class
