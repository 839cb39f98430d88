' Builds and runs a toolbar for the page-verification view, using labels as image buttons plus
' text boxes for the current page and the zoom percentage. At load, AddControls lays the controls
' out left to right by advancing intLeft, but only when the shared CommonCode.objRENVIVAN is in
' SPVerification mode. Label_Click dispatches clicks by each label's Tag, and nearly every action
' is passed to CommonCode.objRENVIVAN, which owns paging, zoom, saving and submitting. Page counts
' come from the engagement's arrRENVIVANPage array and are pushed into the "NoOfPage" label and
' into source document windows hosted outside the container, while zoom state lives in intZoom and
' intCurrZoom.
Imports PVPLibrary.OBMETRO
Imports System.Data.OleDb
Imports System.Runtime.InteropServices

Public Class UCSPVToolbar
    ''' <summary>
    ''' X coordinate for the next control; every Add method moves it right by the new control's
    ''' width plus a one-pixel gap. The starting 150 only survives when AddControls adds nothing,
    ''' which leaves a toolbar width of 160 at load.
    ''' </summary>
    Private intLeft As Integer = 150
    ''' <summary>
    ''' Zoom most recently applied or loaded; SetZoom compares against it, and the Reduce and
    ''' Increase buttons step it by ten.
    ''' </summary>
    Private intZoom As Integer = 100
    ''' <summary>
    ''' Zoom last accepted by IsProperZoom or loaded from the engagement; used to put the zoom box
    ''' back after invalid input.
    ''' </summary>
    Private intCurrZoom As Integer = 100

    ''' <summary>
    ''' Enabled state passed to most buttons; the navigation buttons, the zoom increase button and
    ''' the DualMonitor label are always created enabled.
    ''' </summary>
    Private blnEnable As Boolean = True

    Private lblDualScreen As Label
    ''' <summary>
    ''' Count of pages that are neither deleted nor permanently deleted; shown as " of N" and used
    ''' as the upper bound in IsProperPage.
    ''' </summary>
    Private m_totalpages As Integer = 0
    Dim lblNormalScreen As Label
    ''' <summary>
    ''' A single zoom text box instance, kept in a field so ResetZoomText can reach it without
    ''' searching by tag.
    ''' </summary>
    Private objTextBox As New TextBox
    ''' <summary>
    ''' Re-entry counter for Submit, so a second submit started while one is running is skipped.
    ''' </summary>
    Private intSubmitInProgress As Integer = 0
    ''' <summary>
    ''' Holds the label created by the latest AddButton call; each call replaces it.
    ''' </summary>
    Public objLabelMain As New Label
    Private Declare Function SetForegroundWindow Lib "user32" (ByVal hWnd As Long) As Long


    ''' <summary>
    ''' A height of 28 fits the 24-pixel buttons placed at y 2, and the width follows the final
    ''' intLeft plus a 10-pixel margin.
    ''' </summary>
    Private Sub UCToolBar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            AddControls()
            Me.Height = 28
            Me.Width = intLeft + 10

        Catch ex As Exception
            WriteErrorInFile(ex, True, 0)
        End Try
    End Sub

    ''' <summary>
    ''' Outside SPVerification mode nothing is added. Layout example: intLeft starts at 10, the
    ''' 24-wide Save button moves it to 35, and the 10-wide separator then moves it to 46.
    ''' </summary>
    Private Sub AddControls()
        If (CommonCode.objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.SPVerification) Then
            intLeft = 10
            AddButton("Save", "", "save.gif", "Save & Calculate all Information", 24, 24, blnEnable)
            AddSeperator(10, True)
            AddNavigationControl()
            AddSeperator(10, True)
            AddZoomControl()
            AddSeperator(10, True)
            AddButton("Rotate270", "", "rot270.gif", "Rotate to 270", 24, 24, blnEnable)
            AddButton("Rotate90", "", "rot90.gif", "Rotate to 90", 24, 24, blnEnable)
            AddButton("Rotate180", "", "rot180.gif", "Rotate to 180", 24, 24, blnEnable)
            AddSeperator(10, True)
            AddButton("Submit", "", "submitnew.gif", "Submit Engagement", 50, 24, blnEnable)
            AddSeperator(10, True)
            ' intLeft is restored so the DualMonitor label sits at the same x as NormalScreen and
            ' covers it. DualMonitor starts hidden, and NormalScreen and DualMonitorLoad swap
            ' which of the two is visible.
            Dim intOLeft As Integer = intLeft
            AddButton("NormalScreen", "", "screen.gif", "Click here for Dual Monitor")
            intLeft = intOLeft
            AddButton("DualMonitor", "", "dualscreen.gif", "Click here for Normal screen", 24, 24, True, False)
            AddButton("MultiMonitor", "", "multiple_monitors.gif", "Open new Source document", 24, 24, blnEnable)
            AddSeperator(10, True)
            AddButton("Delete", "", "del1.gif", "Delete Page Data", 24, 24, blnEnable)
            AddButton("StickyNote", "SN", "", "Add Sticky Note", 24, 24, blnEnable)

            ' The References button is added only when the container reports FromServiceCenter.
            If CommonCode.objRENVIVAN.FromServiceCenter Then
                AddButton("References", "", "PartialPage_O.gif", "Show all references in seperate Grid", 24, 24, blnEnable)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Creates a label that acts as a button, with hover and paint handlers, a click routed through
    ''' Label_Click by Tag, and an optional embedded image. The two screen-mode labels are also kept
    ''' in fields so their visibility can be toggled later.
    ''' </summary>
    Private Sub AddButton(ByVal strTag As String, Optional ByVal strText As String = "", Optional ByVal strImageName As String = "", Optional ByVal strToolTip As String = "", Optional ByVal intButtonWidth As Integer = 24, Optional ByVal intButtonHeight As Integer = 24, Optional ByVal blnEnable As Boolean = True, Optional ByVal blnVisible As Boolean = True)
        objLabelMain = New Label
        objLabelMain.Location = New Point(intLeft, 2)
        objLabelMain.Width = intButtonWidth
        objLabelMain.Height = intButtonHeight
        objLabelMain.Tag = strTag
        objLabelMain.Text = strText
        ' The image must be an embedded resource named with the "WELLETIX." prefix.
        If strImageName <> "" Then objLabelMain.Image = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("WELLETIX." & strImageName))
        objLabelMain.TextAlign = ContentAlignment.MiddleCenter
        objLabelMain.Enabled = blnEnable

        ToolTip1.SetToolTip(objLabelMain, strToolTip)
        AddHandler objLabelMain.Click, AddressOf Label_Click
        AddHandler objLabelMain.MouseEnter, AddressOf Label_MouseEnter
        AddHandler objLabelMain.MouseLeave, AddressOf Label_MouseLeave
        AddHandler objLabelMain.Paint, AddressOf CommonCode.ToolbarLabel_Paint
        Me.Controls.Add(objLabelMain)
        objLabelMain.Visible = blnVisible
        intLeft = intLeft + objLabelMain.Width + 1
        Select Case strTag
            Case "DualMonitor"
                lblDualScreen = objLabelMain
            Case "NormalScreen"
                lblNormalScreen = objLabelMain
        End Select

    End Sub

    ''' <summary>
    ''' Separators get Tag "Sep" and no event handlers, so they only take up width and show the
    ''' separator image.
    ''' </summary>
    Private Sub AddSeperator(ByVal intWidth As Integer, Optional ByVal blnShowImage As Boolean = False, Optional ByVal intButtonHeight As Integer = 24)
        Dim lblSeperator As Label
        lblSeperator = New Label
        lblSeperator.Location = New Point(intLeft, 2)
        lblSeperator.Width = intWidth
        lblSeperator.Height = intButtonHeight
        lblSeperator.Tag = "Sep"
        If blnShowImage Then lblSeperator.Image = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("WELLETIX.sepbar.gif"))
        lblSeperator.TextAlign = ContentAlignment.MiddleCenter
        Me.Controls.Add(lblSeperator)
        intLeft = intLeft + lblSeperator.Width + 1
    End Sub

    ''' <summary>
    ''' Places the zoom box between the Reduce and Increase buttons, starting from the engagement's
    ''' saved zoom percentage when one exists.
    ''' </summary>
    Private Sub AddZoomControl()
        AddButton("Reduce", "", "redu.gif", "Decrease")
        Try
            If CommonCode.objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.SPVerification Then
                If Not CommonCode.objRENVIVAN.objEngagement Is Nothing Then
                    ' If the engagement is missing or its zoom is zero or below, no zoom box is
                    ' added; the zoom buttons then still change intZoom, because GetObject("Zoom")
                    ' returns Nothing and they skip the text update.
                    If CommonCode.objRENVIVAN.objEngagement.ZoomPercentage > 0 Then
                        intCurrZoom = CommonCode.objRENVIVAN.objEngagement.ZoomPercentage
                        intZoom = intCurrZoom
                        AddZoomTextBox("Zoom", 30, intCurrZoom & "%", True, 4)
                    End If
                End If
            Else
                AddZoomTextBox("Zoom", 30, "100%", True, 4)
            End If
        Catch ex As Exception
            AddZoomTextBox("Zoom", 30, "100%", True, 4)
        End Try
        AddButton("Increase", "", "inc.gif", "Increase", 24, 24, True)

    End Sub

    ''' <summary>
    ''' Builds the First/Prev buttons, the "Page :" label, the page box and the " of N" label, then
    ''' the Next/Last buttons, counting visible pages along the way.
    ''' </summary>
    Private Sub AddNavigationControl()
        AddButton("FirstPage", "", "firstpg.gif", "First Page", 24, 24, True)
        AddButton("PrevPage", "", "prevpg.gif", "Previous Page", 24, 24, True)
        AddLabel("Page : ", "")
        AddTextBox("CurrPage", 30, "1", True, 4)
        ' The permanent-delete counter is reset before the count so it reflects only this pass.
        CommonCode.objRENVIVAN.IntPermanentDelete = 0
        ' Index 0 of the page array is skipped. Example: with pages 1 to 4 where page 2 has
        ' IsDeleted "Y" and page 3 has IsPermanentlyDeleted "Y", the total becomes 2 and
        ' IntPermanentDelete becomes 1.
        For intCount As Integer = 1 To UBound(CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage)
            If CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(intCount).IsDeleted <> "Y" And CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(intCount).IsPermanentlyDeleted <> "Y" Then
                m_totalpages = m_totalpages + 1
            ElseIf CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(intCount).IsPermanentlyDeleted = "Y" Then
                CommonCode.objRENVIVAN.IntPermanentDelete += 1
            End If
        Next
        AddLabel(" of " & m_totalpages, "NoOfPage")
        AddButton("NextPage", "", "nextpg.gif", "Next Page", 24, 24, True)
        AddButton("LastPage", "", "lastpg.gif", "Last Page", 24, 24, True)
        Try
            ' Source documents three parent levels away from a RENVIVANContainer are treated as
            ' separate windows and get their own counter refreshed, without jumping to the first
            ' page.
            If CommonCode.objRENVIVAN.SourceDocChildren.Count > 0 Then
                For Each objControl As Control In CommonCode.objRENVIVAN.SourceDocChildren
                    ' Only source documents not hosted inside the RENVIVANContainer are updated here.
                    ' Any error while updating them is ignored.
                    If TypeOf objControl Is UCSPVSourceDoc AndAlso Not (TypeOf (objControl.Parent.Parent.Parent) Is RENVIVANContainer) Then
                        CType(objControl, UCSPVSourceDoc).UpdateMyNavigateCounter(False)
                    End If
                Next
            End If

        Catch ex As Exception
        End Try
    End Sub

    Public Property totalpages() As Integer
        Get
            Return m_totalpages
        End Get
        Set(ByVal value As Integer)
            m_totalpages = value
        End Set
    End Property

    ''' <summary>
    ''' Recounts the visible pages, writes " of N" into the NoOfPage label, then either jumps to the
    ''' first page or shows 0 in the page box when no pages are left, and finally refreshes the
    ''' separate source document windows.
    ''' </summary>
    Public Sub SetNavigateCounter(Optional ByVal SetFirstPage As Boolean = True)
        m_totalpages = 0
        For intCount As Integer = 1 To UBound(CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage)
            If CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(intCount).IsDeleted <> "Y" And CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(intcount).IsPermanentlyDeleted <> "Y" Then
                m_totalpages += 1
            End If
        Next
        ' TypeName compares the exact class name, so only a plain Label tagged "NoOfPage" matches.
        For intcount As Integer = 0 To Me.Controls.Count - 1
            If TypeName(Me.Controls.Item(intcount)) = "Label" Then
                Select Case Me.Controls.Item(intcount).Tag
                    Case "NoOfPage"
                        Me.Controls.Item(intcount).Text = " of " & m_totalpages
                        Exit For
                End Select
            End If
        Next
        ' When every page is deleted, SetFirstPage is ignored and the page box shows "0".
        If m_totalpages > 0 Then
            If SetFirstPage Then FirstPage()
        Else
            For intcount As Integer = 0 To Me.Controls.Count - 1
                If TypeName(Me.Controls.Item(intcount)) = "TextBox" Then
                    Select Case Me.Controls.Item(intcount).Tag
                        Case "CurrPage"
                            Me.Controls.Item(intcount).Text = "0"
                            Exit For
                    End Select
                End If
            Next
        End If
        ' Unlike in AddNavigationControl, this loop has no Try, so errors from a source document
        ' reach the caller.
        For Each objControl As Control In CommonCode.objRENVIVAN.SourceDocChildren
            If TypeOf objControl Is UCSPVSourceDoc AndAlso Not (TypeOf (objControl.Parent.Parent.Parent) Is RENVIVANContainer) Then
                CType(objControl, UCSPVSourceDoc).UpdateMyNavigateCounter(SetFirstPage)
            End If
        Next

    End Sub

    ''' <summary>
    ''' AutoSize lets the label fit its text; y 6 lines the text up with the 24-pixel buttons.
    ''' </summary>
    Private Sub AddLabel(ByVal strText As String, Optional ByVal strTag As String = "")
        Dim lblMain As Label
        lblMain = New Label
        lblMain.Location = New Point(intLeft, 6)
        lblMain.Height = 10
        lblMain.AutoSize = True
        lblMain.Tag = strTag
        lblMain.Text = strText
        Me.Controls.Add(lblMain)
        intLeft = intLeft + lblMain.Width + 1
    End Sub

    ''' <summary>
    ''' Each call creates a new text box; Leave, KeyPress and Validating all branch on its Tag.
    ''' </summary>
    Private Sub AddTextBox(ByVal strTag As String, Optional ByVal intWidth As Integer = 30, Optional ByVal strText As String = "", Optional ByVal blnEnable As Boolean = True, Optional ByVal intMaxLength As Integer = 4)
        Dim txtMain As New TextBox
        txtMain.Location = New System.Drawing.Point(intLeft, 5)
        txtMain.Height = 10
        txtMain.Width = intWidth
        txtMain.Tag = strTag
        txtMain.Text = strText
        txtMain.BorderStyle = BorderStyle.FixedSingle
        txtMain.TextAlign = HorizontalAlignment.Right
        txtMain.Enabled = blnEnable
        txtMain.MaxLength = intMaxLength
        AddHandler txtMain.Leave, AddressOf TextBox_Leave
        AddHandler txtMain.KeyPress, AddressOf TextBox_KeyPress
        AddHandler txtMain.Validating, AddressOf TextBox_Validating
        Me.Controls.Add(txtMain)
        intLeft = intLeft + txtMain.Width + 1
    End Sub

    ''' <summary>
    ''' Reuses the objTextBox field rather than creating a new box, so ResetZoomText keeps working
    ''' on the same instance.
    ''' </summary>
    Private Sub AddZoomTextBox(ByVal strTag As String, Optional ByVal intWidth As Integer = 30, Optional ByVal strText As String = "", Optional ByVal blnEnable As Boolean = True, Optional ByVal intMaxLength As Integer = 4)

        objTextBox.Location = New System.Drawing.Point(intLeft, 5)
        objTextBox.Height = 10
        objTextBox.Width = intWidth
        objTextBox.Tag = strTag
        objTextBox.Text = strText
        objTextBox.BorderStyle = BorderStyle.FixedSingle
        objTextBox.TextAlign = HorizontalAlignment.Right
        objTextBox.Enabled = blnEnable
        objTextBox.MaxLength = intMaxLength
        AddHandler objTextBox.Leave, AddressOf TextBox_Leave
        AddHandler objTextBox.KeyPress, AddressOf TextBox_KeyPress
        AddHandler objTextBox.Validating, AddressOf TextBox_Validating
        Me.Controls.Add(objTextBox)
        intLeft = intLeft + objTextBox.Width + 1
    End Sub

    ''' <summary>
    ''' In WinForms, Leave fires before Validating, so valid input is applied here and invalid input
    ''' is left for TextBox_Validating to report. Exceptions, such as CInt on text that is not a
    ''' number, are swallowed.
    ''' </summary>
    Private Sub TextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            Dim objTextBox As TextBox = CType(sender, TextBox)
            Select Case objTextBox.Tag
                Case "CurrPage"
                    If IsProperPage(objTextBox.Text) Then
                        CommonCode.objRENVIVAN.GoToPage(CInt(objTextBox.Text), False, False)
                    End If
                Case "Zoom"
                    If IsProperZoom(objTextBox.Text) Then SetZoom(objTextBox)
            End Select
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try
            ' The primary source document is selected before any key is handled, so navigation and
            ' zoom act on it.
            CommonCode.objRENVIVAN.SelectPrimarySourceDoc()
            Dim objTextBox As TextBox = CType(sender, TextBox)
            Select Case objTextBox.Tag
                Case "CurrPage"
                    ' Setting Handled drops every key that is neither a digit nor the key whose
                    ' hash code is listed here.
                    If Not (Char.IsNumber(e.KeyChar) Or e.KeyChar.GetHashCode = 524296) Then e.Handled = True
                    ' On the key with this hash code, the entry is applied at once instead of
                    ' waiting for focus to leave.
                    If e.KeyChar.GetHashCode = 851981 Then
                        If objTextBox.Tag = "CurrPage" Then
                            If IsProperPage(objTextBox.Text) Then
                                CommonCode.objRENVIVAN.GoToPage(CInt(objTextBox.Text), False, False)
                            Else
                                MessageBox.Show("Please enter page no between 1 to " & m_totalpages, "GalleVik")
                                ' An invalid page is replaced by the container's selected page
                                ' index.
                                objTextBox.Text = CommonCode.objRENVIVAN.SelectedPageIndex.ToString
                            End If
                        End If
                    End If
                Case "Zoom"
                    ' The zoom box also accepts "%", so values like "150%" can be typed.
                    If Not (Char.IsNumber(e.KeyChar) Or e.KeyChar.GetHashCode = 524296 Or e.KeyChar = "%") Then e.Handled = True
                    If e.KeyChar.GetHashCode = 851981 Then
                        If objTextBox.Tag = "Zoom" Then
                            If IsProperZoom(objTextBox.Text) Then
                                SetZoom(objTextBox)
                            Else
                                MessageBox.Show("Please enter zoom percentage between 10 and 400", "GalleVik")
                                objTextBox.Text = intCurrZoom.ToString & "%"
                            End If
                        End If
                    End If

            End Select
        Catch ex As Exception
            WriteErrorInFile(ex, True, 0)
        End Try
    End Sub

    ''' <summary>
    ''' Setting e.Cancel keeps focus in the box after the text has been put back, so the user cannot
    ''' leave with a bad value.
    ''' </summary>
    Private Sub TextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            CommonCode.objRENVIVAN.SelectPrimarySourceDoc()
            Dim objTextBox As TextBox = CType(sender, TextBox)
            If objTextBox.Tag = "CurrPage" Then
                If Not IsProperPage(objTextBox.Text) Then
                    MessageBox.Show("Please enter page no between 1 to " & m_totalpages, "GalleVik")
                    objTextBox.Text = CommonCode.objRENVIVAN.SelectedPageIndex.ToString
                    e.Cancel = True
                End If
            ElseIf objTextBox.Tag = "Zoom" Then

                If Not IsProperZoom(objTextBox.Text) Then
                    MessageBox.Show("Please enter zoom percentage between 10 and 400", "GalleVik")
                    objTextBox.Text = intCurrZoom.ToString & "%"
                    e.Cancel = True
                End If

            End If
        Catch ex As Exception
            WriteErrorInFile(ex, True, 0)
        End Try
    End Sub

    ''' <summary>
    ''' The sender label is disabled while its action runs, which blocks repeated clicks on it, and
    ''' is re-enabled afterwards even on error.
    ''' </summary>
    Private Sub Label_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

        Catch ex As Exception
        End Try
        Dim objLabel As Label
        objLabel = CType(sender, Label)
        CommonCode.objRENVIVAN.SelectPrimarySourceDoc()
        Try
            Try
                ' Any failure to move focus to the toolbar is ignored.
                Me.Focus()
            Catch ex1 As Exception

            End Try

            objLabel.Enabled = False
            Select Case objLabel.Tag
                Case "Save"
                    Save()
                Case "FirstPage"
                    FirstPage()
                Case "PrevPage"
                    PreviousPage()
                Case "NextPage"
                    NextPage()
                Case "LastPage"
                    LastPage()
                Case "Reduce"
                    ReduceZoom()
                Case "Increase"
                    IncreaseZoom()
                Case "Rotate270"
                    CommonCode.objRENVIVAN.Rotate(270)
                Case "Rotate90"
                    CommonCode.objRENVIVAN.Rotate(90)
                Case "Rotate180"
                    CommonCode.objRENVIVAN.Rotate(180)
                Case "Submit"
                    Submit()
                Case "Refresh"
                    RefreshEMA()
                Case "AboutMe"
                    AboutMe()
                Case "Help"
                    OpenHelp()
                Case "RefreshRDC"
                    RefreshRDC()
                Case "Stamps"
                    SelectStamps()
                Case "LiveChat"
                ' LiveChat does nothing. The DualMonitor label, shown while dual mode is active,
                ' switches back to normal, and the NormalScreen label starts dual mode.
                Case "DualMonitor"
                    NormalScreen()
                Case "NormalScreen"
                    DualMonitorLoad(False)
                Case "Delete"
                    DeletePageData()
                Case "States"
                    SelectStates()
                Case "StickyNote"
                    StickyNote()
                Case "MultiMonitor"
                    CommonCode.objRENVIVAN.SourceDocChildren.AddNew(CommonCode.objRENVIVAN.SelectedPageIndex)
                Case "References"
                    ShowReferenceGrid()

                ' Tags that are not listed show a message instead of doing nothing.
                Case Else

                    MessageBox.Show("Other Button is Clicked", "GalleVik")
            End Select

            objLabel.Enabled = True

        Catch ex As Exception
            ' On error the label is re-enabled and the wait cursor cleared before logging.
            objLabel.Enabled = True
            Cursor.Current = Cursors.Default
            WriteErrorInFile(ex, True, 0)
        End Try
    End Sub
