' Switches the form between two layouts, the source document stacked above the input form or the
' two side by side, and keeps window and panel sizes for each layout in a per-user XML file under
' strTempArea. LoadScreenSettings reads that file into NormalSettings and DualMonitorSettings and
' applies the stored mode only when the saved primary-screen resolution matches the current one.
' It then shows CommonCode.frmGIF. DualMonitorLoad saves the current layout through
' SaveScreenSettings before toggling blnDualMonitorMode and rebuilding pnlMain's docking. When the
' per-user file is missing, both load and save fall back to a file named after the machine.
Imports PVPLibrary
Imports System.IO
Imports System.Xml
Imports System
Partial Public Class RENVIVANContainer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Maps a one-letter code to an operation type: "R" gives Referencing, "D" gives DataEntry, and
    ''' any other value falls through to SPVerification.
    ''' </summary>
    Private Function GetOperationType(ByVal strOperation As String) As OperationTypeEnum
        Select Case strOperation
            Case "R"
                Return OperationTypeEnum.Referencing
            Case "D"
                Return OperationTypeEnum.DataEntry
            Case Else
                Return OperationTypeEnum.SPVerification
        End Select
    End Function
    'This method is to modify reference value whenever verified value is changed.

    Public Sub ModifyRefValue_OnGVSetID(ByVal CurrGVSetID As Integer, ByVal CurrFaxFormFieldID As Integer, ByVal GroupValue As String)

        ' Any exception is logged through WriteErrorInFile and ends the loop, so pages after the
        ' failing one keep their old values. This includes a page whose reference collection is
        ' Nothing when its query is built.
        Try
            ' Pages are matched on RENVIVANReferencePageID, and each page's references are then also
            ' filtered on RENVIVANReference_RENVIVANPageID, so both must equal the group value set ID.
            Dim arrPage_Arr = (From p In CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage
                               Where (p.RENVIVANReferencePageID = CurrGVSetID)
                               Select p).ToArray

            If arrPage_arr.length > 0 Then

                For i As Integer = 0 To arrPage_arr.Length - 1
                    Dim objPage As RENVIVANPage = arrPage_arr(i)

                    ' This query is lazy and only runs inside the ToArray below. That ToArray also
                    ' applies the GVSetId filter, so a reference is changed only when it matches
                    ' both the field ID and the group value set ID.
                    Dim arrReference_Arr = From p In objPage.arrRENVIVANReference
                                           Where p IsNot Nothing
                                           Where (p.FaxFormFieldID = CurrFaxFormFieldID)
                                           Select p

                    Dim arrRef_Arr = (From p In arrReference_Arr
                                   Where (p.GVSetId = CurrGVSetID)
                                   Select p).ToArray
                    If arrRef_Arr.length > 0 Then
                        For j As Integer = 0 To arrRef_Arr.length - 1
                            ' The new value and the Modified mark are set together on each match.
                            ' Nothing is saved here; the change stays on the in-memory objects.
                            arrRef_Arr(j).VerifiedValue = GroupValue
                            arrRef_Arr(j).Operation = RENVIVANReference.OperationEnum.Modified
                        Next
                    End If
                Next
            End If

        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex, False, 0)
        End Try

    End Sub

