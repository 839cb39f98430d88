''' <summary>
''' Builds the entry screen from CommonCode.objRENVIVAN.SelectedTemplate. DrawControls disposes and
''' rebuilds every field on each call.
''' </summary>
Public Class UCSPVInputFormNew
    Inherits System.Windows.Forms.UserControl

#Region "variables and constants declaration"

    ''' <summary>
    ''' Template fields of the selected template. DrawControls reads them from index 1 up to the
    ''' upper bound, so element 0 is never drawn.
    ''' </summary>
    Private arrRENVIVANTemplateFields As PVPLibrary.RENVIVANTemplateField()
    ''' <summary>
    ''' ObjLabel through ObjClpPnl hold only the control currently being built. Each one is
    ''' overwritten on every pass of the field loop in DrawControls.
    ''' </summary>
    Private ObjLabel As MyLabel
    Private ObjRef As PVPLibrary.RENVIVANReference
    Private ObjTextBox As UCSPVTextBox
    Private ObjGroupBox As GroupBox
    Private objCheckBox As UCSPVCheckBox
    Private ObjDropDown As UCSPVDropDown
    Private ObjClpPnl As UCSPVCollapsePanelNew
    ''' <summary>
    ''' Maps a collapse panel's trimmed PanelName to the panel. Child fields find their parent panel
    ''' through this table by ParentName. A missing key yields Nothing, and the child is then not
    ''' placed on any panel.
    ''' </summary>
    Public ObjHtColPnl As New Hashtable
    ''' <summary>
    ''' Holds the panel names in template order. It is created on the first "ucpanel" field and
    ''' emptied at the start of each DrawControls.
    ''' </summary>
    Private ObjArrLst As ArrayList
    ''' <summary>
    ''' Is only cleared in DrawControls; nothing here adds to it.
    ''' </summary>
    Private ObjArrLstCntrl As ArrayList
    ''' <summary>
    ''' Bottom edge, in pixels, of the lowest-starting frozen control. FormatControlsForFreezeData
    ''' computes it and uses it as the splitter distance, or 0 when nothing is frozen.
    ''' </summary>
    Private SplitterHeight As Integer
    ''' <summary>
    ''' Set by CheckFieldsInThisContainer to the opposite of the status last applied. It is
    ''' therefore True after fields were disabled and False after they were re-enabled.
    ''' </summary>
    Public blnFlagAreFieldsHidden As Boolean = False