#Region "Mouse enter/leave event code"
    ''' <summary>
    ''' Invalidate makes the label repaint through the shared Paint handler attached in AddButton
    ''' when the mouse enters or leaves.
    ''' </summary>
    Private Sub Label_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim objLabel As Label
            objLabel = CType(sender, Label)
            objLabel.Invalidate()
        Catch ex As Exception
            WriteErrorInFile(ex, True, 0)
        End Try
    End Sub
    Private Sub Label_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim objLabel As Label
            objLabel = CType(sender, Label)
            objLabel.Invalidate()
        Catch ex As Exception
            WriteErrorInFile(ex, True, 0)
        End Try
    End Sub
#End Region
#Region "Go to ENG-Leave "
    ''' <summary>
    ''' Returns True when there is no page array, the array has no entries past index 0, or strPage
    ''' is Nothing. Otherwise an empty string fails, and the page must be from 1 to m_totalpages.
    ''' Example: with 5 pages, "0" and "6" fail and "3" passes.
    ''' </summary>
    Private Function IsProperPage(ByVal strPage As String) As Boolean
        If CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage IsNot Nothing Then
            If UBound(CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage) > 0 And strPage IsNot Nothing Then
                If Len(strPage) <= 0 Then
                    Return False
                ElseIf CInt(strPage) < 1 Or CInt(strPage) > m_totalpages Then
                    Return False
                End If
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Strips one trailing "%", then requires a number from 10 to 400. On success it also stores
    ''' the value in intCurrZoom. Example: "150%" becomes 150, returns True and sets intCurrZoom to
    ''' 150, while "5%" returns False and leaves intCurrZoom unchanged.
    ''' </summary>
    Private Function IsProperZoom(ByVal strZoom As String) As Boolean
        If Len(strZoom) <= 0 Then
            Return False
        Else
            If Mid(strZoom, Len(strZoom), 1) = "%" Then strZoom = Mid(strZoom, 1, Len(strZoom) - 1)
        End If
        If Not IsNumeric(strZoom) Then
            Return False
        ElseIf CInt(strZoom) < 10 Or CInt(strZoom) > 400 Then
            Return False
        End If
        intCurrZoom = CInt(strZoom)
        Return True
    End Function

    ''' <summary>
    ''' Rewrites the box in "N%" form and calls ResetZoom only when the accepted zoom differs from
    ''' the applied one. Example: typing "150" with intZoom at 100 shows "150%" and applies 150.
    ''' </summary>
    Private Sub SetZoom(ByRef objTextBox As TextBox)
        objTextBox.Text = intCurrZoom.ToString & "%"
        If intCurrZoom <> intZoom Then
            intZoom = intCurrZoom
            CommonCode.objRENVIVAN.ResetZoom(intZoom)
        End If
    End Sub