#Region "DualMonitorHandling"
    ''' <summary>
    ''' Toggles between the two layouts. Passing True skips saving the current layout first, which
    ''' is how LoadScreenSettings calls it after restoring stored settings.
    ''' </summary>
    Public Sub DualMonitorLoad(Optional ByVal blnCallFromLoad As Boolean = False)
        Dim blnCanContinue As Boolean = True
        GetScreenResolution()
        If blnCallFromLoad = False Then
            ' This save runs before the flag flips, so the sizes are stored under the mode being
            ' left.
            SaveScreenSettings(blnDualMonitorMode)
        End If

        ' A value of False means the stacked layout is current, so the first branch builds the
        ' side-by-side one.
        Select Case blnDualMonitorMode
            Case False
                ' Removing and re-adding the three controls resets their order in
                ' pnlMain.Controls. That order decides docking, because WinForms docks the
                ' last-added control first.
                pnlMain.Controls.Remove(pnlSourceDoc)
                pnlMain.Controls.Remove(pnlInputForm)
                pnlMain.Controls.Remove(Splitter1)

                pnlSourceDoc.Dock = DockStyle.Fill
                ' Fill docking ignores this width. The source panel's real width is whatever the
                ' input form and the splitter leave.
                pnlSourceDoc.Width = pnlMain.Width / 2
                pnlMain.Controls.Add(pnlSourceDoc)

                Splitter1.Dock = DockStyle.Left
                ' Mono's Splitter keeps the width it had while docked top (the whole page); Windows sets 3.
                Splitter1.Width = 3
                pnlMain.Controls.Add(Splitter1)

                ' The input form is added last, so it docks first at the left edge. The splitter
                ' goes to its right and the source document fills the rest: with pnlMain 1200 wide
                ' that gives 600, 3 and 597.
                pnlInputForm.Dock = DockStyle.Left
                ' The / operator yields a Double that is rounded into Width. An odd width such as
                ' 1001 gives 500.5, which banker's rounding turns into 500.
                pnlInputForm.Width = pnlMain.Width / 2
                pnlMain.Controls.Add(pnlInputForm)

                blnDualMonitorMode = True
            ' blnCanContinue is always True here, so this case handles a current mode of True and
            ' rebuilds the stacked layout.
            Case blnCanContinue
                pnlMain.Controls.Remove(pnlSourceDoc)
                pnlMain.Controls.Remove(pnlInputForm)
                pnlMain.Controls.Remove(Splitter1)


                Splitter1.Dock = DockStyle.Top
                pnlMain.Controls.Add(Splitter1)

                pnlInputForm.Dock = DockStyle.Fill
                pnlMain.Controls.Add(pnlInputForm)

                ' The source document is added last, so it docks first along the top. The splitter
                ' sits below it and the input form fills the remaining height.
                pnlSourceDoc.Dock = DockStyle.Top
                pnlMain.Controls.Add(pnlSourceDoc)

                blnDualMonitorMode = False
        End Select
        ' This runs after the flag has flipped, so it sees the new mode.
        AdjustScreenSettings()
        Refresh()
    End Sub

    ''' <summary>
    ''' Both mode sections are written on every call. The section for blnDualMode is refreshed from
    ''' the live form and panels, while the other keeps whatever its settings object held from the
    ''' last load or save.
    ''' </summary>
    Private Sub SaveScreenSettings(ByVal blnDualMode As Boolean)
        Try

            ' A minimized form reports its minimized position and size rather than usable ones, so
            ' nothing is stored in that state.
            If Me.WindowState = FormWindowState.Minimized Then
                Exit Sub
            End If
            Dim objXMLDoc As New XmlDocument
            objXMLDoc.XmlResolver = Nothing
            Dim strPath As String = strTempArea
            Dim strFile As String = IO.Path.Combine(strPath, "WELLETIX_ScreenSettings" & CommonCode.StrUser & ".xml")
            ' When the per-user file is missing, the machine-named file's root element is copied
            ' without its children, or an empty file is created. Either way, the writer below
            ' replaces the file's content.
            If File.Exists(strFile) Then
            Else
                Dim strFileWOUser As String = IO.Path.Combine(strPath, "WELLETIX_ScreenSettings" & System.Environment.MachineName & ".xml")
                If File.Exists(strFileWOUser) Then
                    objXMLDoc.Load(strFileWOUser)
                    Dim objXMLDocument As XmlDocument = New XmlDocument
                    objXMLDocument.AppendChild(objXMLDocument.ImportNode(objXMLDoc.DocumentElement, False))
                    objXMLDocument.Save(strFile)
                Else
                    Dim objXMLDocument As XmlDocument = New XmlDocument
                    File.Create(strFile).Close()
                End If
            End If
            ' Opening the writer on a path truncates the file, so the document written below
            ' becomes its whole content.
            Dim objTextWriter As XmlTextWriter = New XmlTextWriter(strFile, System.Text.Encoding.UTF8)

            If blnDualMode = True Then
                DualMonitorSettings.ScreenWidth = Me.Width
                DualMonitorSettings.ScreenHeight = Me.Height
                DualMonitorSettings.ScreenTop = Me.Top
                DualMonitorSettings.ScreenLeft = Me.Left
                ' Dual mode always records 0, which is FormWindowState.Normal, instead of the
                ' form's current state.
                DualMonitorSettings.WindowState = 0

                DualMonitorSettings.SourceTabWidth = pnlSourceDoc.Width
                DualMonitorSettings.SourceTabHeight = pnlSourceDoc.Height

                DualMonitorSettings.FormTabWidth = pnlInputForm.Width
                DualMonitorSettings.FormTabHeight = pnlInputForm.Height
                DualMonitorSettings.MonitorWidth = objScreen.Bounds.Width
            Else
                NormalSettings.ScreenWidth = Me.Width
                NormalSettings.ScreenHeight = Me.Height
                NormalSettings.ScreenTop = Me.Top
                NormalSettings.ScreenLeft = Me.Left
                NormalSettings.WindowState = Me.WindowState

                NormalSettings.FormTabWidth = pnlInputForm.Width
                NormalSettings.FormTabHeight = pnlInputForm.Height

                NormalSettings.SourceTabWidth = pnlSourceDoc.Width
                NormalSettings.SourceTabHeight = pnlSourceDoc.Height

                NormalSettings.MonitorWidth = objScreen.Bounds.Width
            End If

            objTextWriter.WriteStartDocument()
            objTextWriter.WriteStartElement("ScreenSettings")
            ' LoadScreenSettings reads this value back: the text "DualMode" sets
            ' blnDualMonitorMode, and anything else clears it.
            objTextWriter.WriteElementString("LastMode", IIf(blnDualMode = True, "DualMode", "NormalMode"))

            objTextWriter.WriteStartElement("NormalMode")
            objTextWriter.WriteElementString("ScreenWidth", NormalSettings.ScreenWidth)
            objTextWriter.WriteElementString("ScreenHeight", NormalSettings.ScreenHeight)
            objTextWriter.WriteElementString("ScreenTop", NormalSettings.ScreenTop)
            objTextWriter.WriteElementString("ScreenLeft", NormalSettings.ScreenLeft)
            objTextWriter.WriteElementString("WindowState", NormalSettings.WindowState)
            objTextWriter.WriteElementString("SourceTabWidth", NormalSettings.SourceTabWidth)
            objTextWriter.WriteElementString("SourceTabHeight", NormalSettings.SourceTabHeight)
            objTextWriter.WriteElementString("FormTabWidth", NormalSettings.FormTabWidth)
            objTextWriter.WriteElementString("FormTabHeight", NormalSettings.FormTabHeight)
            ' The primary screen is stored as width~~height, for example "1920~~1080".
            ' LoadScreenSettings compares this string with the current screen to decide whether to
            ' apply the layout.
            objTextWriter.WriteElementString("Resolution", System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width.ToString + "~~" + System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height.ToString)
            objTextWriter.WriteElementString("MonitorWidth", NormalSettings.MonitorWidth)
            objTextWriter.WriteEndElement()

            objTextWriter.WriteStartElement("DualMode")
            objTextWriter.WriteElementString("ScreenWidth", DualMonitorSettings.ScreenWidth)
            objTextWriter.WriteElementString("ScreenHeight", DualMonitorSettings.ScreenHeight)
            objTextWriter.WriteElementString("ScreenTop", DualMonitorSettings.ScreenTop)
            objTextWriter.WriteElementString("ScreenLeft", DualMonitorSettings.ScreenLeft)
            objTextWriter.WriteElementString("WindowState", DualMonitorSettings.WindowState)
            objTextWriter.WriteElementString("SourceTabWidth", DualMonitorSettings.SourceTabWidth)
            objTextWriter.WriteElementString("SourceTabHeight", DualMonitorSettings.SourceTabHeight)
            objTextWriter.WriteElementString("FormTabWidth", DualMonitorSettings.FormTabWidth)
            objTextWriter.WriteElementString("FormTabHeight", DualMonitorSettings.FormTabHeight)
            objTextWriter.WriteElementString("Resolution", System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width.ToString + "~~" + System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height.ToString)
            objTextWriter.WriteElementString("MonitorWidth", DualMonitorSettings.MonitorWidth)
            objTextWriter.WriteEndElement()
            objTextWriter.WriteEndElement()
            ' Any failure while building or writing the file is swallowed by the empty Catch, and
            ' the caller gets no sign of it.
            objTextWriter.Close()

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Restores the stored mode and sizes, then goes on to ShowGIFForm whether the file was empty,
    ''' missing or read. The only exception is an error raised first, which goes to the outer Catch
    ''' instead.
    ''' </summary>
    Private Sub LoadScreenSettings()
        Dim strResolution As String = Nothing
        Try
            ' The form starts from Normal. A stored window state is applied later, and only in
            ' dual mode.
            Me.WindowState = FormWindowState.Normal
            Dim strPath As String = strTempArea
            Dim objXMLDoc As New XmlDocument
            objXMLDoc.XmlResolver = Nothing
            Dim strFile As String = IO.Path.Combine(strPath, "WELLETIX_ScreenSettings" & CommonCode.StrUser & ".xml")
            If File.Exists(strFile) Then
                ' An empty per-user file, as created by an earlier call when no file existed, has
                ' nothing to parse, so loading is skipped.
                If New FileInfo(strFile).Length = 0 Then GoTo ShowGIFForm
                objXMLDoc.Load(strFile)
            Else
                Dim strFileWOUser As String = IO.Path.Combine(strPath, "WELLETIX_ScreenSettings" & System.Environment.MachineName & ".xml")
                If File.Exists(strFileWOUser) Then
                    ' The machine-named file is read in full for this run, but only its root
                    ' element is copied to the per-user file. Later loads therefore find no mode
                    ' sections until SaveScreenSettings rewrites the file.
                    objXMLDoc.Load(strFileWOUser)
                    Dim objXMLDocument As XmlDocument = New XmlDocument
                    objXMLDocument.AppendChild(objXMLDocument.ImportNode(objXMLDoc.DocumentElement, False))
                    objXMLDocument.Save(strFile)
                Else
                    Dim objXMLDocument As XmlDocument = New XmlDocument
                    File.Create(strFile).Close()
                    GoTo ShowGIFForm
                End If

            End If

            Dim objChilds As XmlNodeList = objXMLDoc.SelectNodes("ScreenSettings")
            ' A per-user file that has a different root throws here. The outer Catch
            ' then also skips showing the progress form.
            For Each objNode As XmlNode In objChilds.Item(0).ChildNodes
                Select Case objNode.Name
                    Case "LastMode"
                        If objNode.InnerText = "DualMode" Then
                            blnDualMonitorMode = True
                        Else
                            blnDualMonitorMode = False
                        End If
                    Case "NormalMode"
                        For Each objSubNode As XmlNode In objNode.ChildNodes
                            Select Case objSubNode.Name
                                Case "SourceTabWidth" : NormalSettings.SourceTabWidth = objSubNode.InnerText
                                Case "SourceTabHeight" : NormalSettings.SourceTabHeight = objSubNode.InnerText
                                Case "FormTabWidth" : NormalSettings.FormTabWidth = objSubNode.InnerText
                                Case "FormTabHeight" : NormalSettings.FormTabHeight = objSubNode.InnerText
                                Case "ScreenWidth" : NormalSettings.ScreenWidth = objSubNode.InnerText
                                Case "ScreenHeight" : NormalSettings.ScreenHeight = objSubNode.InnerText
                                Case "ScreenTop" : NormalSettings.ScreenTop = objSubNode.InnerText
                                Case "ScreenLeft" : NormalSettings.ScreenLeft = objSubNode.InnerText
                                Case "WindowState" : NormalSettings.WindowState = objSubNode.InnerText
                                Case "Resolution" : strResolution = objSubNode.InnerText
                                Case "MonitorWidth" : NormalSettings.MonitorWidth = objSubNode.InnerText
                            End Select
                        Next
                    Case "DualMode"
                        For Each objSubNode As XmlNode In objNode.ChildNodes
                            Select Case objSubNode.Name
                                Case "SourceTabWidth" : DualMonitorSettings.SourceTabWidth = objSubNode.InnerText
                                Case "SourceTabHeight" : DualMonitorSettings.SourceTabHeight = objSubNode.InnerText
                                Case "FormTabWidth" : DualMonitorSettings.FormTabWidth = objSubNode.InnerText
                                Case "FormTabHeight" : DualMonitorSettings.FormTabHeight = objSubNode.InnerText
                                Case "ScreenWidth" : DualMonitorSettings.ScreenWidth = objSubNode.InnerText
                                Case "ScreenHeight" : DualMonitorSettings.ScreenHeight = objSubNode.InnerText
                                Case "ScreenTop" : DualMonitorSettings.ScreenTop = objSubNode.InnerText
                                Case "ScreenLeft" : DualMonitorSettings.ScreenLeft = objSubNode.InnerText
                                Case "WindowState" : DualMonitorSettings.WindowState = objSubNode.InnerText
                                ' Both sections store a Resolution value. DualMode is written
                                ' after NormalMode, so its value is the one kept.
                                Case "Resolution" : strResolution = objSubNode.InnerText
                                Case "MonitorWidth" : DualMonitorSettings.MonitorWidth = objSubNode.InnerText
                            End Select
                        Next
                End Select
            Next

            ' The layout is applied only when no resolution was read or the saved one matches the
            ' current primary screen. For example, a file saved at "1920~~1080" is ignored on a
            ' 1366x768 screen and the form is left as it is. A Nothing strResolution compares
            ' equal to "" here, so it takes the Else branch.
            If strResolution <> "" And strResolution <> Screen.PrimaryScreen.Bounds.Width.ToString + "~~" + Screen.PrimaryScreen.Bounds.Height.ToString Then
            Else
                If Me.blnDualMonitorMode Then
                    ' Only dual mode restores a stored window state. Normal mode's WindowState is
                    ' read from the file but not applied here.
                    Me.WindowState = DualMonitorSettings.WindowState
                    If Not objTB Is Nothing Then
                        ' The flag is cleared first because DualMonitorLoad in this class toggles
                        ' from the current value. Starting from False, it builds the side-by-side
                        ' layout and sets the flag back to True, and the True argument stops it
                        ' from saving the layout being replaced.
                        Me.blnDualMonitorMode = False
                        objTB.DualMonitorLoad(True)
                    End If
                End If
                AdjustScreenSettings()
            End If
ShowGIFForm:
            Try
                CommonCode.frmGIF.WindowState = FormWindowState.Normal
                ' Shifts the progress form right by this form's Left, so it follows a form placed
                ' on a second monitor: 100 plus 1920 gives 2020. Each call adds Me.Left again to
                ' the current value.
                CommonCode.frmGIF.Left = CommonCode.frmGIF.Left + Me.Left

                CommonCode.frmGIF.Show()
                CommonCode.frmGIF.BringToFront()
                CommonCode.frmGIF.TopMost = True
            Catch ex As Exception
            End Try
        Catch ex As Exception
            ' Errors from reading the file or applying settings are logged here, and the progress
            ' form is not shown.
            CommonCode.WriteErrorInFile(ex, False, 0)
        End Try
    End Sub
#End Region

End Class