#End Region

    ''' <summary>
    ''' Constructor of UC
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Runs after InitializeComponent because it re-parents FreezePanel and ObjPicBx, which
        ' must already exist.
        SetPanelControls()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Sets the Panel Properties
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetPanelControls()
        ' The top pane holds only FreezePanel and does not scroll, so frozen fields stay in view
        ' while the lower pane scrolls.
        Me.SplitContainer1.Panel1.Controls.Clear()
        Me.SplitContainer1.Panel1.AutoScroll = False
        Me.FreezePanel.Dock = DockStyle.Fill
        Me.SplitContainer1.Panel1.Controls.Add(Me.FreezePanel)

        ' The lower pane scrolls and holds ObjPicBx, which receives every field that is not
        ' frozen.
        Me.SplitContainer1.Panel2.Controls.Clear()
        Me.SplitContainer1.Panel2.AutoScroll = True
        Me.ObjPicBx.Dock = DockStyle.Fill
        Me.SplitContainer1.Panel2.Controls.Add(Me.ObjPicBx)

        ' Keeps the user from dragging the splitter. FormatControlsForFreezeData unlocks it only
        ' for the moment it sets the distance.
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Dock = DockStyle.Fill
        Me.SplitContainer1.BringToFront()
    End Sub

    ''' <summary>
    ''' Draws the controls on the canvas
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DrawControls()
        ' Carries over between loop passes. A child drop-down whose reference has one of the two
        ' listed codes and VerifiedValue "A" sets it. A later child text box with one of the two
        ' paired codes then also gets a drop-down on its panel.
        Dim blnBkMarkOnly As Boolean = False
        ' Collects drop-downs whose reference data type is SSN, SSN or EIN, or EIN. After layout
        ' their Tag is checked for an IncorrectSSN or IncorrectEIN verified value.
        Dim arrTempTaxVault As New ArrayList
        ' Running maximum of Top + Height over the frozen controls added so far. Every later
        ' non-frozen control, group box and panel is moved up by this amount. Example: a frozen
        ' label at Top 10 with Height 20 makes it 30, so a later text box at PositionY 50 lands at
        ' Top 20 in the lower pane. Only frozen fields that come earlier in the array count.
        Dim intScrollHeight As Integer
        Try
            'Begin: Populate the Template Field Array
            If Not CommonCode.objRENVIVAN.SelectedTemplate Is Nothing Then
                ' Panel registrations and name lists from the previous draw are dropped, because
                ' every control is rebuilt below.
                If Not ObjHtColPnl Is Nothing Then
                    ObjHtColPnl.Clear()
                End If
                If Not ObjArrLst Is Nothing Then
                    ObjArrLst.Clear()
                End If
                If Not ObjArrLstCntrl Is Nothing Then
                    ObjArrLstCntrl.Clear()
                End If
                Me.ObjPicBx.Dock = DockStyle.Fill
                ' The array is re-read on each call, so changes to the selected template appear on
                ' the next DrawControls.
                arrRENVIVANTemplateFields = CommonCode.objRENVIVAN.SelectedTemplate.arrRENVIVANTemplateField
                Dim intCount As Integer = 0
                ' Disposing a control removes it from its parent's Controls collection. Because
                ' count and intCount rise together, the index count - intCount is always 0, and
                ' each pass disposes whichever control is now first, until the original count has
                ' been consumed.
                For count As Integer = 0 To Me.ObjPicBx.Controls.Count - 1
                    Me.ObjPicBx.Controls(count - intCount).Dispose()
                    intCount = intCount + 1
                Next
                intCount = 0
                For count As Integer = 0 To Me.FreezePanel.Controls.Count - 1
                    Me.FreezePanel.Controls(count - intCount).Dispose()
                    intCount = intCount + 1
                Next
                ' Clear runs after disposal so that the collections are empty even if a control
                ' was not removed by its Dispose.
                Me.ObjPicBx.Controls.Clear()
                Me.FreezePanel.Controls.Clear()
                ' Forces a full collection and waits for finalizers before the new controls are
                ' created.
                GC.Collect()
                GC.WaitForPendingFinalizers()
                ' Starts at 1. If UBound is 0 or less the loop body never runs and only the
                ' post-loop steps act.
                For intTemplateFieldLoopCounter As Integer = 1 To UBound(arrRENVIVANTemplateFields)
                    ' GET CASE INDEPENDANT VALUE OF NAME PROPERTY TO BE CHECKED FOR
                    If arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).DisplayInTaxsoftware <> "" Then
                        ' A field with a non-empty DisplayInTaxsoftware is drawn only when the
                        ' engagement's TaxSoftware occurs inside it as a substring. Example: with
                        ' "X;Y" and TaxSoftware "Y", InStr returns 3 and the field is kept;
                        ' otherwise the GoTo skips to the end of this pass.
                        If InStr(arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).DisplayInTaxsoftware, CommonCode.objRENVIVAN.objEngagement.TaxSoftware) > 0 Then
                        Else
                            GoTo SkipThisField
                        End If
                    End If
                    Dim strTemplateField As String
                    ' The control kind is chosen from the lower-cased Name, so "Label", "LABEL"
                    ' and "label" all build a label. An unrecognised name builds nothing.
                    strTemplateField = LCase(arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).Name)
                    ' REGISTER THE CONTROL ACCORDING TO CASE INDEPENDANT VALUE OF NAME PROPERTY
                    If strTemplateField = "label" Then
                        ObjLabel = New MyLabel
                        ObjLabel.Height = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).Height
                        ObjLabel.Width = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).Width
                        ObjLabel.Left = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).PositionX
                        ObjLabel.Top = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).PositionY
                        ObjLabel.Text = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).Value
                        ' ColorConverter accepts known color names or "#RRGGBB" text. A string it
                        ' cannot parse throws, which ends the whole draw in the outer Catch.
                        ObjLabel.ForeColor = New System.Drawing.ColorConverter().ConvertFromString(arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).ForeColor)
                        ObjLabel.BackColor = New System.Drawing.ColorConverter().ConvertFromString(arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).BackColor)
                        Dim fsFontStyle As System.Drawing.FontStyle
                        ' Bold only when FontStyle is exactly "Y"; this comparison is
                        ' case-sensitive, unlike the three below.
                        fsFontStyle = IIf(arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).FontStyle = "Y", FontStyle.Bold, FontStyle.Regular)
                        ' At most one of underline, strikeout and italic is added, in that order
                        ' of priority. Example: Underline "y" and Italic "Y" together give
                        ' Underline only, plus Bold when FontStyle is "Y".
                        If LCase(arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).Underline) = LCase("Y") Then
                            fsFontStyle = fsFontStyle + FontStyle.Underline
                        ElseIf LCase(arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).Strikeout) = LCase("Y") Then
                            fsFontStyle = fsFontStyle + FontStyle.Strikeout
                        ElseIf LCase(arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).Italic) = LCase("Y") Then
                            fsFontStyle = fsFontStyle + FontStyle.Italic
                        End If
                        ' FontFamily throws when FontName is not an installed family, so the
                        ' template must name one.
                        ObjLabel.Font = New System.Drawing.Font(New FontFamily(arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).FontName), arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).FontSize, fsFontStyle)
                        ObjLabel.TabIndex = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).TabIndex
                        ObjLabel.TextAlign = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).TextAlign
                        ObjLabel.BorderStyle = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).BorderStyle
                        ' A positive angle makes MyLabel.OnPaint draw the text rotated; 0 keeps
                        ' normal label painting.
                        ObjLabel.RotationAngle = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).Rotation

                        ' A frozen label goes to the top pane at its template position, and the
                        ' running scroll offset grows to its bottom edge if that is lower than any
                        ' before.
                        If arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).FreezData Then
                            FreezePanel.Controls.Add(ObjLabel)
                            If intScrollHeight < FreezePanel.Controls.Item(FreezePanel.Controls.Count - 1).Top + FreezePanel.Controls.Item(FreezePanel.Controls.Count - 1).Height Then
                                intScrollHeight = FreezePanel.Controls.Item(FreezePanel.Controls.Count - 1).Top + FreezePanel.Controls.Item(FreezePanel.Controls.Count - 1).Height
                            End If
                            ObjLabel.Freeze = True
                        Else
                            ' Non-frozen labels are shifted up by the frozen height so that
                            ' template coordinates measured from the top of the whole form still
                            ' line up below the splitter.
                            ObjLabel.Top = ObjLabel.Top - intScrollHeight
                            ObjPicBx.Controls.Add(ObjLabel)
                        End If
                    ElseIf strTemplateField = "ucpanel" Then
                        ' The panel is built and registered here but not added to any container.
                        ' It is placed on ObjPicBx only after the loop, and only when the current
                        ' source page index is above 0. A Nothing PanelMoveTo is replaced before
                        ' it reaches the constructor.
                        ObjClpPnl = New UCSPVCollapsePanelNew(arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).PanelName, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).Width, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).Height, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).PositionX, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).Collapsible, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter), IIf(arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).PanelMoveTo Is Nothing, "", arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).PanelMoveTo))
                        ObjClpPnl.Top = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).PositionY
                        ObjClpPnl.Name = Trim(arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).PanelName)
                        ObjClpPnl.ShiftControls = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).ShiftControls
                        ObjClpPnl.PanelDisplayName = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).PanelDisplayName
                        If ObjArrLst Is Nothing Then
                            ObjArrLst = New ArrayList()
                        End If
                        ' Registration must happen before any child field that names this panel is
                        ' reached. A child listed before its panel finds no entry in ObjHtColPnl.
                        ObjArrLst.Add(ObjClpPnl.Name)
                        ObjHtColPnl(ObjClpPnl.Name) = ObjClpPnl
                    ElseIf (strTemplateField = "uctextbox") OrElse (strTemplateField = "ucdtp") Then
                        ' When the first table of DSAllProforma has a row with this field's
                        ' FaxDWPCode, the text box or date field is built as a drop-down instead,
                        ' through the AddAsDropDown label.
                        If (CommonCode.DSAllProforma.Tables.Count > 0) Then
                            ' Single quotes are doubled for the DataTable.Select filter syntax.
                            ' Example: code O'K becomes the filter FaxDWPCode ='O''K'.
                            Dim rowArr() As DataRow = CommonCode.DSAllProforma.Tables(0).Select("FaxDWPCode ='" & Replace(arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).FaxDWPCode, "'", "''") & "'")
                            If rowArr.Length > 0 Then
                                GoTo AddAsDropDown
                            End If
                        End If
                        ' A field with a parent is built without a reference and goes into the
                        ' parent panel's row 0. It is never added to either pane directly, and is
                        ' dropped silently when the parent is not registered.
                        If arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).ParentName <> "" Then

                            ObjRef = Nothing
                            ObjTextBox = New UCSPVTextBox(ObjRef, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).Width, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).Height, IIf(arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).Multiline = "Y", True, False), arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).DataType, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter))
                            ObjTextBox.objTemplateField = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter)
                            ObjTextBox.Left = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).PositionX
                            ObjTextBox.Top = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).PositionY
                            ObjTextBox.TabIndex = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).TabIndex
                            Dim objParentPnl As UCSPVCollapsePanelNew = DirectCast(ObjHtColPnl(ObjTextBox.objTemplateField.ParentName), UCSPVCollapsePanelNew)
                            If Not objParentPnl Is Nothing Then
                                objParentPnl.AddFieldToPanelFaxRow(0, ObjTextBox.objTemplateField, ObjRef, ObjTextBox, True)
                            End If

                            ' Runs only when an earlier child drop-down set blnBkMarkOnly and this
                            ' field's code matches one of the two listed codes, compared
                            ' case-insensitively. The extra drop-down is bound to this field's own
                            ' reference.
                            If blnBkMarkOnly And (LCase(arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).FaxDWPCode) = LCase("Fax.K65.064") = True Or LCase(arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).FaxDWPCode) = LCase("FAX.K20.037")) Then
                                ObjRef = Nothing
                                ObjRef = DirectCast(Me.GetReference(arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).FaxDWPCode, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).GroupInstance), PVPLibrary.RENVIVANReference)
                                ObjDropDown = New UCSPVDropDown(ObjRef, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).Width, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).Height, False, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).DataType, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter))
                                ObjDropDown.Left = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).PositionX
                                ObjDropDown.Top = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).PositionY
                                ObjDropDown.objTemplateField = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter)
                                ObjDropDown.FaxDwpCode = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).FaxDWPCode
                                ObjDropDown.TabIndex = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).TabIndex
                                objParentPnl = DirectCast(ObjHtColPnl(ObjDropDown.objTemplateField.ParentName), UCSPVCollapsePanelNew)
                                ' The row comes from the found reference's FaxRowNumber, or from
                                ' the template GroupInstance when no reference exists for this
                                ' code and instance.
                                Dim intFaxRowNumber As Integer
                                If Not ObjRef Is Nothing Then
                                    intFaxRowNumber = ObjRef.FaxRowNumber
                                Else
                                    intFaxRowNumber = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).GroupInstance
                                End If

                                If Not objParentPnl Is Nothing Then
                                    objParentPnl.AddFieldToPanelFaxRow(intFaxRowNumber, ObjDropDown.objTemplateField, ObjRef, ObjDropDown, True)
                                End If
                            End If
                        Else
                            ' A top-level text box is bound to the page reference whose FaxDWPCode
                            ' and row number equal this field's code and GroupInstance, or to
                            ' Nothing when none matches.
                            ObjRef = DirectCast(Me.GetReference(arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).FaxDWPCode, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).GroupInstance), PVPLibrary.RENVIVANReference)
                            ObjTextBox = New UCSPVTextBox(ObjRef, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).Width, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).Height, IIf(arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).Multiline = "Y", True, False), arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).DataType, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter))
                            ObjTextBox.objTemplateField = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter)
                            ObjTextBox.Left = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).PositionX
                            ObjTextBox.Top = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).PositionY
                            ObjTextBox.TabIndex = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).TabIndex

                            ' Same freeze placement and scroll-offset update as for labels.
                            If arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).FreezData Then
                                FreezePanel.Controls.Add(ObjTextBox)
                                If intScrollHeight < FreezePanel.Controls.Item(FreezePanel.Controls.Count - 1).Top + FreezePanel.Controls.Item(FreezePanel.Controls.Count - 1).Height Then
                                    intScrollHeight = FreezePanel.Controls.Item(FreezePanel.Controls.Count - 1).Top + FreezePanel.Controls.Item(FreezePanel.Controls.Count - 1).Height
                                End If
                                ObjTextBox.Freeze = True
                            Else
                                ObjTextBox.Top = ObjTextBox.Top - intScrollHeight
                                ObjPicBx.Controls.Add(ObjTextBox)
                            End If

                        End If
                    ElseIf strTemplateField = "uccombobox" Then