#End Region


#Region "Navigate next/privious/zoom"

    ''' <summary>
    ''' The 19 guard keeps the result at 10 or above: 20 steps to 10, while 15 does not change.
    ''' </summary>
    Private Sub ReduceZoom()
        If intZoom > 19 Then
            Dim objTextBox As TextBox = GetObject("Zoom")
            intZoom = intZoom - 10
            If Not objTextBox Is Nothing Then objTextBox.Text = intZoom.ToString & "%"
            CommonCode.objRENVIVAN.ResetZoom(intZoom)
        End If
    End Sub

    ''' <summary>
    ''' The 391 guard keeps the result at 400 or below: 390 steps to 400, while 395 does not change.
    ''' </summary>
    Private Sub IncreaseZoom()
        If intZoom < 391 Then
            Dim objTextBox As TextBox = GetObject("Zoom")
            intZoom = intZoom + 10
            If Not objTextBox Is Nothing Then objTextBox.Text = intZoom.ToString & "%"
            CommonCode.objRENVIVAN.ResetZoom(intZoom)
        End If
    End Sub

    ''' <summary>
    ''' Paging is done by the container; the page box is updated separately through SetPageNo.
    ''' </summary>
    Private Sub FirstPage()
        CommonCode.objRENVIVAN.FirstPage()
    End Sub

    Private Sub PreviousPage()
        CommonCode.objRENVIVAN.PreviousPage()
    End Sub

    Private Sub NextPage()
        CommonCode.objRENVIVAN.NextPage()
    End Sub

    Private Sub LastPage()
        CommonCode.objRENVIVAN.LastPage()
    End Sub

    ''' <summary>
    ''' Copies the container's selected page index into the page box when that box exists.
    ''' </summary>
    Public Sub SetPageNo()
        Dim txtPage As TextBox = GetObject("CurrPage")
        If Not txtPage Is Nothing Then txtPage.Text = CommonCode.objRENVIVAN.SelectedPageIndex.ToString
    End Sub

    ''' <summary>
    ''' Returns the first control whose Tag equals strTag, compared late-bound; when none matches,
    ''' the function ends without a Return and gives Nothing.
    ''' </summary>
    Public Function GetObject(ByVal strTag As String) As Object
        For Each objControl As Object In Me.Controls
            If objControl.tag = strTag Then Return objControl
        Next
    End Function
