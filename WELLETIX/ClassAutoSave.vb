''' <summary>
''' Keeps a crash-recovery copy of an engagement on disk, with one binary file for each engagement
''' ID and application, stored in that application's temp folder. SaveData serializes the engagement
''' to that file. ChecAutoSaveFile reads it back and asks the user whether to restore it, and
''' DeleteAutoSaveFile removes it. All three build the same name: "~EMA~" or "~VW~", then the ID,
''' then ".eng". If a delete fails, blnIsFileDeleteRequired stays set, and the next SaveData then
''' removes the file it has just written instead of keeping it.
''' </summary>
Module ClassAutoSave

    'Flag to check that in application recovery
    Public blnIsEngagementDataRecovered As Boolean = False

    'is deleting of AutoSave data file required?
    Private blnIsFileDeleteRequired As Boolean = False
    ''' <summary>
    ''' Text placed before the application ID and client number in the recovery prompt; the text in
    ''' strRecoveryPopUpMessageSecond follows them.
    ''' </summary>
    Private strRecoveryPopUpMessageOne As String = "GalleVik has recovered the following Application:" & _
                                            ControlChars.NewLine & ControlChars.NewLine
    Private strRecoveryPopUpMessageSecond As String = "Click 'Yes' to recover the Application or 'No' to open the most recently saved Application." & _
    ControlChars.NewLine & ControlChars.NewLine & "Note: Clicking 'No' will cause any recoverable data to be lost."

    ''' <summary>
    ''' The value chooses both the file-name prefix and, through GetTempFileSavePath, the folder the
    ''' file lives in.
    ''' </summary>
    Public Enum ApplicationType
        Engagement_Manager = 1
        Verification_Wizard = 2
    End Enum

    ''' <summary>
    ''' Returns True once the engagement has been written. A Nothing engagement writes nothing and
    ''' returns False. FileMode.Create overwrites any earlier copy for the same ID, so the file
    ''' holds the latest save. Any exception is caught and reported as False rather than thrown.
    ''' </summary>
    Public Function SaveData(ByVal objEngagementToSave As PVPLibrary.Engagement, ByVal enmApplicationType As ApplicationType) As Boolean
        Dim objFileStream As System.IO.FileStream
        Dim strFileSavePath, strFileName As String
        Dim objBinaryFormatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim objException As Exception

        'get the temp file path to save the data file
        strFileSavePath = ClassAutoSave.GetTempFileSavePath(enmApplicationType)
        strFileName = ""
        Try
            SaveData = False
            If objEngagementToSave IsNot Nothing Then
                'get the file name
                If enmApplicationType = ApplicationType.Engagement_Manager Then
                    ' The prefix keeps the two applications' copies of the same engagement apart:
                    ' ID 7 gives "~EMA~7.eng" here and "~VW~7.eng" for the wizard.
                    ' ChecAutoSaveFile and DeleteAutoSaveFile build identical names, so any change
                    ' here must be made there too.
                    strFileName = "~EMA~" & objEngagementToSave.ID & ".eng"
                ElseIf enmApplicationType = ApplicationType.Verification_Wizard Then
                    strFileName = "~VW~" & objEngagementToSave.ID & ".eng"
                End If
                'create the file stream
                objFileStream = New System.IO.FileStream(IO.Path.Combine(strFileSavePath, strFileName), System.IO.FileMode.Create, System.IO.FileAccess.Write, System.IO.FileShare.None)
                objBinaryFormatter = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                'serialize the object & write to file
                objBinaryFormatter.Serialize(objFileStream, objEngagementToSave)
                ' The stream is closed before any delete below, because the FileShare.None handle
                ' would otherwise keep the file locked.
                objFileStream.Close()
                'set return value
                SaveData = True
                'if the file deletion pending previously then delete that file
                If blnIsFileDeleteRequired AndAlso IO.File.Exists(IO.Path.Combine(strFileSavePath, strFileName)) Then
                    objFileStream.Close()
                    ' Reached only when an earlier DeleteAutoSaveFile could not remove its file.
                    ' The copy just written is deleted so no recovery file survives, and the flag
                    ' is cleared so later saves are kept.
                    System.IO.File.Delete(IO.Path.Combine(strFileSavePath, strFileName))
                    blnIsFileDeleteRequired = False
                End If

            End If
        Catch objException
            'close the file stream
            If objFileStream IsNot Nothing Then
                objFileStream.Close()
            End If
            'set the return value
            SaveData = False
        Finally
            'if the file deletion pending previously then delete that file
            If blnIsFileDeleteRequired AndAlso IO.File.Exists(IO.Path.Combine(strFileSavePath, strFileName)) Then
                ' Also runs after a failed save. While a delete is still pending, any file the
                ' exception left behind is removed, with the stream closed first so this process's
                ' own handle does not block the delete.
                If objFileStream IsNot Nothing Then
                    objFileStream.Close()
                End If
                System.IO.File.Delete(IO.Path.Combine(strFileSavePath, strFileName))
                blnIsFileDeleteRequired = False
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns the recovered engagement only when a file exists for the ID and the user clicks Yes.
    ''' It returns Nothing for an ID of zero or less, a missing file, a No answer or any read error.
    ''' The file stays on disk in every case; removing it is left to DeleteAutoSaveFile.
    ''' </summary>
    Public Function ChecAutoSaveFile(ByVal intCurEngagementID As Integer, ByVal enmApplicationType As ApplicationType) As PVPLibrary.Engagement
        Dim strFileSavePath, strFileName As String
        Dim objFileStream As System.IO.FileStream
        Dim objBinaryFormatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim objEngagement As PVPLibrary.Engagement
        Dim strApplicationInfo As String
        Dim objException As Exception

        Try
            If intCurEngagementID > 0 Then
                'no recovered object yet
                objEngagement = Nothing
                'get the save file path
                strFileSavePath = ClassAutoSave.GetTempFileSavePath(enmApplicationType)
                strFileName = ""
                'get the file name
                If enmApplicationType = ApplicationType.Engagement_Manager Then
                    strFileName = "~EMA~" & intCurEngagementID & ".eng"
                ElseIf enmApplicationType = ApplicationType.Verification_Wizard Then
                    strFileName = "~VW~" & intCurEngagementID & ".eng"
                End If
                'if file exists
                If System.IO.File.Exists(IO.Path.Combine(strFileSavePath, strFileName)) Then
                    'create the instances
                    objFileStream = New System.IO.FileStream(IO.Path.Combine(strFileSavePath, strFileName), System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.None)
                    ' Reads back what SaveData wrote, using the same formatter. The result is used
                    ' as an Engagement, so a file holding another type ends in the catch and
                    ' returns Nothing.
                    objBinaryFormatter = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                    'deserialize the required data
                    objEngagement = objBinaryFormatter.Deserialize(objFileStream)
                    'close the stream
                    objFileStream.Close()
                    'prepare the data to be displayed in the form of text
                    strApplicationInfo = "Application ID : " & intCurEngagementID & ControlChars.NewLine & "Username : " & objEngagement.ClientNumber & ControlChars.NewLine & ControlChars.NewLine
                    'display the pop up window to user to ask whether to restore engagment or not

                    'if the pop up for EMA
                    If enmApplicationType = ApplicationType.Engagement_Manager Then
                        ' When the loading form is visible, it is hidden while the prompt is up
                        ' and shown again afterwards, whatever the answer. Otherwise the same
                        ' prompt is shown directly.
                        If objLoading IsNot Nothing AndAlso objLoading.Visible Then
                            objLoading.Hide()
                            If MsgBox(strRecoveryPopUpMessageOne & strApplicationInfo & _
                            strRecoveryPopUpMessageSecond, MsgBoxStyle.YesNo, "Application Recovery") = MsgBoxResult.No Then
                                ' Answering No discards the deserialized copy, so the caller
                                ' receives Nothing.
                                objEngagement = Nothing
                            End If
                            objLoading.Show()
                        Else
                            If MsgBox(strRecoveryPopUpMessageOne & strApplicationInfo & _
                                   strRecoveryPopUpMessageSecond, MsgBoxStyle.YesNo, "Application Recovery") = MsgBoxResult.No Then
                                objEngagement = Nothing
                            End If
                        End If

                        'if the pop up for wizard
                    ElseIf enmApplicationType = ApplicationType.Verification_Wizard Then
                        ' Same hide, ask and show sequence as for the Engagement Manager, using
                        ' frmGIF for the wizard.
                        If frmGIF IsNot Nothing AndAlso frmGIF.Visible Then
                            frmGIF.Hide()
                            If MsgBox(strRecoveryPopUpMessageOne & strApplicationInfo & _
                            strRecoveryPopUpMessageSecond, MsgBoxStyle.YesNo, "Application Recovery") = MsgBoxResult.No Then
                                objEngagement = Nothing
                            End If
                            frmGIF.Show()
                        Else
                            If MsgBox(strRecoveryPopUpMessageOne & strApplicationInfo & _
                                   strRecoveryPopUpMessageSecond, MsgBoxStyle.YesNo, "Application Recovery") = MsgBoxResult.No Then
                                objEngagement = Nothing
                            End If
                        End If

                    End If

                End If
                'set the global variable value
                blnIsEngagementDataRecovered = Not (objEngagement Is Nothing)
                'set the return value
                Return objEngagement
            Else
                ' An ID of zero or less returns here without changing
                ' blnIsEngagementDataRecovered, and the catch below also leaves that flag
                ' unchanged.
                Return Nothing
            End If
        Catch objException
            ' objFileStream is still Nothing if the failure came before the stream was opened;
            ' otherwise the open handle is released here.
            If objFileStream IsNot Nothing Then
                objFileStream.Close()
            End If
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when a file existed and was removed. The pending-delete flag is raised
    ''' before the attempt and lowered only on success. A delete that throws is swallowed by the
    ''' inner catch and returns False, leaving the flag set so the next SaveData call removes the
    ''' file instead.
    ''' </summary>
    Public Function DeleteAutoSaveFile(ByVal intCurEngagementID As Integer, ByVal enmApplicationType As ApplicationType) As Boolean
        Dim strFileSavePath, strFileName As String
        Dim objException As Exception

        Try
            DeleteAutoSaveFile = False
            If intCurEngagementID > 0 Then
                'get the save file path
                strFileSavePath = ClassAutoSave.GetTempFileSavePath(enmApplicationType)
                strFileName = ""
                'get the file name
                If enmApplicationType = ApplicationType.Engagement_Manager Then
                    strFileName = "~EMA~" & intCurEngagementID & ".eng"
                ElseIf enmApplicationType = ApplicationType.Verification_Wizard Then
                    strFileName = "~VW~" & intCurEngagementID & ".eng"
                End If
                'if file exists, delete
                If System.IO.File.Exists(IO.Path.Combine(strFileSavePath, strFileName)) Then
                    blnIsFileDeleteRequired = True
                    Try
                        System.IO.File.Delete(IO.Path.Combine(strFileSavePath, strFileName))
                        DeleteAutoSaveFile = True
                        blnIsFileDeleteRequired = False
                    Catch objException

                    End Try

                End If
            End If
        Catch objException
            'set the return value
            DeleteAutoSaveFile = False
        End Try

    End Function

    ''' <summary>
    ''' Engagement_Manager takes its folder from objEMA.TempArea. Every other value, including
    ''' Verification_Wizard, uses objRENVIVAN.TempArea. Both are passed through GetFolderPath.
    ''' </summary>
    Private Function GetTempFileSavePath(ByVal enmApplicationType As ApplicationType) As String
        If enmApplicationType = ApplicationType.Engagement_Manager Then
            Return GetFolderPath(objEMA.TempArea)
        Else
            Return GetFolderPath(objRENVIVAN.TempArea)
        End If
    End Function

End Module