' Reached from the "uccombobox" test and also by GoTo from a text box or date field whose code
' appears in DSAllProforma. In both cases the current field builds a drop-down.
AddAsDropDown:
                        ' Child drop-downs go into their parent panel's row 0; top-level ones go
                        ' straight into a pane.
                        If arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).ParentName <> "" And Not IsNothing(arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).ParentName) Then
                            ObjRef = Nothing
                            ObjDropDown = New UCSPVDropDown(ObjRef, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).Width, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).Height, False, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).DataType, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter))
                            ObjDropDown.Left = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).PositionX
                            ObjDropDown.Top = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).PositionY
                            ObjDropDown.objTemplateField = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter)
                            ObjDropDown.FaxDwpCode = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).FaxDWPCode
                            ObjDropDown.TabIndex = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).TabIndex

                            Try
                                ' The reference is looked up here only to update blnBkMarkOnly and
                                ' to collect SSN or EIN drop-downs. Any exception from the lookup
                                ' is ignored, and the drop-down is still added to its panel below.
                                ObjRef = DirectCast(Me.GetReference(arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).FaxDWPCode, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).GroupInstance), PVPLibrary.RENVIVANReference)

                                If Not ObjRef Is Nothing Then
                                    ' When a reference is found, blnBkMarkOnly is recomputed. When
                                    ' none is found, it keeps its value from an earlier field.
                                    If (LCase(ObjRef.FaxDWPCode) = LCase("fax.k20.036") = True Or LCase(ObjRef.FaxDWPCode) = LCase("fax.k65.063")) And ObjRef.VerifiedValue = "A" Then
                                        blnBkMarkOnly = True
                                    Else
                                        blnBkMarkOnly = False
                                    End If
                                End If
                                If Not ObjRef Is Nothing AndAlso (ObjRef.DataType = PVPLibrary.RENVIVANReference.DataTypeEnum.SSN Or ObjRef.DataType = PVPLibrary.RENVIVANReference.DataTypeEnum.SSNorEIN Or ObjRef.DataType = PVPLibrary.RENVIVANReference.DataTypeEnum.EIN) Then
                                    arrTempTaxVault.Add(ObjDropDown)
                                End If
                                ' Clearing the reference here means the drop-down enters the
                                ' panel's row 0 with no reference attached.
                                ObjRef = Nothing
                            Catch ex As Exception

                            End Try

                            ' A Nothing result, meaning the parent panel was not yet registered,
                            ' leaves the drop-down out of the form.
                            Dim oTempClpFrm As UCSPVCollapsePanelNew = DirectCast(ObjHtColPnl(ObjDropDown.objTemplateField.ParentName), UCSPVCollapsePanelNew)
                            If Not oTempClpFrm Is Nothing Then
                                oTempClpFrm.AddFieldToPanelFaxRow(0, ObjDropDown.objTemplateField, ObjRef, ObjDropDown, True)
                            End If

                            If Not ObjRef Is Nothing AndAlso (ObjRef.DataType = PVPLibrary.RENVIVANReference.DataTypeEnum.SSN Or ObjRef.DataType = PVPLibrary.RENVIVANReference.DataTypeEnum.SSNorEIN Or ObjRef.DataType = PVPLibrary.RENVIVANReference.DataTypeEnum.EIN) Then
                                arrTempTaxVault.Add(ObjDropDown)
                            End If
                        Else
                            ObjRef = Nothing
                            ' A top-level drop-down is bound to the page reference for its code
                            ' and GroupInstance, if one exists.
                            ObjRef = DirectCast(Me.GetReference(arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).FaxDWPCode, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).GroupInstance), PVPLibrary.RENVIVANReference)
                            ObjDropDown = New UCSPVDropDown(ObjRef, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).Width, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).Height, IIf(arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).Multiline = "Y", True, False), 5, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter))
                            ObjDropDown.Left = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).PositionX
                            ObjDropDown.Top = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).PositionY
                            ObjDropDown.TabIndex = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).TabIndex


                            ' Same freeze placement and scroll-offset update as for labels and
                            ' text boxes.
                            If arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).FreezData Then
                                FreezePanel.Controls.Add(ObjDropDown)
                                If intScrollHeight < FreezePanel.Controls.Item(FreezePanel.Controls.Count - 1).Top + FreezePanel.Controls.Item(FreezePanel.Controls.Count - 1).Height Then
                                    intScrollHeight = FreezePanel.Controls.Item(FreezePanel.Controls.Count - 1).Top + FreezePanel.Controls.Item(FreezePanel.Controls.Count - 1).Height
                                End If
                                ObjDropDown.Freeze = True
                            Else

                                ObjDropDown.Top = ObjDropDown.Top - intScrollHeight
                                ObjPicBx.Controls.Add(ObjDropDown)
                            End If

                            ' Drop-downs whose reference holds an SSN, SSN or EIN, or EIN are collected for
                            ' the verified-value check after layout.
                            If Not ObjRef Is Nothing AndAlso (ObjRef.DataType = PVPLibrary.RENVIVANReference.DataTypeEnum.SSN Or ObjRef.DataType = PVPLibrary.RENVIVANReference.DataTypeEnum.SSNorEIN Or ObjRef.DataType = PVPLibrary.RENVIVANReference.DataTypeEnum.EIN) Then
                                arrTempTaxVault.Add(ObjDropDown)
                            End If
                        End If
                    ElseIf strTemplateField = "groupbox" Then
                        ' Group boxes ignore FreezData: they always go to the scrolling pane,
                        ' shifted up by the frozen height. Their font uses name and size only,
                        ' with no style.
                        ObjGroupBox = New GroupBox
                        ObjGroupBox.Height = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).Height
                        ObjGroupBox.Width = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).Width
                        ObjGroupBox.Left = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).PositionX
                        ObjGroupBox.Top = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).PositionY
                        ObjGroupBox.Top = ObjGroupBox.Top - intScrollHeight
                        ObjGroupBox.Text = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).Value
                        ObjGroupBox.Font = New System.Drawing.Font(arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).FontName, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).FontSize)
                        ObjGroupBox.TabIndex = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).TabIndex
                        ObjPicBx.Controls.Add(ObjGroupBox)
                    ElseIf strTemplateField = "uccheckbox" Then
                        ' ADD A CHECK BOX IF SO
                        If arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).ParentName <> "" And Not IsNothing(arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).ParentName) Then

                            ObjRef = Nothing
                            ' A child check box is built without a reference and only reaches the
                            ' form through its parent panel's row 0.
                            objCheckBox = New UCSPVCheckBox(ObjRef, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).Width, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).DataType, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter))
                            objCheckBox.Left = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).PositionX
                            objCheckBox.Top = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).PositionY
                            objCheckBox.objTemplateField = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter)
                            objCheckBox.FaxDwpCode = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).FaxDWPCode
                            objCheckBox.TabIndex = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).TabIndex

                            Dim oTempClpFrm As UCSPVCollapsePanelNew = DirectCast(ObjHtColPnl(objCheckBox.objTemplateField.ParentName), UCSPVCollapsePanelNew)
                            If Not oTempClpFrm Is Nothing Then
                                oTempClpFrm.AddFieldToPanelFaxRow(0, objCheckBox.objTemplateField, ObjRef, objCheckBox, True)
                            End If
                        Else
                            ObjRef = Nothing
                            ' A top-level check box is bound to the page reference for its code
                            ' and GroupInstance, when one exists.
                            ObjRef = DirectCast(Me.GetReference(arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).FaxDWPCode, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).GroupInstance), PVPLibrary.RENVIVANReference)

                            If ObjRef Is Nothing Then

                                With arrRENVIVANTemplateFields(intTemplateFieldLoopCounter)
                                    ' A field with ControlType 4 and an empty FaxDWPCode, and no
                                    ' reference, uses the other UCSPVCheckBox constructor.
                                    If .ControlType = 4 And .FaxDWPCode = "" Then
                                        objCheckBox = New UCSPVCheckBox(ObjRef, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter), True, False)
                                    Else
                                        objCheckBox = New UCSPVCheckBox(ObjRef, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).Width, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).DataType, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter))
                                    End If

                                End With
                            Else


                                objCheckBox = New UCSPVCheckBox(ObjRef, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).Width, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).DataType, arrRENVIVANTemplateFields(intTemplateFieldLoopCounter))

                            End If

                            objCheckBox.Left = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).PositionX
                            objCheckBox.Top = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).PositionY
                            objCheckBox.TabIndex = arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).TabIndex

                            ' Same freeze placement and scroll-offset update as the other
                            ' top-level controls.
                            If arrRENVIVANTemplateFields(intTemplateFieldLoopCounter).FreezData Then
                                FreezePanel.Controls.Add(objCheckBox)
                                If intScrollHeight < FreezePanel.Controls.Item(FreezePanel.Controls.Count - 1).Top + FreezePanel.Controls.Item(FreezePanel.Controls.Count - 1).Height Then
                                    intScrollHeight = FreezePanel.Controls.Item(FreezePanel.Controls.Count - 1).Top + FreezePanel.Controls.Item(FreezePanel.Controls.Count - 1).Height
                                End If
                                objCheckBox.Freeze = True
                            Else
                                objCheckBox.Top = objCheckBox.Top - intScrollHeight
                                ObjPicBx.Controls.Add(objCheckBox)
                            End If
                        End If
                        ' Cleared so that no check box from this pass stays referenced by the
                        ' field.
                        objCheckBox = Nothing
                    End If
