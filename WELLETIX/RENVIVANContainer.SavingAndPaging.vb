' A partial form class that restores the saved window and panel layout and saves the engagement
' through the verification web service. It passes paging, zoom, rotation and reference selection
' on to the source-document control objSD and the input form objIF, and steers the user to the
' next reference that still needs work. Saving and closing follow one rule: if the engagement
' comes back with an ErrorDescription, an autosave copy is written and the error logged; otherwise
' the autosave file is deleted. Jumps to another page set blnPageChangeMode around GoToPage and
' then start Timer_PageChange.
Imports PVPLibrary
Imports EvriFen


Partial Public Class RENVIVANContainer
    Inherits Form

    ''' <summary>
    ''' blnDualMonitorMode chooses between two stored layouts. A stored ScreenWidth of 0 means no
    ''' layout is kept, so the form is only maximized and the panels, position and objSD.SetSize are
    ''' left alone. Any exception is swallowed, so a failed restore leaves the form as it was.
    ''' </summary>
    Private Sub AdjustScreenSettings()
        Try
            Dim ScreenHeight As Integer
            Dim ScreenWidth As Integer
            If blnDualMonitorMode Then
                If DualMonitorSettings.ScreenWidth = 0 Then
                    Me.WindowState = FormWindowState.Maximized
                    Exit Sub
                End If
                ScreenWidth = DualMonitorSettings.ScreenWidth
                ScreenHeight = DualMonitorSettings.ScreenHeight
                Me.WindowState = CType(DualMonitorSettings.WindowState, FormWindowState)
                Me.Top = DualMonitorSettings.ScreenTop
                Me.Left = DualMonitorSettings.ScreenLeft 'set margin settings
                ' If the current screen's width differs from the width stored with the layout, the
                ' stored left offset is dropped and the form goes to the left edge, keeping its
                ' top. For example, a layout saved with MonitorWidth 3840 and opened on a
                ' 1920-wide screen gets Left 0.
                If objScreen.Bounds.Width <> DualMonitorSettings.MonitorWidth Then
                    Me.Left = 0
                End If
                ' The client size is applied only when both stored dimensions are positive, so a
                ' layout with a height of 0 keeps the form's current size but still sets the panel
                ' sizes.
                If ScreenHeight > 0 And ScreenWidth > 0 Then
                    Me.ClientSize = New Size(ScreenWidth, ScreenHeight)
                End If
                pnlInputForm.Width = DualMonitorSettings.FormTabWidth
                pnlInputForm.Height = DualMonitorSettings.FormTabHeight
                pnlSourceDoc.Width = DualMonitorSettings.SourceTabWidth
                pnlSourceDoc.Height = DualMonitorSettings.SourceTabHeight
            Else
                If NormalSettings.ScreenWidth = 0 Then
                    Me.WindowState = FormWindowState.Maximized
                    Exit Sub
                End If
                ScreenWidth = NormalSettings.ScreenWidth
                ScreenHeight = NormalSettings.ScreenHeight
                Me.Top = NormalSettings.ScreenTop
                Me.Left = NormalSettings.ScreenLeft
                If objScreen.Bounds.Width <> NormalSettings.MonitorWidth Then
                    Me.Left = 0
                End If
                If ScreenHeight > 0 And ScreenWidth > 0 Then
                    Me.ClientSize = New Size(ScreenWidth, ScreenHeight)
                End If
                Me.WindowState = CType(NormalSettings.WindowState, FormWindowState) 'set margin settings
                pnlInputForm.Width = NormalSettings.FormTabWidth
                pnlInputForm.Height = NormalSettings.FormTabHeight
                pnlSourceDoc.Width = NormalSettings.SourceTabWidth
                pnlSourceDoc.Height = NormalSettings.SourceTabHeight
            End If
            ' Runs only after the panels have their stored sizes, and is never reached on the
            ' maximize-only path.
            objSDLocal.SetSize()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The service returns a new engagement object, which replaces objEngagement. Because
    ''' ErrorDescription is cleared before the call, any text in it afterwards comes from this save.
    ''' </summary>
    Public Sub SaveData()
        Dim objVerifSvc As New SPVerification()
        Try
            objVerifSvc.SetUrl = gstrWebServicePath
            objRENVIVAN.ShowSavingFormInStatus(True, "")
            Cursor.Current = Cursors.WaitCursor
            ' intSelectedPageIndex must be a valid index into arrRENVIVANPage, since the selected
            ' page's ID is stored as LastPageID.
            objEngagement.LastPageID = objEngagement.arrRENVIVANPage(intSelectedPageIndex).ID
            objEngagement.ErrorDescription = ""
            objEngagement = objVerifSvc.SaveEngagement(strGUID, objEngagement, intUserID, False)
            ' On a failed save, the local autosave keeps the unsaved data and the error is logged
            ' before the exception below is thrown to the caller.
            If objEngagement.ErrorDescription IsNot Nothing AndAlso objEngagement.ErrorDescription.Length > 0 Then
                ClassAutoSave.SaveData(objEngagement, ClassAutoSave.ApplicationType.Verification_Wizard)
                WriteErrorInFile(New Exception(objEngagement.ErrorDescription), True, 0)
            Else
                ClassAutoSave.DeleteAutoSaveFile(objEngagement.ID, ClassAutoSave.ApplicationType.Verification_Wizard)
            End If
            ' In VB a Nothing string equals "", so a null description counts as success here, just
            ' as it does in the check above.
            If objEngagement.ErrorDescription <> "" Then
                Throw New Exception(objEngagement.ErrorDescription)
            End If
        Catch ex As Exception
            Throw ex
        Finally
            objVerifSvc = Nothing
            ' The saving status and the wait cursor are reset whether the save succeeds or throws.
            objRENVIVAN.ShowSavingFormInStatus(False, "")
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Public Sub ResetZoom()
        objTB.ResetZoomText()
    End Sub

    ''' <summary>
    ''' Each source-document child except the main objSD that still shows intOldPageIndex moves to
    ''' the page now selected in objRENVIVAN. Children showing other pages stay where they are. The
    ''' DirectCast expects every child to be a UCSPVSourceDoc.
    ''' </summary>
    Public Sub ReloadAllSecondarySourceDocuments(ByVal intOldPageIndex As Integer)
        For Each objSCD As Object In SourceDocChildren
            Dim objSD1 As UCSPVSourceDoc = DirectCast(objSCD, UCSPVSourceDoc)
            If objSD.Equals(objSD1) = False AndAlso objSD1.SourceDocCurPageIndex = intOldPageIndex Then
                objSD1.GoToPage(objRENVIVAN.SelectedPageIndex, False, False, False)
                ' A child hosted in an image viewer window also updates that window's page number.
                If objSD1.ParentForm IsNot Nothing AndAlso TypeOf objSD1.ParentForm Is SourceDocImageViewerForVW Then
                    Dim objImageViewerFrm As SourceDocImageViewerForVW = DirectCast(objSD1.ParentForm, SourceDocImageViewerForVW)
                    objImageViewerFrm.SetPageNo()
                End If
            End If
        Next

    End Sub

    Public Sub SetPageNo()
        objTB.SetPageNo()
    End Sub

    ''' <summary>
    ''' The index of the first later page that still holds a reference to check, or the current
    ''' page index when there is none. That page's first such reference in display order is kept in
    ''' objNextReference, which Timer_PageChange selects once the page is shown.
    ''' </summary>
    Private Function GetNextPageWithUncertainRef() As Integer
        ' The search starts at the page after the selected one, so earlier pages are never
        ' searched.
        For intPage As Integer = intSelectedPageIndex + 1 To UBound(objEngagement.arrRENVIVANPage)
            With objEngagement.arrRENVIVANPage(intPage)
                ' Deleted, permanently deleted and superseded pages are skipped, and so are pages
                ' with no reference array.
                If .IsDeleted <> "Y" And .IsPermanentlyDeleted <> "Y" And Not .IsSuperseded And Not .arrRENVIVANReference Is Nothing Then
                    ' DoSortNew reorders the page's own reference array, so the sort also applies
                    ' to the engagement data.
                    DoSortNew(.arrRENVIVANReference)
                    For intRef As Integer = 1 To UBound(.arrRENVIVANReference)
                        Dim objRef As RENVIVANReference = .arrRENVIVANReference(intRef)
                        ' This is assigned before each test, so on a return it holds the reference
                        ' that matched.
                        objNextReference = objRef
                        If objRef.Operation <> RENVIVANReference.OperationEnum.Deleted And objRef.RefType <> RENVIVANReference.ReferenceTypeEnum.Comment Then
                            If objRENVIVAN.OperationType <> OperationTypeEnum.DataEntry Then
                                ' And binds tighter than Or, so a reference matches when it has
                                ' uncertain characters and Verified is "N", or when it has
                                ' diagnostics and ForCorrection is "Y". For example, UnCertainChar
                                ' 2 with Verified "N" matches, and so does UnCertainChar 0 with
                                ' Dignostics "x" and ForCorrection "Y".
                                If objRef.UnCertainChar > 0 And objRef.Verified = "N" Or (objRef.Dignostics <> "" And objRef.ForCorrection = "Y") Then Return intPage
                            ElseIf Not IsThisDropDown(objRef) And Trim(objRef.VerifiedValue) = "" Then
                                Return intPage
                            End If
                        End If
                    Next
                End If
            End With
        Next
        objNextReference = Nothing
        Return intSelectedPageIndex
    End Function

    Public Sub GoToPage(ByVal intPageIndex As Integer, Optional ByVal BlnFromPageDelete As Boolean = False, Optional ByVal IsToggleDuplicate As Boolean = False)
        objSD.GoToPage(intPageIndex, False, BlnFromPageDelete, IsToggleDuplicate)
    End Sub

    ''' <summary>
    ''' Unlike the overload with no arguments, which only resets the toolbar's zoom text, this one
    ''' applies the given zoom to objSD.
    ''' </summary>
    Public Sub ResetZoom(ByVal intZoom As Integer)
        objSD.Zoom(intZoom)
    End Sub

    Public Sub FirstPage()
        objSD.FirstPage()
    End Sub

    Public Sub PreviousPage()
        objSD.PreviousPage()
    End Sub

    Public Sub NextPage()
        objSD.NextPage()
    End Sub

    Public Sub LastPage()
        objSD.LastPage()
    End Sub

    Public Sub Rotate(ByVal intDegree As Integer)
        objSD.Rotate(intDegree)
    End Sub

    Public Sub SelectReferenceFromOutside(ByVal objRef As RENVIVANReference)
        objSD.SelectReferenceFromOutside(objRef)
    End Sub
    ''' <summary>
    ''' Only objRef.ID is used, so objRef must not be Nothing.
    ''' </summary>
    Public Sub SelectFormFromSourceDoc(ByVal objRef As RENVIVANReference)
        objIF.HightlightReference(objRef.ID, False)
    End Sub
    Public Sub RemoveReference(Optional ByRef objRef As RENVIVANReference = Nothing)
        objSD.RemoveReference(objRef)
    End Sub

    Public Sub HighlightReference(ByVal intRefID As Integer)
        objIF.HightlightReference(intRefID, False)
    End Sub

    ''' <summary>
    ''' Shows the page's review mark without running the check box's handler, which would review the page.
    ''' </summary>
    Public Sub SetCheckBox(ByVal blnReviewed As Boolean)
        RemoveHandler objIV.chkReview.CheckStateChanged, AddressOf objIV.chkReview_CheckStateChanged
        objIV.chkReview.Checked = blnReviewed
        AddHandler objIV.chkReview.CheckStateChanged, AddressOf objIV.chkReview_CheckStateChanged
    End Sub

    Private Sub RENVIVANContainer_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            ' While the queue-waiting screen is present, closing skips the prompt and the layout
            ' save, but the Finally block still runs.
            If objUCSPVQueueWaiting IsNot Nothing Then
                Exit Sub
            End If
            ' Only verification asks about unsaved changes. In referencing and data entry the
            ' window closes without a prompt.
            If blnSaved = False And OperationType = OperationTypeEnum.SPVerification Then
                Dim intResult As DialogResult = MessageBox.Show("Do you want to save the changes before closing?", "GalleVik", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                If intResult = DialogResult.Yes Then
                    ' If this save throws, the window stays open and the Finally block shows the error
                    ' and keeps the autosave copy.
                    Try
                        SaveData()
                    Catch exSave As Exception
                        e.Cancel = True
                        ' The message is stored on the engagement so the Finally block writes the
                        ' autosave copy and logs the error.
                        objEngagement.ErrorDescription = exSave.Message
                        Exit Sub
                    End Try
                ElseIf intResult = DialogResult.Cancel Then
                    ' Cancel keeps the window open. The flag reset and layout save below are
                    ' skipped.
                    e.Cancel = True
                    Exit Sub
                ElseIf intResult = DialogResult.No Then
                End If
            ElseIf blnSaved = False And (OperationType = OperationTypeEnum.Referencing Or OperationType = OperationTypeEnum.DataEntry) Then
            End If
            ' Reached after a successful save, after No, or in the modes that have no prompt. The
            ' layout is saved under the current monitor mode.
            blnSaved = False  'To set the modified value to false if user does not save the engagement before closing
            PageCaching.blnEMAClosed = True
            SaveScreenSettings(blnDualMonitorMode)
        Catch ex As Exception
        Finally
            If objEngagement Is Nothing Then
                ' The queue-waiting screen holds no engagement (RetrieveData loads one only in verification).
            ElseIf objEngagement.ErrorDescription IsNot Nothing AndAlso objEngagement.ErrorDescription.Length > 0 Then
                ClassAutoSave.SaveData(objEngagement, ClassAutoSave.ApplicationType.Verification_Wizard)
                WriteErrorInFile(New Exception(objEngagement.ErrorDescription), True, 0)
            ElseIf Not e.Cancel Then
                ClassAutoSave.DeleteAutoSaveFile(objEngagement.ID, ClassAutoSave.ApplicationType.Verification_Wizard)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Not shown in verification. Any earlier label is disposed first, so only one message is on
    ''' the form at a time. It sits at a fixed spot, 300 from the left and 400 from the top, and
    ''' Refresh repaints right away instead of waiting for the message loop.
    ''' </summary>
    Private Function SetRDCLoadingMessage(ByVal strMessage As String)
        Try
            If OperationType <> OperationTypeEnum.SPVerification Then 'RENVIVAN-3247
                If objLabelRDC IsNot Nothing Then objLabelRDC.Dispose()
                objLabelRDC = New Label()
                objLabelRDC.AutoSize = True
                objLabelRDC.Text = strMessage
                Me.Controls.Add(objLabelRDC)
                objLabelRDC.Font = New Font(objLabelRDC.Font.FontFamily, 10, FontStyle.Bold)
                objLabelRDC.Top = 400
                objLabelRDC.Left = 300
                objLabelRDC.BringToFront()
                Me.Refresh()
            End If  ''RENVIVAN-3247
        Catch ex As Exception
        End Try
    End Function

    Public Sub HighlightNextUnceratinField(ByVal objRef As RENVIVANReference, Optional ByVal blnFromLoad As Boolean = False, Optional ByVal blnFromSubmit As Boolean = False)
        ' arrRef is the selected page's own reference array, and DoSortNew below reorders it in
        ' place.
        Dim arrRef As Array = objEngagement.arrRENVIVANPage(intSelectedPageIndex).arrRENVIVANReference
        Dim blnSelected As Boolean = False
        DoSortNew(arrRef)
        Dim intLength As Integer = UBound(arrRef)
        Dim blnFound As Boolean = False
        ' When a validation has failed nothing is selected, and when blnPopulatevalue is set the
        ' method returns at once.
        If objRENVIVAN.blnIsAnyValidationFailed = True Then
        ElseIf objRENVIVAN.blnPopulatevalue = True Then 'RENVIVAN-4880
            Exit Sub
        Else

            ' Index 0 is never examined, which matches the loop in GetNextPageWithUncertainRef.
            For intValCtr As Integer = 1 To intLength ' 1 is `khali-vad`
                If objRENVIVAN.OperationType <> OperationTypeEnum.DataEntry Then
                    ' This is the same test as GetNextPageWithUncertainRef, limited to references
                    ' after objRef in display order. With objRef at sequence 5, a reference at
                    ' sequence 3 is skipped and an uncertain one at 7 is selected. objRef must not
                    ' be Nothing.
                    If (arrRef(intValCtr).DisplaySequence > objRef.DisplaySequence) And (arrRef(intValCtr).UnCertainChar > 0 And arrRef(intValCtr).Verified = "N" Or (arrRef(intValCtr).Dignostics <> "" And arrRef(intValCtr).ForCorrection = "Y")) And arrRef(intValCtr).Operation <> RENVIVANReference.OperationEnum.Deleted And arrRef(intValCtr).RefType <> RENVIVANReference.ReferenceTypeEnum.Comment Then
                        If blnFromSubmit Then
                            ' On the submit path the input form's controls are redrawn before the
                            ' selection is made.
                            objIF.DrawControls()
                        End If
                        ' The reference is selected in the source document and highlighted in the
                        ' input form. Exit Sub returns before arrRef is cleared.
                        objRENVIVAN.SelectReferenceFromOutside(arrRef(intValCtr))
                        HighlightReference(arrRef(intValCtr).ID)
                        blnSelected = True
                        Exit Sub
                    End If
                Else
                    'code written here for Data Entry Mode Khali-Vad only There should not be any reference selected in case of data entry mode
                    If arrRef(intValCtr).DisplaySequence > objRef.DisplaySequence And arrRef(intValCtr).Operation <> RENVIVANReference.OperationEnum.Deleted And Not IsThisDropDown(arrRef(intValCtr)) And Trim(arrRef(intValCtr).VerifiedValue) = "" And arrRef(intValCtr).RefType <> RENVIVANReference.ReferenceTypeEnum.Comment Then
                        objRENVIVAN.SelectReferenceFromOutside(arrRef(intValCtr))
                        HighlightReference(arrRef(intValCtr).ID)
                        blnSelected = True
                        Exit Sub
                    End If
                End If
            Next

            If blnFromLoad Then
                ' When loading a page after the first and nothing follows objRef, the first open
                ' reference on this page is selected instead of moving on. On page 0 the search
                ' continues to later pages.
                If intSelectedPageIndex >= 1 And blnSelected = False Then
                    SelectFirstOpenReferenceOnPage()
                    Exit Sub
                End If
            End If

            If blnSelected = False Then
                Dim intNextUncertainPageIndex As Integer = GetNextPageWithUncertainRef()
                If intNextUncertainPageIndex <> intSelectedPageIndex Then
                    arrRef = Nothing
                    ' The flag is set only for the duration of the GoToPage call.
                    blnPageChangeMode = True
                    GoToPage(intNextUncertainPageIndex)
                    blnPageChangeMode = False
                    ' The timer starts after the page switch, so the reference kept in
                    ' objNextReference is selected later.
                    Timer_PageChange.Start()
                Else
                    If blnFromLoad = False Then
                        If objRENVIVAN.OperationType <> RENVIVANContainer.OperationTypeEnum.DataEntry Then

                            ' With no later page to go to, and when not loading, verification
                            ' submits the engagement. Data entry instead focuses the picture box
                            ' and, after a failed validation, highlights the first uncertain
                            ' field.
                            SubmitEngagement(False)
                            'Set Focus Back To input form for enable Ctrl+V Short Cut. 
                        Else
                            objIF.ObjPicBx.Focus()
                            If blnIsAnyValidationFailed Then
                                HighlightFirstUncertainField(False, False)
                            End If
                        End If
                    End If
                End If
            Else
                If blnFromLoad = False Then
                Else
                    SelectFirstOpenReferenceOnPage()
                End If
            End If
        End If
        arrRef = Nothing
    End Sub

End Class