#End Region

#Region "Save/Submit/Refresh/Rotate functions"

    ''' <summary>
    ''' Saving happens only in SPVerification mode; in any other mode this does nothing.
    ''' </summary>
    Private Sub Save()
        If CommonCode.objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.SPVerification Then
            CommonCode.objRENVIVAN.SaveData()
        End If
    End Sub

    ''' <summary>
    ''' The first call raises the counter to 1 and submits, and nested calls raise it above 1 and
    ''' are skipped. The counter goes back to 0 after a completed submit or an exception, which is
    ''' rethrown to Label_Click for logging.
    ''' </summary>
    Private Sub Submit()
        Try
            intSubmitInProgress += 1
            If intSubmitInProgress <= 1 Then
                CommonCode.objRENVIVAN.SubmitEngagement(False)
                intSubmitInProgress = 0
            End If
        Catch ex As System.Exception
            intSubmitInProgress = 0
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Save runs first, then the selected page is reset to 0 before LoadDataAndControls(True)
    ''' rebuilds the view.
    ''' </summary>
    Private Sub RefreshEMA()
        Save()
        CommonCode.objRENVIVAN.SelectedPageIndex = 0
        CommonCode.objRENVIVAN.LoadDataAndControls(True)
    End Sub

    Private Sub AboutMe()

    End Sub


    ''' <summary>
    ''' Opens an Internet Explorer window through COM with the address bar, menu bar and toolbar
    ''' hidden, places it at a fixed size and position, and brings it to the foreground through its
    ''' window handle.
    ''' </summary>
    Private Sub OpenHelp()
        Dim objIE As axshdocvw.InternetExplorerClass
        Dim objAA As Object = Nothing
        objIE = New axshdocvw.InternetExplorerClass
        Dim strPathToHtml As String
        With CType(objIE, axshdocvw.IWebBrowserApp)
            .Visible = True
            objIE.AddressBar = False
            objIE.MenuBar = False
            objIE.ToolBar = 0
            .Top = 30
            .Left = 100
            .Width = 750
            .Height = 550
            .Navigate(strPathToHtml, objAA, objAA, objAA, objAA)
            .Visible = True
            SetForegroundWindow(.HWND)
        End With
        objIE = Nothing
    End Sub

    Private Sub RefreshRDC()

    End Sub

    Private Sub SelectStamps()

    End Sub


#End Region
#Region "Service center tool"
#Region "Dual Screen/Delete form data/Go to form-Steal Data"
    ''' <summary>
    ''' Leaves dual mode: restores the maximize box, calls the container with False, and shows the
    ''' NormalScreen label again in place of the DualMonitor label.
    ''' </summary>
    Private Sub NormalScreen()
        CommonCode.objRENVIVAN.MaximizeBox = True
        CommonCode.objRENVIVAN.DualMonitorLoad(False)
        lblDualScreen.Visible = False
        lblNormalScreen.Visible = True
    End Sub
    ''' <summary>
    ''' Dual mode starts only when the container window is in Normal state; it then swaps the
    ''' visible screen label and disables maximizing. Otherwise the user is asked to restore the
    ''' window first.
    ''' </summary>
    Public Sub DualMonitorLoad(Optional ByVal blnCallFromLoad As Boolean = False)
        If CommonCode.objRENVIVAN.WindowState = FormWindowState.Normal Then
            CommonCode.objRENVIVAN.DualMonitorLoad(blnCallFromLoad)
            lblDualScreen.Visible = True
            lblNormalScreen.Visible = False
            CommonCode.objRENVIVAN.MaximizeBox = False
        Else
            MessageBox.Show("Please change your window to Restore mode for best use of Dual monitor functionality.", "GalleVik")
        End If
    End Sub

    Private Sub SelectStates()

    End Sub

    ''' <summary>
    ''' Deletes only after the user answers Yes; -1 is passed to the container as given.
    ''' </summary>
    Private Sub DeletePageData()
        If MessageBox.Show("This will delete all the data on this page. Do you want to continue?", "GalleVik", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then CommonCode.objRENVIVAN.DeleteRefOnSelectedPage(-1)
    End Sub

    ''' <summary>
    ''' Resets both zoom values to 100 so a later SetZoom sees no change, and writes "100%" into the
    ''' zoom box even if that box was never added to the toolbar.
    ''' </summary>
    Public Sub ResetZoomText()
        intCurrZoom = 100
        intZoom = 100
        objTextBox.Text = intCurrZoom.ToString & "%"
    End Sub

    ''' <summary>
    ''' Puts the container into sticky-note mode: AddStickyNote is set, any pending template field
    ''' and selected text box are cleared, and a cross cursor is shown on objSD.
    ''' </summary>
    Private Sub StickyNote()
        Try
            CommonCode.objRENVIVAN.AddStickyNote = "StickyNote"
            CommonCode.objRENVIVAN.AddTemplateField = Nothing
            CommonCode.objRENVIVAN.objSelTextBox = Nothing
            CommonCode.objRENVIVAN.objSD.Cursor = Cursors.Cross

        Catch ex As Exception
            WriteErrorInFile(ex, True, 0)
        End Try
    End Sub

    ''' <summary>
    ''' Recounts visible pages and refreshes " of N" only when the NoOfPage label exists; unlike
    ''' SetNavigateCounter, it leaves the page box and the source document windows untouched.
    ''' </summary>
    Public Sub UpdateSelPageNo()
        Dim objLabel As Label = GetObject("NoOfPage")
        If Not objLabel Is Nothing Then
            m_totalpages = 0
            For intCount As Integer = 1 To UBound(CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage)
                If CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(intCount).IsDeleted <> "Y" And CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(intCount).IsPermanentlyDeleted <> "Y" Then
                    m_totalpages += 1
                End If
            Next
            objLabel.Text = " of " & m_totalpages
        End If
    End Sub


    ''' <summary>
    ''' Shows the reference grid modally, then disposes it once it closes.
    ''' </summary>
    Private Sub ShowReferenceGrid()
        Dim objfrmRefGrid As New frmRefGrid
        objfrmRefGrid.ShowDialog()
        objfrmRefGrid.Dispose()
        objfrmRefGrid = Nothing
    End Sub
#End Region
#End Region

End Class