' Jump target for fields filtered out by DisplayInTaxsoftware, so that none of the branches above
' run for them.
SkipThisField:
                Next

                ' Panel rows are filled and panels placed only when a source page is current. With
                ' an index of 0 or less, panels stay only in ObjHtColPnl and are not shown.
                If CommonCode.objRENVIVAN.objSD.SourceDocCurPageIndex > 0 Then
                    Dim objRENVIVANPage As PVPLibrary.RENVIVANPage
                    objRENVIVANPage = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.objSD.SourceDocCurPageIndex)
                    ' The page references are sorted by CommonCode.DoSortNew before matching, so
                    ' panel rows receive them in sorted order.
                    CommonCode.DoSortNew(objRENVIVANPage.arrRENVIVANReference)
                    ' For each panel, every live reference (Operation not 4) whose code has a
                    ' control in the panel's idle row 0 is tagged onto that control. That field is
                    ' then added to the row named by the reference's FaxRowNumber.
                    For Each dles As DictionaryEntry In ObjHtColPnl
                        Dim ObjPnl As UCSPVCollapsePanelNew = DirectCast(dles.Value, UCSPVCollapsePanelNew)
                        If Not ObjPnl Is Nothing Then
                            CommonCode.DoSortNew(objRENVIVANPage.arrRENVIVANReference)
                            For intRefLoopCounter As Integer = 1 To UBound(objRENVIVANPage.arrRENVIVANReference)
                                Dim ObjRenviVanRef As PVPLibrary.RENVIVANReference = objRENVIVANPage.arrRENVIVANReference(intRefLoopCounter)
                                If Not ObjRenviVanRef Is Nothing Then
                                    If ObjRenviVanRef.Operation <> 4 Then
                                        ' Row 0 is the idle row that child fields were placed in
                                        ' during the field loop. A panel without one gets no
                                        ' references.
                                        Dim objIdlRow As UCSPVCollapsePanelNew.PanelFaxRow = DirectCast(ObjPnl.ObjHtFaxRow(0), UCSPVCollapsePanelNew.PanelFaxRow)
                                        If Not objIdlRow Is Nothing Then
                                            If objIdlRow.GetFaxDwpExistInIdleRow(ObjRenviVanRef.FaxDWPCode) Then
                                                ' The control is tagged before it is passed on, so
                                                ' the row being filled sees the reference on its
                                                ' Tag.
                                                DirectCast(objIdlRow.GetControl(ObjRenviVanRef.FaxDWPCode), UserControl).Tag = ObjRenviVanRef
                                                ObjPnl.AddFieldToPanelFaxRow(ObjRenviVanRef.FaxRowNumber, objIdlRow.GetTemplateField(ObjRenviVanRef.FaxDWPCode), ObjRenviVanRef, objIdlRow.GetControl(ObjRenviVanRef.FaxDWPCode), False)
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Next
                    ' Blank fields are generated only after every reference has been distributed,
                    ' so each row is completed against its final contents.
                    For Each deBlankRow As DictionaryEntry In ObjHtColPnl
                        Dim ObjPnl As UCSPVCollapsePanelNew = DirectCast(deBlankRow.Value, UCSPVCollapsePanelNew)
                        If Not ObjPnl Is Nothing Then
                            For Each deRowCAB As DictionaryEntry In ObjPnl.ObjHtFaxRow
                                Dim objPnlRowPnl As UCSPVCollapsePanelNew.PanelFaxRow = DirectCast(deRowCAB.Value, UCSPVCollapsePanelNew.PanelFaxRow)
                                If Not objPnlRowPnl Is Nothing Then
                                    objPnlRowPnl.GenerateBlankFields()
                                End If
                            Next
                        End If
                    Next
                    ' Panels are laid out, placed at their template position shifted up by the
                    ' frozen height, and only then added to the scrolling pane.
                    For Each dePnlFromOH As DictionaryEntry In ObjHtColPnl
                        Dim ObjPnl As UCSPVCollapsePanelNew = DirectCast(dePnlFromOH.Value, UCSPVCollapsePanelNew)
                        If Not ObjPnl Is Nothing Then
                            ObjPnl.PopulateRowPanel(ObjPnl, False)
                            If Not ObjPnl.ObjTmplFld Is Nothing Then
                                ObjPnl.Left = ObjPnl.ObjTmplFld.PositionX
                                ObjPnl.Top = ObjPnl.ObjTmplFld.PositionY - intScrollHeight
                            End If
                            ObjPicBx.Controls.Add(ObjPnl)

                        End If
                    Next
                End If
            End If
            ' Panels with more than one entry in ObjFaxRowArr start expanded. Those with one or
            ' none start collapsed. Example: a panel that received references for two rows is
            ' expanded.
            If Not CommonCode.objRENVIVAN.SelectedTemplate Is Nothing Then
                For Each dles As DictionaryEntry In ObjHtColPnl
                    Dim objPnl As UCSPVCollapsePanelNew = DirectCast(dles.Value, UCSPVCollapsePanelNew)
                    If Not objPnl Is Nothing Then
                        objPnl.BlnCollapse = IIf(objPnl.ObjFaxRowArr.Count > 1, False, True)
                        objPnl.CollapseAll(objPnl.BlnCollapse, True, False)
                    End If
                Next
            End If
            ' Runs after all frozen controls exist, because the splitter height depends on the
            ' lowest of them.
            FormatControlsForFreezeData()

            ' For each collected drop-down whose Tag (read late-bound) has a VerifiedValue equal
            ' to "IncorrectSSN" or "IncorrectEIN", ignoring case, the incorrect-SSN flag is set.
            ' Unless bookmark-only mode is on, non-protected fields are also disabled.
            If arrTempTaxVault.Count > 0 Then
                For Each cntrl As UCSPVDropDown In arrTempTaxVault
                    If Not cntrl.Tag Is Nothing AndAlso (cntrl.Tag.VerifiedValue.ToString().ToLower = "IncorrectSSN".ToLower Or cntrl.Tag.VerifiedValue.ToString().ToLower = "IncorrectEIN".ToLower) Then
                        If Not CommonCode.objRENVIVAN.IsBokmarkOnly_ON Then
                            ToggleTemplateFieldsVisibility(False)
                        End If
                        CommonCode.objRENVIVAN.IsIncorrectSSN_ON = True

                    End If
                Next
            End If
            arrTempTaxVault = Nothing
            ' The canvas is reset to the top-left of its pane, and only it scrolls, not this
            ' control itself.
            ObjPicBx.Top = 0
            ObjPicBx.Left = 0
            ObjPicBx.AutoScroll = True
            Me.AutoScroll = False
        Catch ex As Exception
            ' Any exception ends the draw where it occurred and is logged. Controls already
            ' created stay on the form.
            CommonCode.WriteErrorInFile(ex, True, 0)
        End Try
    End Sub

    ''' <summary>
    ''' This Function Is writeen to format the controls after freeze data so that unformtted
    ''' row paretn panel can be resized acording to the height of non freeze data control
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FormatControlsForFreezeData()
        ' intRowCount starts at 0 and ends as the index of the frozen control with the greatest
        ' Top; on ties the later one wins because of >=.
        Try
            Dim intRowCount As Integer
            'Set Splitter Panel's Properties
            If Me.FreezePanel.Controls.Count > 0 Then
                Me.FreezePanel.Visible = True
                For intfcloop As Integer = 0 To Me.FreezePanel.Controls.Count - 1
                    If Me.FreezePanel.Controls(intfcloop).Top >= Me.FreezePanel.Controls(intRowCount).Top Then
                        intRowCount = intfcloop
                    End If
                Next
                ' The splitter sits at the bottom of the lowest-starting frozen control, and the
                ' panel is 10 pixels taller. Example: tops 0, 40, 40 with heights 20, 25, 30 pick
                ' index 2, so SplitterHeight is 70 and the panel height is 80.
                SplitterHeight = Me.FreezePanel.Controls(intRowCount).Top + Me.FreezePanel.Controls(intRowCount).Height
                Me.FreezePanel.Height = Me.FreezePanel.Controls(intRowCount).Top + Me.FreezePanel.Controls(intRowCount).Height + 10
            Else
                ' With no frozen controls the top pane collapses to distance 0 and FreezePanel is
                ' hidden.
                SplitterHeight = 0
                Me.FreezePanel.Visible = False
            End If
            ' The splitter is unlocked only long enough to set the distance, then locked again.
            Me.SplitContainer1.IsSplitterFixed = False
            Me.SplitContainer1.SplitterDistance = SplitterHeight
            Me.SplitContainer1.IsSplitterFixed = True
            Me.ObjPicBx.AutoScroll = True

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' get the reference
    ''' </summary>
    ''' <param name="strFaxDWPCode">fax dwp code</param>
    ''' <param name="intFaxRowNumber">fax row number</param>
    ''' <returns>Object type of PVPLibrary.RENVIVANReference</returns>
    ''' <remarks></remarks>
    Private Function GetReference(ByVal strFaxDWPCode As String, ByVal intFaxRowNumber As Integer) As Object
        ' Returns the first reference on the current source page, after sorting, whose FaxDWPCode
        ' matches exactly (case-sensitive) and whose FaxRowNumber equals intFaxRowNumber.
        ' References with Operation 4 are skipped. It returns Nothing when no page is current or
        ' nothing matches.
        Dim ObjRENVIVANPage As PVPLibrary.RENVIVANPage
        Dim ObjRenviVanRef As PVPLibrary.RENVIVANReference
        Try
            If CommonCode.objRENVIVAN.objSD.SourceDocCurPageIndex > 0 Then
                ObjRENVIVANPage = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.objSD.SourceDocCurPageIndex)
                CommonCode.DoSortNew(ObjRENVIVANPage.arrRENVIVANReference)
                ' Index 0 of the reference array is not examined.
                For intRefLoopCounter As Integer = 1 To UBound(ObjRENVIVANPage.arrRENVIVANReference)
                    If ObjRENVIVANPage.arrRENVIVANReference(intRefLoopCounter).FaxDWPCode = strFaxDWPCode And ObjRENVIVANPage.arrRENVIVANReference(intRefLoopCounter).FaxRowNumber = intFaxRowNumber And ObjRENVIVANPage.arrRENVIVANReference(intRefLoopCounter).Operation <> 4 Then
                        ObjRenviVanRef = ObjRENVIVANPage.arrRENVIVANReference(intRefLoopCounter)
                        Exit For
                    End If
                Next
            End If
            ObjRENVIVANPage = Nothing
            Return ObjRenviVanRef
        Catch ex As Exception
            ' Errors go to the caller. DrawControls either swallows them (child drop-downs) or
            ' logs them in its outer Catch.
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Highlight the Reference
    ''' </summary>
    ''' <param name="intRefID">reference id</param>
    ''' <remarks></remarks>
    Public Sub HightlightReference(ByVal intRefID As Integer, Optional ByVal blnRemoveUncertain As Boolean = False)
        ' Static, so these keep their last values between calls. Each is assigned before it is
        ' read on every path.
        Static ObjRef As PVPLibrary.RENVIVANReference
        Static ObjClpPnl As UCSPVCollapsePanelNew
        Dim intCntr As Integer = 1
        Dim c As Control
        Dim blnFound As Boolean = False
        Try
            ' Only the first match is highlighted. A collapse panel counts as a match when it
            ' holds a control with this reference ID; any other control matches when its Tag's ID
            ' equals the ID.
            For iCounter As Integer = 0 To ObjPicBx.Controls.Count - 1
                ' Tag is converted implicitly to RENVIVANReference. A Tag of another type throws,
                ' and the exception is rethrown to the caller.
                ObjRef = ObjPicBx.Controls(iCounter).Tag
                ' Collapse panels are recognised by type name, ignoring case. They are fetched
                ' from ObjHtColPnl by control Name, which equals the trimmed PanelName.
                If LCase(ObjPicBx.Controls(iCounter).GetType().Name) = LCase("UCSPVCollapsePanelnew") Then
                    ObjClpPnl = DirectCast(Me.ObjHtColPnl(ObjPicBx.Controls(iCounter).Name), UCSPVCollapsePanelNew)
                    c = ObjClpPnl.GetControl(intRefID)
                    If Not c Is Nothing Then
                        ' Text boxes and drop-downs take the remove-uncertain flag; check boxes
                        ' highlight without it.
                        Select Case c.GetType().Name
                            Case "UCSPVTextBox"
                                DirectCast(c, UCSPVTextBox).HighlightReference(blnRemoveUncertain)
                            Case "UCSPVCheckBox"
                                DirectCast(c, UCSPVCheckBox).HighlightReference()
                            Case "UCSPVDropDown"
                                DirectCast(c, UCSPVDropDown).HighlightReference(blnRemoveUncertain)
                        End Select
                        blnFound = True
                        Exit For
                    End If
                Else
                    If Not ObjRef Is Nothing Then
                        If ObjRef.ID = intRefID Then
                            Select Case (ObjPicBx.Controls(iCounter).GetType().Name)
                                Case "UCSPVTextBox"
                                    DirectCast(ObjPicBx.Controls(iCounter), UCSPVTextBox).HighlightReference(blnRemoveUncertain)
                                Case "UCSPVCheckBox"
                                    DirectCast(ObjPicBx.Controls(iCounter), UCSPVCheckBox).HighlightReference()
                                Case "UCSPVDropDown"
                                    DirectCast(ObjPicBx.Controls(iCounter), UCSPVDropDown).HighlightReference(blnRemoveUncertain)
                            End Select
                            blnFound = True
                            Exit For
                        End If
                    End If
                End If
            Next
            ' The frozen area is searched only when no control above matched the ID.
            If Not blnFound Then
                For iCounter As Integer = 0 To Me.FreezePanel.Controls.Count - 1
                    ObjRef = Me.FreezePanel.Controls(iCounter).Tag
                    If Not ObjRef Is Nothing Then
                        If ObjRef.ID = intRefID Then
                            Select Case (Me.FreezePanel.Controls(iCounter).GetType().Name)
                                Case "UCSPVTextBox"
                                    DirectCast(Me.FreezePanel.Controls(iCounter), UCSPVTextBox).HighlightReference(blnRemoveUncertain)
                                Case "UCSPVCheckBox"
                                    DirectCast(Me.FreezePanel.Controls(iCounter), UCSPVCheckBox).HighlightReference()
                                Case "UCSPVDropDown"
                                    DirectCast(Me.FreezePanel.Controls(iCounter), UCSPVDropDown).HighlightReference(blnRemoveUncertain)
                            End Select
                            Exit For
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' disable auto scroll of the page
    ''' </summary>
    ''' <param name="activeControl">control to scroll</param>
    ''' <returns>Point</returns>
    ''' <remarks></remarks>
    Protected Overrides Function ScrollToControl(ByVal activeControl As Control) As System.Drawing.Point
        ' Returns the current scroll position, so focusing a child control does not make the form
        ' jump to it.
        Return Me.AutoScrollPosition
    End Function

    ''' <summary>
    ''' Works on CommonCode.objRENVIVAN.objIF rather than on this instance, and changes Enabled, not
    ''' Visible.
    ''' </summary>
    Public Sub ToggleTemplateFieldsVisibility(ByVal blnStatus As Boolean)
        ' Each pane is processed only when it has controls. A missing RENVIVAN object or input
        ' form leaves everything unchanged.
        If Not CommonCode.objRENVIVAN Is Nothing AndAlso Not CommonCode.objRENVIVAN.objIF Is Nothing AndAlso CommonCode.objRENVIVAN.objIF.FreezePanel.Controls.Count > 0 Then
            CheckFieldsInThisContainer(CommonCode.objRENVIVAN.objIF.FreezePanel, blnStatus)
        End If
        If Not CommonCode.objRENVIVAN Is Nothing AndAlso Not CommonCode.objRENVIVAN.objIF Is Nothing AndAlso CommonCode.objRENVIVAN.objIF.ObjPicBx.Controls.Count > 0 Then
            CheckFieldsInThisContainer(CommonCode.objRENVIVAN.objIF.ObjPicBx, blnStatus)
        End If
    End Sub

    ''' <summary>
    ''' Enables every non-label control when blnStatus is True. When False, it disables all except
    ''' protected ones: text boxes and drop-downs with a non-empty PSIdentifier or a MICR, EIN or
    ''' SSN data type, check boxes with a non-empty PSIdentifier, and collapse panels. Example: with
    ''' False, an SSN text box stays enabled and a plain text box is disabled.
    ''' </summary>
    Private Sub CheckFieldsInThisContainer(ByVal objContainer As Panel, ByVal blnStatus As Boolean)
        With objContainer
            For Each objControl As Control In .Controls
                ' Labels are skipped. A collapse panel stays enabled, and the controls of its header
                ' and of each of its rows are set here one by one.
                If Not objControl.GetType().Name.ToLower = "mylabel".ToLower Then
                    ' Control types not listed below, such as group boxes, fall through with
                    ' blnHasPS False and follow blnStatus directly.
                    Dim blnHasPS As Boolean = False
                    Select Case objControl.GetType().Name.ToUpper()
                        Case "UCSPVTEXTBOX"
                            If DirectCast(objControl, UCSPVTextBox).objTemplateField.PSIdentifier.Length > 0 Or (DirectCast(objControl, UCSPVTextBox).objTemplateField.DataType = PVPLibrary.RENVIVANTemplateField.DataTypeEnum.MICR Or DirectCast(objControl, UCSPVTextBox).objTemplateField.DataType = PVPLibrary.RENVIVANTemplateField.DataTypeEnum.EIN Or DirectCast(objControl, UCSPVTextBox).objTemplateField.DataType = PVPLibrary.RENVIVANTemplateField.DataTypeEnum.SSN) Then
                                blnHasPS = True
                            End If
                        Case "UCSPVDROPDOWN"
                            If (DirectCast(objControl, UCSPVDropDown).objTemplateField.PSIdentifier.Length > 0 Or (DirectCast(objControl, UCSPVDropDown).objTemplateField.DataType = PVPLibrary.RENVIVANTemplateField.DataTypeEnum.MICR Or DirectCast(objControl, UCSPVDropDown).objTemplateField.DataType = PVPLibrary.RENVIVANTemplateField.DataTypeEnum.EIN Or DirectCast(objControl, UCSPVDropDown).objTemplateField.DataType = PVPLibrary.RENVIVANTemplateField.DataTypeEnum.SSN)) Then
                                blnHasPS = True
                            End If
                        Case "UCSPVCHECKBOX"
                            If Not DirectCast(objControl, UCSPVCheckBox).objTemplateField Is Nothing Then
                                If DirectCast(objControl, UCSPVCheckBox).objTemplateField.PSIdentifier.Length > 0 Then
                                    blnHasPS = True
                                End If
                            End If
                        Case "UCSPVCOLLAPSEPANELNEW"
                            ' Relies on the panel's child order: Controls(1).Controls(0) is
                            ' treated as the header, and the children of Controls(1).Controls(1)
                            ' as the rows. Each must be a Panel, since the recursion expects one.
                            CheckFieldsInThisContainer(objControl.Controls(1).Controls(0), blnStatus)
                            For Each objRow As Control In objControl.Controls(1).Controls(1).Controls
                                CheckFieldsInThisContainer(objRow, blnStatus)
                            Next
                            ' The panel itself stays enabled so that its already-processed
                            ' children remain reachable.
                            blnHasPS = True
                    End Select

                    If blnHasPS Then
                        objControl.Enabled = True
                    Else
                        objControl.Enabled = blnStatus
                    End If
                    ' Set for every non-label control visited, so after any pass it equals the
                    ' opposite of blnStatus.
                    blnFlagAreFieldsHidden = Not blnStatus
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Resize the highlight control
    ''' </summary>
    ''' <param name="sender">event source</param>
    ''' <param name="e">event argument</param>
    ''' <remarks></remarks>
    Private Sub ObjPicBx_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ObjPicBx.MouseEnter
        Try
            ' When a highlight resize is pending in the source-document view, entering the canvas
            ' ends it by calling the highlight's mouse-up handler and clearing the flag. Any error
            ' is ignored.
            If CommonCode.objRENVIVAN.objSD.blnResize Then
                If Not CommonCode.objRENVIVAN.objSD.objNewHighlight Is Nothing Then
                    CommonCode.objRENVIVAN.objSD.objNewHighlight.HighlightResize_MouseUp(sender, Nothing)
                    CommonCode.objRENVIVAN.objSD.blnResize = False
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Label that can draw its text rotated about its centre. Freeze marks labels placed in the
    ''' frozen pane.
    ''' </summary>
    Public Class MyLabel
        Inherits Label
        Private intRotationAngle As Integer
        Property Freeze As Boolean
        Property RotationAngle() As Integer
            Get
                Return Me.intRotationAngle
            End Get
            Set(ByVal value As Integer)
                Me.intRotationAngle = value
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            ' Angles of 0 or less use normal label painting.
            If Me.intRotationAngle > 0 Then
                Dim labelWidth As Double = e.Graphics.MeasureString(Me.Text, Me.Font).Width
                Dim labelHeight As Double = e.Graphics.MeasureString(Me.Text, Me.Font).Height
                ' The angle modulo 360 is converted to radians only to compute the centring
                ' offset. RotateTransform below takes degrees.
                Dim realAngle As Double = (Me.intRotationAngle Mod 360) / 180 * Math.PI
                Dim br As Brush = New SolidBrush(Me.ForeColor)
                ' Moves the origin so that the rotated text box is centred in the client area.
                ' Example: client 100×200, text 80×20, angle 90 give sin 1 and cos 0, so the
                ' offset is ((100+20)/2, (200-80)/2) = (60, 60), and the text covers x 40–60, y
                ' 60–140.
                e.Graphics.TranslateTransform(CInt((Me.ClientRectangle.Width + (labelHeight * (Math.Sin(realAngle))) - (labelWidth * (Math.Cos(realAngle)))) / 2), _
                                              CInt((Me.ClientRectangle.Height - (labelHeight * (Math.Cos(realAngle))) - (labelWidth * (Math.Sin(realAngle)))) / 2))
                e.Graphics.RotateTransform(Me.intRotationAngle)
                e.Graphics.DrawString(Me.Text, Me.Font, br, 0, 0)
                br.Dispose()
                ' The transform is reset so that later painting on the same Graphics is not
                ' rotated.
                e.Graphics.ResetTransform()
            Else
                MyBase.OnPaint(e)
            End If
        End Sub
    End Class

End Class
