' A Windows Forms user control that pairs a check box with a small label acting as a button, and
' ties the box to a RENVIVANReference held in the control's Tag. The first constructor builds a
' field editor: it reads the reference, wires the button to AddReference or RemoveReference,
' applies the freeze, diagnostic and duplicate rules, and finally calls PopulateValue to map the
' stored value onto the box through the field's value list. Ticking the box either creates a
' reference (CreateReference, then AddDefaultRow) or writes the new value through
' CheckUncheckValue, and Enter and Tab move between fields through the shared objRENVIVAN
' container. The second constructor builds a duplicate-marking box whose Tag strings, in a
' five-part "--" format, are checked by CheckDuplicateAvailability. Because Option Strict is Off,
' calls such as Me.Tag.Verified are bound late at run time and fail only then if Tag holds
' something else.
Option Strict Off
Imports PVPLibrary.RENVIVANTemplateField
Imports System
Imports System.Collections
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing

''' <summary>
''' In the field-editor form, Tag holds this control's RENVIVANReference, or Nothing when the field
''' has none yet. Most methods first branch on whether Tag is Nothing.
''' </summary>
Public Class UCSPVCheckBox
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Each image is decoded from an embedded resource as the control is built. If a "WELLETIX."
    ''' resource name is missing, the stream is Nothing, Bitmap throws, and the constructor fails.
    ''' </summary>
    Private imgMinus As System.Drawing.Image = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("WELLETIX.RefMinus.gif"))
    Private imgPlus As System.Drawing.Image = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("WELLETIX.RefPlus.gif"))
    ''' <summary>
    ''' The duplicate images (imgNotDup, imgMeDup, imgOtherDup, imgSysDup) are read only by the
    ''' duplicate-box constructor and EnablecheckBoxAndImage. The field editor uses only imgPlus and
    ''' imgMinus.
    ''' </summary>
    Private imgNotDup As System.Drawing.Image = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("WELLETIX.UnLinkedNoDup.gif"))
    Private imgMeDup As System.Drawing.Image = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("WELLETIX.linkMeDup.gif"))
    Private imgOtherDup As System.Drawing.Image = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("WELLETIX.linkMeDup.gif"))
    Private imgSysDup As System.Drawing.Image = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("WELLETIX.VerTick.gif"))

    ''' <summary>
    ''' Only AddNewLastRow touches this counter, and it resets it to 0 before returning, so each
    ''' call starts with it at 0.
    ''' </summary>
    Private IntCOuntAdded As Integer = 0
    ''' <summary>
    ''' A Label used as a button. Its image and Click handler are switched together: imgPlus goes
    ''' with AddReference and imgMinus with RemoveReference, so the picture shows which action a
    ''' click runs.
    ''' </summary>
    Public objRefButton As New Label
    ''' <summary>
    ''' Added to Controls only when the duplicate tag reads IsDuplicate "Y" with IsAutoDuplicate 1.
    ''' It then shows the tick image where the box sits.
    ''' </summary>
    Public objSysDup As New Label
    Public ObjCheckBox As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' SetCheckBox and SetCheckBoxFromString fill strUnCheckValue and strCheckValue from the
    ''' field's value list. strRefValue is the reference's VerifiedValue taken at construction; the
    ''' CheckValue property reads and writes it, and PopulateValue is passed it again on every lost
    ''' focus.
    ''' </summary>
    Private strCheckValue, strUnCheckValue, strRefValue As String
    ''' <summary>
    ''' CheckEnable compares this to 1 under the AmountFields setting; any other value leaves the
    ''' box enabled there.
    ''' </summary>
    Private IntDatatp As Integer
    Public objTemplateField As PVPLibrary.RENVIVANTemplateField
    Public _FaxRowNumber As Integer
    Public ParentName As String
    ''' <summary>
    ''' Both key handlers write this flag, and ProcessTabKey reads it to choose the previous field
    ''' over the next one.
    ''' </summary>
    Private BoolShiftKeyPressed As Boolean = False
    Private objInfLabel As Label
    Private _freeze As Boolean
    Public ObjRef As PVPLibrary.RENVIVANReference
    Public PanelRow As UCSPVCollapsePanelNew.PanelFaxRow
    Public ControlPrpts As UCSPVCollapsePanelNew.ControlProperties
    ''' <summary>
    ''' AddDefaultRow sets this through FaxDwpCode from the reference's FaxDWPCode.
    ''' </summary>
    Private strFaxDwpCode As String = ""
    Private t As ToolTip = New ToolTip
    Private Strtext As String
    Private BlnProcessDuplicate As Boolean = False
    Private chkno As Integer = 0
    Private PageFilterList As ArrayList = New ArrayList()

    ''' <summary>
    ''' Both other constructors call this first, so designer setup runs before any child control is
    ''' built.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property FaxDwpCode() As String
        Get
            Return strFaxDwpCode
        End Get
        Set(ByVal value As String)
            strFaxDwpCode = value
        End Set
    End Property

    Public Property Freeze() As Boolean
        Get
            Return _freeze
        End Get
        Set(ByVal value As Boolean)
            _freeze = value
        End Set
    End Property

    ''' <summary>
    ''' This property reads and writes strRefValue, not strCheckValue. Setting it changes the value
    ''' that PopulateValue re-applies when the box loses focus.
    ''' </summary>
    Public Property CheckValue() As String
        Get
            Return strRefValue
        End Get
        Set(ByVal value As String)
            strRefValue = value
        End Set
    End Property

    ''' <summary>
    ''' This is the row index inside a collapse panel. AddNewLastRow builds copies at FaxRowNumber +
    ''' 1, and CreateReference stores a row of 0 as 1.
    ''' </summary>
    Public Property FaxRowNumber() As Integer
        Get
            Return _FaxRowNumber
        End Get
        Set(ByVal value As Integer)
            _FaxRowNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Click handler of the plus button. It records the template field, the row and this control in
    ''' objRENVIVAN, then switches objSD to a cross cursor.
    ''' </summary>
    Private Sub AddReference(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.Focus()
            ' With ControlPrpts set, the field comes from that row's control properties. A field
            ' whose FaxFieldInstance is "M" in a panel whose MaxFaxRowNumber is still 1 raises
            ' that maximum to the field's GroupInstance; for example, GroupInstance 3 makes
            ' MaxFaxRowNumber 3.
            If Not ControlPrpts Is Nothing Then
                objRENVIVAN.AddTemplateField = ControlPrpts.ObjTemplateField
                If objRENVIVAN.AddTemplateField.FaxFieldInstance = "M" Then
                    If PanelRow.MaxFaxRowNumber = 1 Then
                        If objRENVIVAN.AddTemplateField.GroupInstance > 0 Then
                            PanelRow.MaxFaxRowNumber = objRENVIVAN.AddTemplateField.GroupInstance
                        End If
                    End If
                End If
                FaxRowNumber = PanelRow.FaxRowNumber
                ' A row number of 0 is replaced by the panel's MaxFaxRowNumber. For example,
                ' FaxRowNumber 0 with MaxFaxRowNumber 4 sends 4, while FaxRowNumber 2 sends 2.
                objRENVIVAN.FaxRowNumberAdd = IIf(PanelRow.FaxRowNumber = 0, PanelRow.MaxFaxRowNumber, PanelRow.FaxRowNumber)
            Else
                objRENVIVAN.AddTemplateField = objTemplateField
            End If
            ' No reference is created here. The container is left holding the field, the row
            ' number and this control, and the cursor on objSD changes to a cross.
            objRENVIVAN.ObjSelCheckBox = Me
            objRENVIVAN.objSD.Cursor = Cursors.Cross
        Catch ex As Exception
            WriteErrorInFile(ex, True, 0)

        End Try


    End Sub

    ''' <summary>
    ''' Adds a row after this one to the parent collapse panel when this control's FaxRowNumber
    ''' equals the HtMaxRowNumber entry for ParentName, or when the panel's second child holds a
    ''' single control. Each text box, date, drop-down and check-box control beside this one is
    ''' copied into the new row, keeping its template field, width and X position.
    ''' </summary>
    Public Sub AddNewLastRow()
        If IntCOuntAdded = 0 Then
            If Not IsNothing(ParentName) Then
                ' Me.Parent.Tag must hold a Panel whose own Tag is the UCSPVCollapsePanel. Any
                ' other Tag makes CType throw, and with no Try in this method the exception goes
                ' to the caller.
                Dim Pnl As Panel = CType(Me.Parent.Tag, Panel)
                Dim UcCollapse As UCSPVCollapsePanel = CType(Pnl.Tag, UCSPVCollapsePanel)
                ' Or evaluates both sides, so Controls(1) is read even when the row-number test
                ' already passed. The panel must therefore have at least two children.
                If CommonCode.HtMaxRowNumber(ParentName) = FaxRowNumber Or UcCollapse.Controls(1).Controls.Count = 1 Then
                    If Not IsNothing(UcCollapse) Then
                        Dim nPanel As Panel = UcCollapse.AddPanelRow(FaxRowNumber + 1)
                        For i As Integer = 0 To Me.Parent.Controls.Count - 1
                            ' Types are matched by lower-cased full type name, so a UCDTP takes
                            ' the same path as a UCSPVTextBox and is cast to UCSPVTextBox.
                            If LCase(Me.Parent.Controls(i).GetType.ToString) = LCase("WELLETIX.UCSPVTextBox") Or LCase(Me.Parent.Controls(i).GetType.ToString) = LCase("WELLETIX.UCDTP") Then
                                Dim LastOriginalControl As UCSPVTextBox = CType(Me.Parent.Controls(i), UCSPVTextBox)
                                Dim newtextbox As UCSPVTextBox = New UCSPVTextBox(Nothing, LastOriginalControl.Controls(0).Width, _
                                                LastOriginalControl.Height, LastOriginalControl.BlnMulti, LastOriginalControl.DataType, Nothing)
                                newtextbox.Left = LastOriginalControl.objTemplateField.PositionX
                                newtextbox.objTemplateField = LastOriginalControl.objTemplateField
                                newtextbox.FaxRowNumber = FaxRowNumber + 1
                                newtextbox.ParentName = ParentName
                                ' The panel's maximum row becomes FaxRowNumber + 1. For example,
                                ' copying from row 2 records 3 and places the copies in row 3.
                                HtMaxRowNumber(UcCollapse.Name) = FaxRowNumber + 1
                                UcCollapse.AddPanelRowRecord(newtextbox, newtextbox.Left, nPanel)
                            End If
                            If LCase(Me.Parent.Controls(i).GetType.ToString) = LCase("WELLETIX.UCSPVDropDown") Then
                                Dim LastOriginalControl As UCSPVDropDown = CType(Me.Parent.Controls(i), UCSPVDropDown)
                                Dim newDropDown As UCSPVDropDown = New UCSPVDropDown(Nothing, LastOriginalControl.Controls(0).Width, _
                                                LastOriginalControl.Height, False, LastOriginalControl.objTemplateField.DataType, _
                                                LastOriginalControl.objTemplateField)
                                newDropDown.Left = LastOriginalControl.objTemplateField.PositionX
                                newDropDown.objTemplateField = LastOriginalControl.objTemplateField
                                newDropDown.FaxRowNumber = FaxRowNumber + 1
                                newDropDown.ParentName = ParentName
                                HtMaxRowNumber(UcCollapse.Name) = FaxRowNumber + 1
                                UcCollapse.AddPanelRowRecord(newDropDown, newDropDown.Left, nPanel)
                            End If
                            If LCase(Me.Parent.Controls(i).GetType.ToString) = LCase("WELLETIX.UCSPVCheckbox") Then
                                Dim LastOriginalControl As UCSPVCheckBox = CType(Me.Parent.Controls(i), UCSPVCheckBox)
                                ' Uses the field-editor constructor with no reference, so the copy
                                ' gets the plus button and the CheckEnable rules. Its checked
                                ' state still comes from PopulateValue and the field's value list.
                                Dim newCheckbox As UCSPVCheckBox = New UCSPVCheckBox(Nothing, LastOriginalControl.Controls(0).Width, _
                                                LastOriginalControl.objTemplateField.DataType, LastOriginalControl.objTemplateField)
                                newCheckbox.Left = LastOriginalControl.objTemplateField.PositionX
                                newCheckbox.objTemplateField = LastOriginalControl.objTemplateField
                                newCheckbox.FaxRowNumber = FaxRowNumber + 1
                                newCheckbox.ParentName = ParentName
                                HtMaxRowNumber(UcCollapse.Name) = FaxRowNumber + 1
                                UcCollapse.AddPanelRowRecord(newCheckbox, newCheckbox.Left, nPanel)
                            End If
                        Next
                        IntCOuntAdded = IntCOuntAdded + 1
                    End If
                End If
            End If

        End If
        IntCOuntAdded = 0
    End Sub

    ''' <summary>
    ''' Tag holds the RENVIVANReference. Tag is cleared at the end on every path, including when it was
    ''' already Nothing.
    ''' </summary>
    Public Sub RemoveReference(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The cursor is reset before the Tag test, so the cross cursor set by AddReference is
            ' cleared even when there is no reference to remove.
            objRENVIVAN.objSD.Cursor = Cursors.Default

            If Not Me.Tag Is Nothing Then
                Me.Focus()
                RemoveHandler objRefButton.Click, AddressOf RemoveReference
                Dim tempObsRef As PVPLibrary.RENVIVANReference = CType(Me.Tag, PVPLibrary.RENVIVANReference)
                ' The removed reference is put back into Tag because the PanelRow lookup below
                ' reads Tag.FaxDwpCode. Only the final assignment clears Tag.
                objRENVIVAN.RemoveReference(tempObsRef)
                Me.Tag = tempObsRef
                objRENVIVAN.ErrorProvider1.SetError(Me.ObjCheckBox, "")
                If Not objInfLabel Is Nothing Then
                    objInfLabel.Visible = False
                End If
                ' This branch runs when the sender is the button label rather than this control:
                ' the label goes back to plus with AddReference. If the box was checked,
                ' unchecking it raises CheckedChanged while Tag still holds the removed reference,
                ' so CheckUncheckValue writes the unchecked value into it and marks it "Y".
                ' CheckEnable then reapplies the engagement setting, which may enable the box
                ' again.
                If LCase(sender.GetType.Name) <> LCase("UCSPVCheckbox") Then
                    sender.Image = imgPlus
                    RemoveHandler CType(sender, System.Windows.Forms.Label).Click, AddressOf RemoveReference
                    AddHandler CType(sender, System.Windows.Forms.Label).Click, AddressOf AddReference
                    Me.ObjCheckBox.Checked = False
                    Me.ObjCheckBox.Enabled = False
                    Me.CheckEnable()
                End If
                If Not PanelRow Is Nothing Then
                    ' Unlinks the row's control properties for this field, found by the
                    ' reference's FaxDwpCode.
                    Dim TempCtrlProps As UCSPVCollapsePanelNew.ControlProperties = PanelRow.GetRefOfControl(Me.Tag.FaxDwpCode)
                    If Not TempCtrlProps Is Nothing Then
                        TempCtrlProps.ObjCtrlRef = Nothing
                    End If

                    ' BtnMoveTo on the parent panel stays enabled only while some control property
                    ' in the row still has an ObjCtrlRef. Removing the last linked field in a row
                    ' disables it.
                    Dim chkcheck As Boolean = False
                    For chk As Integer = 0 To PanelRow.ObjArrCtrlPrp.Count - 1 Step 1
                        If PanelRow.ObjArrCtrlPrp(chk).ObjCtrlRef IsNot Nothing Then
                            chkcheck = True
                            Exit For
                        End If
                    Next
                    If chkcheck = False Then
                        PanelRow.ParentPanel.BtnMoveTo.Enabled = False
                    Else
                        PanelRow.ParentPanel.BtnMoveTo.Enabled = True
                    End If
                End If
            End If
            Me.Tag = Nothing
        Catch ex As Exception
            WriteErrorInFile(ex, True, 0)
        End Try
    End Sub

    ''' <summary>
    ''' AllFields always disables the box. AmountFields disables it only when IntDatatp is 1.
    ''' NoFields enables it. Any other setting leaves Enabled as it was.
    ''' </summary>
    Private Sub CheckEnable()
        'Code to disable of enable all fields.
        If objRENVIVAN.objEngagement.NeedsReference = PVPLibrary.Engagement.ReferenceSetting.AllFields Then
            Me.ObjCheckBox.Enabled = False
        ElseIf objRENVIVAN.objEngagement.NeedsReference = PVPLibrary.Engagement.ReferenceSetting.AmountFields Then
            If IntDatatp = 1 Then
                Me.ObjCheckBox.Enabled = False
            ElseIf IntDatatp <> 1 Then
                ObjCheckBox.Enabled = True
            End If
        ElseIf objRENVIVAN.objEngagement.NeedsReference = PVPLibrary.Engagement.ReferenceSetting.NoFields Then
            Me.ObjCheckBox.Enabled = True
        End If
        ' Any AddReference handler already attached is removed first, so the button keeps one.
        RemoveHandler objRefButton.Click, AddressOf AddReference
        AddHandler objRefButton.Click, AddressOf AddReference
    End Sub

    Public Sub HighlightReference()
        ' Without a reference nothing is coloured, focused or scrolled.
        If Me.Tag Is Nothing Then Exit Sub
        If Me.Tag.Verified = "S" Then
            Me.ObjCheckBox.ForeColor = Color.LightGreen
            Me.ObjCheckBox.BackColor = SystemColors.Window
        End If
        ' The box's GotFocus handler is detached while focus is moved to the box and then to
        ' objIF. This keeps ObjCheckBox_GotFocus, and its call to SelectReferenceFromOutside, from
        ' running on this programmatic focus; the handler is attached again at the end.
        RemoveHandler ObjCheckBox.GotFocus, AddressOf ObjCheckBox_GotFocus
        Me.ObjCheckBox.Focus()
        objRENVIVAN.objIF.Focus()
        If Not Me.Parent Is Nothing Then
            If Not Me.Parent.Parent Is Nothing Then
                If Not Me.Parent.Parent.Parent Is Nothing Then
                    ' Scroll targets follow WinForms AutoScrollPosition: the getter returns
                    ' negative offsets and the setter takes positive ones. Subtracting the current
                    ' Y turns a visible Top into a content position, 100 pixels above it. For
                    ' example, Top 400 while scrolled 250 down gives 400 - 100 + 250 = 550.
                    If LCase(Me.Parent.Parent.Parent.GetType.Name) = LCase("ucspvcollapsepanelnew") Then
                        CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition = New Point(Me.Left, _
                            IIf(Me.Parent.Parent.Parent.Top - 100 - CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y = 0, 0, CInt(Me.Parent.Parent.Parent.Top - 100 - CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y)))
                    Else
                        ' When the parent's Tag holds a PanelFaxRow, the scroll uses its
                        ' ParentPanel's position instead of this control's position.
                        If Me.Parent.Tag IsNot Nothing Then
                            CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition = _
                            New Point(CType(Me.Parent.Tag, UCSPVCollapsePanelNew.PanelFaxRow).ParentPanel.Left, _
                            IIf(CType(Me.Parent.Tag, UCSPVCollapsePanelNew.PanelFaxRow).ParentPanel.Top - 100 - _
                            CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y = 0, 0, CInt(CType(Me.Parent.Tag, UCSPVCollapsePanelNew.PanelFaxRow). _
                                     ParentPanel.Top - 100 - _
                            CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y)))

                        Else
                            CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition = New Point(Me.Left, _
                            IIf(Me.Top - 100 - CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y = 0, 0, CInt(Me.Top - 100 - CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y)))
                        End If

                    End If
                Else
                    CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition = New Point(Me.Left, _
                    IIf(Me.Top - 100 - CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y = 0, 0, CInt(Me.Top - 100 - CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y)))
                End If
            Else
                ' With no great-grandparent, a PanelFaxRow in the parent's Tag again decides the
                ' position. Otherwise the parent's own Left and Top are used.
                If Me.Parent.Tag IsNot Nothing Then
                    CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition = _
                    New Point(CType(Me.Parent.Tag, UCSPVCollapsePanelNew.PanelFaxRow).ParentPanel.Left, _
                    IIf(CType(Me.Parent.Tag, UCSPVCollapsePanelNew.PanelFaxRow).ParentPanel.Top - 100 - _
                    CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y = 0, 0, CInt(CType(Me.Parent.Tag, UCSPVCollapsePanelNew.PanelFaxRow). _
                               ParentPanel.Top - 100 - _
                    CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y)))
                    ' Also scrolls the row's parent panel to its own Left, and to its Top plus 50.
                    CType(Me.Parent.Tag, UCSPVCollapsePanelNew.PanelFaxRow).ParentPanel.AutoScrollPosition = New Point((CType(Me.Parent.Tag, UCSPVCollapsePanelNew.PanelFaxRow).ParentPanel.Left), (CType(Me.Parent.Tag, UCSPVCollapsePanelNew.PanelFaxRow).ParentPanel.Top) + 50)
                Else
                    CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition = New Point(Me.Parent.Left, _
                    IIf(Me.Parent.Top - 100 - CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y = 0, 0, CInt(Me.Parent.Top - 100 - CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y)))
                End If

            End If
        End If
        ObjCheckBox.BackColor = Color.Blue
        ' The CheckedChanged handler is still attached, so ticking the box here runs
        ' CheckUncheckValue on the reference.
        If Not objRENVIVAN.AddTemplateField Is Nothing Then ObjCheckBox.Checked = True
        AddHandler ObjCheckBox.GotFocus, AddressOf ObjCheckBox_GotFocus
    End Sub

    ''' <summary>
    ''' The first rule, in order 1 to 10, whose type is 2 supplies the value list. A "[name]" rule
    ''' loads a DataView from objDropDownList using the name inside the brackets. A quoted list such
    ''' as "A","B" is split on commas. A "&lt;...&gt;" rule, any other form, or no such rule leaves
    ''' the box unchanged.
    ''' </summary>
    Private Sub PopulateValue(ByVal strValue As String)
        Dim strDD As String = ""
        Try
            If objTemplateField.RuleType1 = 2 Then
                strDD = objTemplateField.Rule1
            ElseIf objTemplateField.RuleType2 = 2 Then
                strDD = objTemplateField.Rule2
            ElseIf objTemplateField.RuleType3 = 2 Then
                strDD = objTemplateField.Rule3
            ElseIf objTemplateField.RuleType4 = 2 Then
                strDD = objTemplateField.Rule4
            ElseIf objTemplateField.RuleType5 = 2 Then
                strDD = objTemplateField.Rule5
            ElseIf objTemplateField.RuleType6 = 2 Then
                strDD = objTemplateField.Rule6
            ElseIf objTemplateField.RuleType7 = 2 Then
                strDD = objTemplateField.Rule7
            ElseIf objTemplateField.RuleType8 = 2 Then
                strDD = objTemplateField.Rule8
            ElseIf objTemplateField.RuleType9 = 2 Then
                strDD = objTemplateField.Rule9
            ElseIf objTemplateField.RuleType10 = 2 Then
                strDD = objTemplateField.Rule10
            End If
            If strDD <> "" Then
                ' The inner Try swallows lookup and parse errors without writing them to the error
                ' file. Only errors in picking the rule reach WriteErrorInFile.
                Try
                    If Mid(strDD, 1, 1) = "[" And Mid(strDD, strDD.Length, 1) = "]" Then
                        SetCheckBox(objRENVIVAN.objDropDownList.GetDDDataView(Mid(strDD, 2, strDD.Length - 2)), strValue)
                    ElseIf Mid(strDD, 1, 1) = "<" And Mid(strDD, strDD.Length, 1) = ">" Then
                        Exit Sub
                    ElseIf Mid(strDD, 1, 1) = """" And Mid(strDD, strDD.Length, 1) = """" Then
                        SetCheckBoxFromString(strDD, strValue)
                    End If
                Catch ex As Exception

                End Try

            End If
        Catch ex As Exception
            WriteErrorInFile(ex, True, 0)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the box's state into its reference: the checked value of the field's list, or "X",
    ''' and the unchecked value, or "". A box without a reference gets one when it is checked.
    ''' </summary>
    Public Sub CheckUncheckValue(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Me.Tag Is Nothing Then
                If ObjCheckBox.Checked Then CreateReference()
                If Me.Tag Is Nothing Then Exit Sub
            End If
            Dim strNewValue As String
            If ObjCheckBox.Checked Then
                ' A value list with one entry leaves strCheckValue as Nothing, so ticking writes
                ' "X". With a list "A","B", ticking writes "B" and unticking writes "A".
                strNewValue = IIf(strCheckValue Is Nothing, "X", strCheckValue)
            Else
                strNewValue = IIf(strUnCheckValue Is Nothing, "", strUnCheckValue)
            End If
            ' Appending "" turns a Nothing VerifiedValue into "" before the comparison, so Nothing
            ' and "" count as equal and the operation is not changed.
            If Me.Tag.VerifiedValue & "" <> strNewValue Then
                Me.Tag.VerifiedValue = strNewValue
                ' A reference marked Inserted keeps that state; any other operation becomes
                ' Modified. Verified is set to "Y" on every call, even when the value has not
                ' changed.
                If Me.Tag.Operation <> PVPLibrary.RENVIVANReference.OperationEnum.Inserted Then Me.Tag.Operation = PVPLibrary.RENVIVANReference.OperationEnum.Modified
            End If
            Me.Tag.Verified = "Y"
        Catch ex As Exception
            WriteErrorInFile(ex, True, 0)
        End Try
    End Sub

    ''' <summary>
    ''' Row 0's ParameterDetailValue becomes the unchecked value and the last row's becomes the
    ''' checked value. Rows A, B, C give unchecked A and checked C, and an empty view keeps the
    ''' earlier values.
    ''' </summary>
    Public Sub SetCheckBox(ByVal argDV As DataView, ByVal strValue As String)
        Dim datdv As DataView
        datdv = argDV
        For intCount As Integer = 0 To datdv.Count - 1
            If intCount = 0 Then
                strUnCheckValue = CStr(datdv(intCount)("ParameterDetailValue"))
            Else
                strCheckValue = CStr(datdv(intCount)("ParameterDetailValue"))
            End If
        Next
        ' The handler is detached so that setting Checked from the stored value does not write
        ' back into the reference. It is attached again after the assignment, leaving exactly one
        ' copy.
        RemoveHandler ObjCheckBox.CheckedChanged, AddressOf CheckUncheckValue
        ' Any value other than the unchecked entry ticks the box. With a list "N","Y", the value
        ' "N" unticks it, while "Y" or an unlisted value ticks it.
        If strValue = strUnCheckValue Then
            ObjCheckBox.Checked = False
        Else
            ObjCheckBox.Checked = True
        End If
        AddHandler ObjCheckBox.CheckedChanged, AddressOf CheckUncheckValue
        datdv = Nothing
    End Sub

    ''' <summary>
    ''' Removes every double quote and splits on commas, so "A","B" gives A as the unchecked value
    ''' and B as the checked one. Unlike SetCheckBox, the CheckedChanged handler stays attached
    ''' here, so a change in state runs CheckUncheckValue.
    ''' </summary>
    Private Sub SetCheckBoxFromString(ByVal strDD As String, ByVal strValue As String)
        Dim allValues As String() = Split(Replace(strDD, """", ""), ",")
        For intCount As Integer = 0 To allValues.Length - 1
            If intCount = 0 Then
                strUnCheckValue = allValues(intCount)
            Else
                strCheckValue = allValues(intCount)
            End If
        Next
        If strValue = strUnCheckValue Then
            ObjCheckBox.Checked = False
        Else
            ObjCheckBox.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Removing a handler that is not attached has no effect, so this works from either button
    ''' state.
    ''' </summary>
    Public Sub ChangeAddRefButton()
        Try
            objRefButton.Image = imgMinus
            RemoveHandler objRefButton.Click, AddressOf AddReference
            AddHandler objRefButton.Click, AddressOf RemoveReference
            ObjCheckBox.Enabled = True
        Catch ex As Exception
            WriteErrorInFile(ex, True, 0)
        End Try
    End Sub


    Private Sub CreateReference()
        If Me.Tag Is Nothing Then
            Dim GroupInstance As Integer
            ' A field whose FaxFieldInstance is "S" uses its own GroupInstance. Otherwise the row
            ' number is used, with 0 replaced by MaxFaxRowNumber. With no PanelRow, the inner IIf
            ' always yields GroupInstance, since FaxFieldInstance is not "S" on that path.
            If objTemplateField.FaxFieldInstance = "S" Then
                GroupInstance = objTemplateField.GroupInstance
            Else
                If Not PanelRow Is Nothing Then
                    GroupInstance = IIf(PanelRow.FaxRowNumber = 0, PanelRow.MaxFaxRowNumber, PanelRow.FaxRowNumber)
                Else
                    GroupInstance = IIf(objTemplateField.FaxFieldInstance = "S", 0, objTemplateField.GroupInstance)
                End If
            End If
            ' The sequence is DisplaySequence1, then the group number right-aligned in 12
            ' characters, then DisplaySequence2. Group 3 gives 11 spaces and "3", so text order
            ' matches numeric order for groups up to 12 digits.
            Dim Displayseq As String = objTemplateField.DisplaySequence1 & GroupInstance.ToString.PadLeft(12, " ") & objTemplateField.DisplaySequence2
            Dim strOpr As String
            ' Operation types other than SPVerification and Referencing leave strOpr as Nothing.
            If objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.SPVerification Then
                strOpr = "P"
            ElseIf objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.Referencing Then
                strOpr = "R"
            End If
            Dim tempObsRef As New PVPLibrary.RENVIVANReference(PVPLibrary.RENVIVANReference.MaxReferenceID, objRENVIVAN.objEngagement.arrRENVIVANPage(objRENVIVAN.SelectedPageIndex).ID, _
                                            0, 1, 1, 1, 1, "", "", objTemplateField.GroupInstance, objTemplateField.FaxFormID, _
                                            objTemplateField.FaxFormFieldID, 0, "N", "", "N", _
                                            objTemplateField.DataType, "N", objTemplateField.GroupVerification, strOpr, objTemplateField.FaxDWPCode, 0, _
                                            Displayseq, _
                                            objTemplateField.RuleType1, objTemplateField.Rule1, objTemplateField.RuleTip1, _
                                            objTemplateField.RuleType2, objTemplateField.Rule2, objTemplateField.RuleTip2, _
                                            objTemplateField.RuleType3, objTemplateField.Rule3, objTemplateField.RuleTip3, _
                                            objTemplateField.RuleType4, objTemplateField.Rule4, objTemplateField.RuleTip4, _
                                            objTemplateField.RuleType5, objTemplateField.Rule5, objTemplateField.RuleTip5, _
                                            objTemplateField.RuleType6, objTemplateField.Rule6, objTemplateField.RuleTip6, _
                                            objTemplateField.RuleType7, objTemplateField.Rule7, objTemplateField.RuleTip7, _
                                            objTemplateField.RuleType8, objTemplateField.Rule8, objTemplateField.RuleTip8, _
                                            objTemplateField.RuleType9, objTemplateField.Rule9, objTemplateField.RuleTip9, _
                                            objTemplateField.RuleType10, objTemplateField.Rule10, objTemplateField.RuleTip10, "", 0, objTemplateField.PSIdentifier, objTemplateField.LengthBeforeDecimal, _
                                            objTemplateField.LengthAfterDecimal, objTemplateField.MaxLength, objTemplateField.AcceptVarious, PVPLibrary.RENVIVANReference.ReferenceTypeEnum.HighLight, "")
            tempObsRef.FaxFieldInstance = objTemplateField.FaxFieldInstance
            tempObsRef.Operation = PVPLibrary.RENVIVANReference.OperationEnum.Inserted
            tempObsRef.FaxRowNumber = CStr(GroupInstance)
            ' VerifiedValue starts as strCheckValue, which is Nothing when no value list was
            ' loaded. CheckUncheckValue, which calls this method, then writes "X" or the checked
            ' value.
            tempObsRef.VerifiedValue = strCheckValue
            objRENVIVAN.objEngagement.arrRENVIVANPage(objRENVIVAN.SelectedPageIndex).AddRENVIVANReference(tempObsRef)

            ' A control in a named parent panel stores its own FaxRowNumber in place of the group
            ' number. A row of 0 becomes 1, both on the reference and on this control, and the
            ' display sequence is rebuilt with that row.
            If FaxRowNumber >= 0 And Not IsNothing(ParentName) Then
                If FaxRowNumber = 0 Then
                    FaxRowNumber = 1
                End If
                tempObsRef.FaxRowNumber = CStr(FaxRowNumber)
                Displayseq = objTemplateField.DisplaySequence1 & tempObsRef.FaxRowNumber.ToString.PadLeft(12, " ") & objTemplateField.DisplaySequence2
                tempObsRef.DisplaySequence = Displayseq
            End If
            Me.Tag = tempObsRef
            objRefButton.Image = imgMinus
            RemoveHandler objRefButton.Click, AddressOf AddReference
            AddHandler objRefButton.Click, AddressOf RemoveReference
            ' AddDefaultRow gets the group number worked out above, not the adjusted FaxRowNumber.
            AddDefaultRow(GroupInstance, tempObsRef)
        End If
    End Sub

    ''' <summary>
    ''' When the reference's group is the panel's last row, the whole panel is refreshed: row
    ''' numbers are reassigned, zero rows are dropped, the page number is recomputed, and the rows
    ''' are repopulated and collapsed. Any other group only links the reference to the row's control
    ''' properties.
    ''' </summary>
    Private Sub AddDefaultRow(ByVal intFaxRowNumber As Integer, ByVal ObjRef As PVPLibrary.RENVIVANReference)
        If Not PanelRow Is Nothing Then
            If intFaxRowNumber = PanelRow.ParentPanel.MaxFaxRowNumber Then

                ' ObjSelCheckBox serves as a working pointer during the refresh and is cleared to
                ' Nothing before returning.
                objRENVIVAN.ObjSelCheckBox = Me
                objRENVIVAN.ObjSelCheckBox.Tag = ObjRef
                objRENVIVAN.ObjSelCheckBox.ObjRef = ObjRef
                objRENVIVAN.ObjSelCheckBox.FaxDwpCode = ObjRef.FaxDWPCode
                objRENVIVAN.ObjSelCheckBox.PanelRow.ParentPanel.SetRowNumberToAllField(0, ObjRef)
                ' ArrayList.Remove takes out only the first match, so the loop repeats until no 0
                ' remains.
                While objRENVIVAN.ObjSelCheckBox.PanelRow.ParentPanel.ObjFaxRowArr.Contains(0)
                    objRENVIVAN.ObjSelCheckBox.PanelRow.ParentPanel.ObjFaxRowArr.Remove(0)
                End While
                ' With ten rows to a page, the page is (Count - 1) / 10 + 1, truncated. For
                ' example, 23 rows give 3.2, so page 3; 20 rows give 2.9, so page 2; 10 rows give
                ' 1.9, so page 1.
                Dim PageNo As Double = ((objRENVIVAN.ObjSelCheckBox.PanelRow.ParentPanel.ObjFaxRowArr.Count - 1) / 10) + 1
                ' Invariant culture makes the separator always ".". Cutting the text at "."
                ' truncates, whereas CInt(2.9) would round up to 3.
                Dim strPageNo As String = PageNo.ToString(System.Globalization.CultureInfo.InvariantCulture)
                If strPageNo.Contains(".") Then
                    objRENVIVAN.ObjSelCheckBox.PanelRow.ParentPanel.IntSelectedPageNo = CInt(strPageNo.Remove(strPageNo.IndexOf("."), strPageNo.Length - strPageNo.IndexOf(".")))
                Else
                    objRENVIVAN.ObjSelCheckBox.PanelRow.ParentPanel.IntSelectedPageNo = CInt(strPageNo)
                End If
                objRENVIVAN.ObjSelCheckBox.PanelRow.ParentPanel.AddRemovePageNoLabel()
                objRENVIVAN.ObjSelCheckBox.PanelRow.ParentPanel.PopulateRowPanel(objRENVIVAN.ObjSelCheckBox.PanelRow.ParentPanel, True)
                objRENVIVAN.ObjSelCheckBox.PanelRow.ParentPanel.CollapseAll(False, False, True)
                If objRENVIVAN.ObjSelCheckBox.PanelRow.ParentPanel.ObjFaxRowArr.Count > 3 Then
                    ' With more than three rows, the control holding the new reference's ID is
                    ' looked up on the repopulated panel and highlighted.
                    objRENVIVAN.ObjSelCheckBox = CType(objRENVIVAN.ObjSelCheckBox.PanelRow.ParentPanel.GetControl(ObjRef.ID), UCSPVCheckBox)
                    objRENVIVAN.ObjSelCheckBox.HighlightReference()
                End If
                objRENVIVAN.ObjSelCheckBox = Nothing
            Else
                If Not PanelRow Is Nothing Then
                    Dim TempCtrlProps As UCSPVCollapsePanelNew.ControlProperties = PanelRow.GetRefOfControl(ObjRef.FaxDWPCode)
                    If Not TempCtrlProps Is Nothing Then
                        TempCtrlProps.ObjCtrlRef = ObjRef
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the field-editor form: a 14 by 17 box at Left 0, with the 16 by 17 label at Left 17
    ''' (the box's Right plus 3) and Top 2. The control is 34 wide and 17 high before the extras
    ''' below widen it.
    ''' </summary>
    Public Sub New(ByVal objRef As PVPLibrary.RENVIVANReference, ByVal intWidth As Integer, ByVal intDataType As Integer, ByRef objField As PVPLibrary.RENVIVANTemplateField)
        Me.New()
        Me.Tag = objRef
        Me.objTemplateField = objField
        Me.ObjCheckBox = New CheckBox
        Me.ObjCheckBox.Height = 17
        Me.ObjCheckBox.Width = 14
        objRefButton.Image = imgPlus
        objRefButton.Width = 16
        objRefButton.Height = 17
        objRefButton.Top = ObjCheckBox.Top + 2
        objRefButton.Left = ObjCheckBox.Right + 3
        Me.Width = ObjCheckBox.Width + 20
        Me.Height = objRefButton.Height
        Me.IntDatatp = intDataType
        If Not objRef Is Nothing Then
            Me.strRefValue = objRef.VerifiedValue
            ' Checked exactly when the verified value is "X", as UCSPVSourceDoc reads it; a value list
            ' (PopulateValue, below) decides instead.
            Me.ObjCheckBox.Checked = (objRef.VerifiedValue = "X")
            If Me.Tag.Verified = "S" Then
                Me.ObjCheckBox.ForeColor = Color.LightGreen
                Me.ObjCheckBox.BackColor = SystemColors.Window
            End If
            ' A reference whose Left and Right are both positive gets the minus button with
            ' RemoveReference. One with either value at 0 or below gets the plus button with
            ' AddReference.
            If objRef.Left > 0 And objRef.Right > 0 Then
                objRefButton.Image = imgMinus
                AddHandler objRefButton.Click, AddressOf RemoveReference
            Else
                objRefButton.Image = imgPlus
                AddHandler objRefButton.Click, AddressOf AddReference
            End If
            ' Frozen data always disables the box. The info label appears when InfoId is positive,
            ' with its tooltip from GetDisplayTip, or for group verification with a GVSetId. The
            ' button is enabled only when the page is not superseded, and any other frozen
            ' reference disables it.
            If objRef.FreezeData = True Then
                If objRef.InfoId > 0 Then
                    objInfLabel = New Label
                    Dim imgErrInf As System.Drawing.Image = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("WELLETIX.ErrInf.gif"))
                    objInfLabel.Image = imgErrInf
                    objInfLabel.Width = imgErrInf.Width
                    objRefButton.Visible = True
                    objRefButton.Top = ObjCheckBox.Top
                    objRefButton.Left = ObjCheckBox.Right + 3
                    objInfLabel.Top = ObjCheckBox.Top - 1
                    objInfLabel.Left = objRefButton.Right + 3
                    Dim sMessage As String = CommonCode.objRENVIVAN.GetDisplayTip(objRef.InfoId)
                    Me.ToolTip1.SetToolTip(Me.objInfLabel, sMessage)
                    Me.Controls.Add(Me.objInfLabel)
                    ' The control is widened to fit the box, the button, the info image and 10
                    ' pixels. For example, an info image 16 wide gives 14 + 16 + 16 + 10 = 56.
                    Me.Width = ObjCheckBox.Width + objRefButton.Width + Me.objInfLabel.Width + 10
                    If Not CommonCode.objRENVIVAN.IsSupercededPage Then
                        objRefButton.Enabled = True
                    Else
                        objRefButton.Enabled = False
                    End If
                ElseIf objRef.GroupVerification = "Y" And objRef.GVSetId > 0 Then
                    objInfLabel = New Label
                    Dim imgErrInf As System.Drawing.Image = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("WELLETIX.ErrInf.gif"))
                    objInfLabel.Image = imgErrInf
                    objInfLabel.Width = imgErrInf.Width
                    objRefButton.Visible = True
                    objRefButton.Top = ObjCheckBox.Top
                    objRefButton.Left = ObjCheckBox.Right + 3
                    objInfLabel.Top = ObjCheckBox.Top - 1
                    objInfLabel.Left = objRefButton.Right + 3
                    Me.ToolTip1.SetToolTip(Me.objInfLabel, "You need only verify this once.  Modifications made to the first occurrence of this value will update all subsequent occurrences after this wizard is completed.")
                    Me.Controls.Add(Me.objInfLabel)
                    Me.Width = ObjCheckBox.Width + objRefButton.Width + Me.objInfLabel.Width + 10
                    If Not CommonCode.objRENVIVAN.IsSupercededPage Then
                        objRefButton.Enabled = True
                    Else
                        objRefButton.Enabled = False
                    End If
                Else
                    objRefButton.Enabled = False
                End If
                ObjCheckBox.Enabled = False
            End If
            ' Diagnostics are shown only when the IsIncorrectSSN_ON flag is off and no override
            ' value exists. Date fields pad the icon 42 pixels and widen the control by 10; other
            ' fields pad 23 and widen by 20.
            If Not CommonCode.objRENVIVAN.IsIncorrectSSN_ON AndAlso objRef.Dignostics <> "" And objRef.OverrideValue = "" Then
                objRENVIVAN.ErrorProvider1.SetError(Me.ObjCheckBox, objRef.Dignostics)
                objRENVIVAN.ErrorProvider1.BlinkStyle = ErrorBlinkStyle.NeverBlink
                If objRef.DataType = PVPLibrary.RENVIVANReference.DataTypeEnum.DateType Then
                    objRENVIVAN.ErrorProvider1.SetIconPadding(Me.ObjCheckBox, 42)
                    Me.Width = Me.Width + 10
                Else
                    objRENVIVAN.ErrorProvider1.SetIconPadding(Me.ObjCheckBox, 23)
                    Me.Width = Me.Width + 20
                End If
                objRENVIVAN.ErrorProvider1.SetIconAlignment(objRefButton, ErrorIconAlignment.MiddleRight)
            End If
        End If
        ' With no reference, CheckEnable sets the box state and attaches AddReference. A
        ' superseded page then disables both the box and the button.
        If objRef Is Nothing Then
            Me.CheckEnable()
            If CommonCode.objRENVIVAN.IsSupercededPage Then
                Me.ObjCheckBox.Enabled = False
                Me.objRefButton.Enabled = False
            End If
        End If
        If Not objRef Is Nothing Then
            ' IsDuplicate "Y" disables both the box and the button whatever the inner test finds.
            ' "N" disables only the button.
            If objRef.IsDuplicate = "Y" Then
                If objRef.IsAutoDuplicate = 1 Then
                    If objRef.PSIdentifier = "" Then
                        Me.ObjCheckBox.Enabled = False
                    End If

                End If
                Me.ObjCheckBox.Enabled = False
                Me.objRefButton.Enabled = False
            ElseIf objRef.IsDuplicate = "N" Then
                Me.objRefButton.Enabled = False
            End If
        End If
        ' For a grouped field with no reference, the box and button are disabled when the field
        ' lists ProbableDuplicates and a non-deleted reference on the current page, in the row
        ' numbered GroupInstance, has a non-empty IsDuplicate.
        If Not objField Is Nothing Then
            If objField.GroupInstance > 0 Then

                Dim blnExists As Boolean = False
                Dim objGroupField As PVPLibrary.RENVIVANTemplateField = objField
                Dim Innerref As PVPLibrary.RENVIVANReference
                Dim queryObsref = (From InnerField In objRENVIVAN.objEngagement.arrRENVIVANPage(objRENVIVAN.SelectedPageIndex).arrRENVIVANReference _
                                   Where Not InnerField Is Nothing _
                                   Where InnerField.FaxRowNumber = objGroupField.GroupInstance And InnerField.IsDuplicate <> "" And _
                                         InnerField.Operation <> PVPLibrary.RENVIVANReference.OperationEnum.Deleted _
                                   Select InnerField)

                ' The loop only tests whether the query yields anything and stops at the first
                ' match.
                For Each Innerref In queryObsref
                    blnExists = True
                    Exit For
                Next
                If blnExists = True Then
                    If objRef Is Nothing Then
                        If Not objField Is Nothing Then
                            If objField.ProbableDuplicates <> "" Then
                                ObjCheckBox.Enabled = False
                                objRefButton.Enabled = False
                            End If
                        End If
                    End If

                End If

            End If
        End If

        ' Handlers are attached after Checked was set from the reference, so construction does not
        ' run CheckUncheckValue through that assignment.
        AddHandler ObjCheckBox.CheckedChanged, AddressOf CheckUncheckValue
        AddHandler ObjCheckBox.GotFocus, AddressOf ObjCheckBox_GotFocus
        AddHandler ObjCheckBox.LostFocus, AddressOf objCheckBox_LostFocus
        AddHandler ObjCheckBox.KeyDown, AddressOf DetectKeyPress
        AddHandler ObjCheckBox.KeyUp, AddressOf ObjCheckBox_KeyUp

        If objField.HasReference = "N" Then
            objRefButton.Visible = False
        End If
        ' Outside SPVerification the whole control is disabled, whatever was decided above.
        If Not CommonCode.objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.SPVerification Then
            Me.Enabled = False
        End If
        ' Reading Handle creates the window handle if it does not exist yet, and the reference
        ' keeps that handle.
        If Not objRef Is Nothing Then objRef.AssociatedControlHandle = Me.Handle
        Me.Controls.Add(Me.ObjCheckBox)
        Me.Controls.Add(objRefButton)
        ' Runs last, so a value list overrides the "X" test above. SetCheckBox does this with the
        ' handler detached, but the quoted-list path leaves it attached.
        PopulateValue(strRefValue)
    End Sub

    ''' <summary>
    ''' Despite its name, this handler is bound to this control's KeyDown by Handles and to the
    ''' box's KeyUp at construction. Each call records whether Shift is held, for ProcessTabKey.
    ''' </summary>
    Private Sub ObjCheckBox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Shift Then
            BoolShiftKeyPressed = True
        Else
            BoolShiftKeyPressed = False
        End If
    End Sub

    ''' <summary>
    ''' A reference that is not deleted and has Left and Top above 1 is passed to the container's
    ''' SelectReferenceFromOutside. Errors here are swallowed without logging.
    ''' </summary>
    Private Sub UCSPVCheckBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        Try
            If Not Me.Tag Is Nothing Then
                ObjCheckBox.BackColor = Color.Blue

                If Me.Tag.Operation <> PVPLibrary.RENVIVANReference.OperationEnum.Deleted And Me.Tag.Left > 1 And Me.Tag.Top > 1 Then
                    CommonCode.objRENVIVAN.SelectReferenceFromOutside(CType(Me.Tag, PVPLibrary.RENVIVANReference))
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub ObjCheckBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' While the container is changing pages, focus changes neither colour nor selection.
            If objRENVIVAN.blnPageChangeMode Then
                Exit Sub
            End If
            Dim objCurRef As PVPLibrary.RENVIVANReference = CType(Me.Tag, PVPLibrary.RENVIVANReference)

            If Not objCurRef Is Nothing Then
                If (objCurRef.Operation = PVPLibrary.RENVIVANReference.OperationEnum.Deleted) Then

                Else
                    UCSPVCheckBox_GotFocus(sender, e)
                    sender.BackColor = Color.Blue
                End If
            End If
        Catch ex As Exception
            WriteErrorInFile(ex, False, 0)
        End Try

    End Sub

    Private Sub objCheckBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        ' PopulateValue re-applies strRefValue, which is the value from construction or from the
        ' CheckValue setter, not the reference's current VerifiedValue.
        sender.BackColor = Color.Transparent
        Try
            PopulateValue(strRefValue)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Bound to this control's KeyDown by Handles and to the box's KeyDown at construction. Shift
    ''' is cleared first and set again only for a Shift key event that is not Enter.
    ''' </summary>
    Private Sub DetectKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        BoolShiftKeyPressed = False
        If e.KeyCode = Keys.Enter Then
            Dim blnkey As Boolean = False
            If Not Me.Tag Is Nothing Then Me.Tag.Verified = "Y"
            ' In SPVerification, with InSPVerification "Y" or FromServiceCenter set, Enter becomes
            ' Tab and so reaches ProcessTabKey. Otherwise the key is suppressed, the reference
            ' becomes ObjSelRef, its value is written, and Timer_Field starts.
            If objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.SPVerification AndAlso (objRENVIVAN.objEngagement.InSPVerification = "Y" Or objRENVIVAN.FromServiceCenter) Then
                blnkey = True
            End If
            If blnkey Then
                System.Windows.Forms.SendKeys.Send("{TAB}")
            Else
                e.Handled = True
                If Not Me.Tag Is Nothing Then
                    objRENVIVAN.ObjSelRef = CType(Me.Tag, PVPLibrary.RENVIVANReference)
                    Dim KeyPressEventArgs As New System.EventArgs
                    CheckUncheckValue(sender, KeyPressEventArgs)
                    objRENVIVAN.Timer_Field.Start()
                End If
            End If

        ElseIf e.Shift Then
            BoolShiftKeyPressed = True
        End If
    End Sub

    ''' <summary>
    ''' The forward argument is ignored and direction comes from BoolShiftKeyPressed. Returning True
    ''' tells Windows Forms the Tab was handled, so it does not move focus itself. An exception
    ''' leaves the function returning False, the Boolean default.
    ''' </summary>
    Protected Overrides Function ProcessTabKey(ByVal forward As Boolean) As Boolean
        Try
            forward = False
            If BoolShiftKeyPressed = False Then
                If Not Me.Tag Is Nothing Then
                    Me.Tag.Verified = "Y"
                    objRENVIVAN.HighlightNextField(Me.Tag)
                End If
            Else
                If Not Me.Tag Is Nothing Then
                    objRENVIVAN.HighlightPreviousField(Me.Tag)
                End If
            End If
            Return True
        Catch ex As Exception
            Exit Try
        End Try
    End Function

    Private Sub UCSPVCheckBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus

    End Sub

    ''' <summary>
    ''' Builds the duplicate box. For a source form (IsSrC), Tag stays unset and the box is wider,
    ''' labelled "Duplicate" and bold. Otherwise Tag is the reference, and both child Tags start as
    ''' the field's GroupInstance, later extended into the five-part string.
    ''' </summary>
    Public Sub New(ByVal objRef As PVPLibrary.RENVIVANReference, ByRef objField As PVPLibrary.RENVIVANTemplateField, ByVal DupEntity As Boolean, ByVal IsSrC As Boolean)
        Me.New()
        If Not IsSrC Then
            Me.Tag = objRef
        End If
        Me.objTemplateField = objField
        Me.ObjCheckBox = New CheckBox
        Me.ObjCheckBox.Width = 14
        Me.Width = ObjCheckBox.Width + 20
        Me.Height = objRefButton.Height
        Me.objRefButton.Image = imgNotDup
        Me.objRefButton.Width = 22
        Me.objRefButton.Height = 17
        If IsSrC Then
            Me.ObjCheckBox.Top = -3
            Me.objRefButton.Top = 0
            Me.ObjCheckBox.Text = "Duplicate"
            Me.ObjCheckBox.Width = 90
            Me.ObjCheckBox.Left = 10
            Me.ObjCheckBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        End If
        Me.objRefButton.Left = Me.ObjCheckBox.Right + 1
        If Not IsSrC Then
            Me.objRefButton.Top = Me.ObjCheckBox.Top + 2
            Me.ObjCheckBox.Tag = objField.GroupInstance
            Me.objRefButton.Tag = objField.GroupInstance
        End If
        Dim display As Integer
        Dim blChk As Boolean = False
        ' Duplicate state is worked out only when no reference is passed. With a reference, the
        ' box keeps its defaults and the button keeps imgNotDup.
        If objRef Is Nothing Then
            If CommonCode.objRENVIVAN.IsSupercededPage Then
                Me.ObjCheckBox.Enabled = False
            End If
            If Not IsSrC Then
                display = objField.GroupInstance
                Me.objRefButton.Left = ObjCheckBox.Right + 1
            End If
            Me.objRefButton.Visible = False
            If Not IsSrC Then
                Me.Width = ObjCheckBox.Width + Me.objRefButton.Width
            Else
                Me.Width = Me.objRefButton.Left + Me.objRefButton.Width
            End If
            If display > 0 Or IsSrC Then
                Dim thisPage As PVPLibrary.RENVIVANPage
                Dim FaxFormTyp As String
                ' Page index 0 is skipped, so the box stays at its defaults there.
                If CommonCode.objRENVIVAN.SelectedPageIndex > 0 Then


                    thisPage = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex)
                    ' FaxFormType 1 or 5 gives "S"; every other type gives "O". This letter
                    ' becomes the fifth tag part.
                    Select Case thisPage.FaxFormType
                        Case 1, 5
                            FaxFormTyp = "S"
                        Case 4, 2
                            FaxFormTyp = "O"
                        Case Else
                            FaxFormTyp = "O"
                    End Select
                    If thisPage Is Nothing = False Then
                        ' The box starts disabled and unchecked, and only a matching reference
                        ' below enables it.
                        Me.ObjCheckBox.Enabled = False
                        Me.ObjCheckBox.Checked = False
                        Dim blnExists As Boolean = False
                        Dim query As Object, Innerref As PVPLibrary.RENVIVANReference
                        If IsSrC Then
                            ' A source form first looks for references with a PSIdentifier and a
                            ' DuplicatePageID above 0. If none exist, it uses those with a
                            ' DuplicateOcrFieldID above 0.
                            query = (From InnerField In thisPage.arrRENVIVANReference _
                                     Where Not InnerField Is Nothing _
                                     Where InnerField.PSIdentifier <> "" And InnerField.DuplicatePageID > 0 _
                                           And InnerField.Operation <> PVPLibrary.RENVIVANReference.OperationEnum.Deleted _
                                     Select InnerField)
                            For Each Innerref In query
                                blnExists = True
                            Next
                            If blnExists = False Then
                                query = (From InnerField In thisPage.arrRENVIVANReference _
                                         Where Not InnerField Is Nothing _
                                         Where InnerField.DuplicateOcrFieldID > 0 And InnerField.Operation <> PVPLibrary.RENVIVANReference.OperationEnum.Deleted _
                                         Select InnerField)

                            End If
                        Else
                            ' The organizer form takes references in the same row, ordered
                            ' ascending by IsDuplicate, so "" comes before "N" and "N" before "Y".
                            query = (From InnerField In thisPage.arrRENVIVANReference _
                                     Where Not InnerField Is Nothing _
                                     Where InnerField.FaxRowNumber = display And InnerField.Operation <> PVPLibrary.RENVIVANReference.OperationEnum.Deleted _
                                     Select InnerField _
                                     Order By InnerField.IsDuplicate)
                        End If
                        ' Only the first reference is used, because the loop ends with Exit For
                        ' after one pass.
                        For Each Innerref In query
                            Me.ObjCheckBox.Enabled = True
                            ' "Y" with 1 ticks the box and shows imgMeDup. Its tooltip reads
                            ' Organizer for the organizer form and Source for a source form.
                            If Innerref.IsDuplicate = "Y" And Innerref.IsAutoDuplicate = 1 Then
                                Me.ObjCheckBox.Checked = True
                                blChk = True
                                Me.objRefButton.Image = imgMeDup
                                If IsSrC = False Then
                                    Strtext = "Organizer Duplicate"
                                Else
                                    Strtext = "Source Duplicate"
                                End If
                                t.SetToolTip(Me.objRefButton, Strtext)
                            ElseIf Innerref.IsDuplicate = "Y" And Innerref.IsAutoDuplicate = 11 Then
                                Me.ObjCheckBox.Checked = True
                                Strtext = "User Marked Duplicate"
                                t.SetToolTip(Me.ObjCheckBox, Strtext)
                                Strtext = "No Group Duplicate"
                                t.SetToolTip(Me.objRefButton, Strtext)
                            ElseIf Innerref.IsDuplicate = "N" And Innerref.IsAutoDuplicate = 1 Then
                                blChk = False
                                Me.objRefButton.Image = imgOtherDup
                                If IsSrC = True Then
                                    Strtext = "Organizer Duplicate"
                                Else
                                    Strtext = "Source Duplicate"
                                End If
                                t.SetToolTip(Me.objRefButton, Strtext)
                                Me.objRefButton.Image = imgOtherDup
                            ElseIf Innerref.IsDuplicate = "Y" And Innerref.IsAutoDuplicate = 0 Then
                                Me.ObjCheckBox.Checked = True
                                blChk = True
                                Me.objRefButton.Image = imgMeDup
                                Strtext = "View Duplicate"
                                t.SetToolTip(Me.objRefButton, Strtext)
                            ElseIf Innerref.IsDuplicate = "Y" And Innerref.IsAutoDuplicate = 10 Then
                            Else
                                ' "Y" with 10 changes nothing. "N" with 0 shows imgOtherDup with
                                ' "View Duplicate". Other pairs only enable the box.
                                If Innerref.IsDuplicate = "N" And Innerref.IsAutoDuplicate = 0 Then
                                    blChk = False
                                    Me.objRefButton.Image = imgOtherDup
                                    Strtext = "View Duplicate"
                                    t.SetToolTip(Me.objRefButton, Strtext)
                                    Me.objRefButton.Image = imgOtherDup
                                End If
                            End If
                            If IsSrC = False Then
                                ' The tag becomes first
                                ' part--DuplicatePageID--IsDuplicate--IsAutoDuplicate--form
                                ' letter, for example "3--57--Y--1--S". The organizer form starts
                                ' from GroupInstance, and a source form from DupOcrFaxRowNumber.
                                Me.ObjCheckBox.Tag &= "--" & Innerref.DuplicatePageID & "--" & Innerref.IsDuplicate & "--" & Innerref.IsAutoDuplicate & "--" & FaxFormTyp
                                Me.objRefButton.Tag &= "--" & Innerref.DuplicatePageID & "--" & Innerref.IsDuplicate & "--" & Innerref.IsAutoDuplicate & "--" & FaxFormTyp
                            Else
                                Me.ObjCheckBox.Tag = Innerref.DupOcrFaxRowNumber & "--" & Innerref.DuplicatePageID & "--" & Innerref.IsDuplicate & "--" & Innerref.IsAutoDuplicate & "--" & FaxFormTyp
                                Me.objRefButton.Tag = Innerref.DupOcrFaxRowNumber & "--" & Innerref.DuplicatePageID & "--" & Innerref.IsDuplicate & "--" & Innerref.IsAutoDuplicate & "--" & FaxFormTyp
                            End If
                            Exit For
                        Next
                        ' The button follows the box, hidden while the box is disabled. An empty
                        ' IsDuplicate part switches it to imgNotDup with "View Possible
                        ' Duplicates".
                        If Me.ObjCheckBox.Enabled = False Then
                            Me.objRefButton.Enabled = False
                            Me.objRefButton.Visible = False
                        ElseIf Me.ObjCheckBox.Enabled = True Then
                            If Trim(Split(Me.objRefButton.Tag, "--")(2)).Length = 0 Then
                                Me.objRefButton.Image = imgNotDup
                                Strtext = "View Possible Duplicates"
                                t.SetToolTip(Me.objRefButton, Strtext)
                            End If
                            Me.objRefButton.Enabled = True
                            Me.objRefButton.Visible = True
                        End If
                    End If
                End If
            End If
        End If
        ' Only a five-part tag is read. "Y" with 1 places the tick overlay at the box's position
        ' and, on the organizer form, hides the box. "Y" with 0 or 10 ticks the box instead.
        If Not ObjCheckBox.Tag Is Nothing Then
            If Split(ObjCheckBox.Tag, "--").Length = 5 Then
                If Split(ObjCheckBox.Tag, "--")(2) = "Y" And Split(ObjCheckBox.Tag, "--")(3) = 1 Then
                    objSysDup.ImageAlign = ContentAlignment.TopLeft
                    objSysDup.Left = ObjCheckBox.Left - 2
                    objSysDup.Top = ObjCheckBox.Top + 3
                    objSysDup.Width = 14
                    objSysDup.Image = imgSysDup
                    objSysDup.Visible = True
                    objSysDup.Enabled = True
                    objSysDup.Tag = ObjCheckBox.Tag
                    Strtext = "System Marked Duplicate"
                    t.SetToolTip(objSysDup, Strtext)
                    If IsSrC = False Then
                        ObjCheckBox.Visible = False
                    End If
                    Me.Controls.Add(objSysDup)
                ElseIf Split(ObjCheckBox.Tag, "--")(2) = "Y" And (Split(ObjCheckBox.Tag, "--")(3) = 0 Or Split(ObjCheckBox.Tag, "--")(3) = 10) Then
                    ObjCheckBox.Checked = True
                    Strtext = "User Marked Duplicate"
                    t.SetToolTip(objSysDup, Strtext)
                    t.SetToolTip(Me.ObjCheckBox, Strtext)
                    If Split(ObjCheckBox.Tag, "--")(3) = 10 Then
                        Strtext = "No Group Duplicate"
                        t.SetToolTip(Me.objRefButton, Strtext)
                    End If
                End If

            End If
        End If
        If Not objTemplateField Is Nothing Then
            ' A tag with fewer than five parts, as when a reference was passed or nothing matched,
            ' fails the check and disables the box.
            If Not CheckDuplicateAvailability(objTemplateField.GroupInstance, ObjCheckBox.Tag) Then
                Me.ObjCheckBox.Enabled = False
                Me.objRefButton.Visible = False
            End If
        End If

        Me.Controls.Add(Me.ObjCheckBox)
        Me.Controls.Add(Me.objRefButton)

    End Sub

    ''' <summary>
    ''' Acts only when the reference's FaxDWPCode is empty. Opt 1 rebuilds both five-part tags from
    ''' the reference, shows the imgNotDup button and then runs the availability check; any other
    ''' opt disables the box, hides the button and clears both tags.
    ''' </summary>
    Public Sub EnablecheckBoxAndImage(ByVal ref As PVPLibrary.RENVIVANReference, ByVal Groupinstance As Integer, ByVal opt As Integer)
        If ref.FaxDWPCode = "" Then
            If opt = 1 Then
                Dim thisPage As PVPLibrary.RENVIVANPage
                Dim FaxFormTyp As String
                thisPage = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex)
                Select Case thisPage.FaxFormType
                    Case 1, 5
                        FaxFormTyp = "S"
                    Case 4, 2
                        FaxFormTyp = "O"
                    Case Else
                        FaxFormTyp = "O"
                End Select

                Me.ObjCheckBox.Enabled = True

                Me.objRefButton.Image = imgNotDup
                Me.objRefButton.Visible = True
                Me.objRefButton.Enabled = True
                Me.ObjCheckBox.Tag = ref.FaxRowNumber
                Me.objRefButton.Tag = ref.FaxRowNumber
                Me.ObjCheckBox.Tag &= "--" & ref.DuplicatePageID & "--" & ref.IsDuplicate & "--" & ref.IsAutoDuplicate & "--" & _
                    FaxFormTyp
                Me.objRefButton.Tag &= "--" & ref.DuplicatePageID & "--" & ref.IsDuplicate & "--" & ref.IsAutoDuplicate & "--" & _
                     FaxFormTyp
                Strtext = "View Possible Duplicates"
                t.SetToolTip(Me.objRefButton, Strtext)
                If Not ref Is Nothing Then
                    If Not CheckDuplicateAvailability(ref.FaxRowNumber, Me.ObjCheckBox.Tag) Then
                        Me.ObjCheckBox.Enabled = False
                        Me.objRefButton.Visible = False
                    End If
                End If
            Else
                Me.ObjCheckBox.Enabled = False
                Me.objRefButton.Visible = False
                Me.ObjCheckBox.Tag = Nothing
                Me.objRefButton.Tag = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the tag's DuplicatePageID part is above 0. Also returns True when another
    ''' live page (not type 2, deleted, bookmark-only or superseded) whose FaxFormDwpCode appears
    ''' among the row's probable-duplicate identifiers has a matching, non-deleted reference with
    ''' DuplicatePageID 0 and a nonzero ID. Every exit goes through label 1.
    ''' </summary>
    Public Function CheckDuplicateAvailability(ByVal IntFieldGroupNumber As String, ByVal Tag As String) As Boolean
        Dim retvalue As Boolean
        Try
            Dim GetPage As PVPLibrary.RENVIVANPage

            If Split(Tag, "--").Length < 5 Then
                retvalue = False
                GoTo 1
            Else

                ' Part 1 is converted to Integer at run time. A non-numeric part throws and ends
                ' in the Catch, returning False.
                Dim intOCR As Integer = (Split(Tag, "--")(1))
                If intOCR > 0 Then
                    retvalue = True
                    GoTo 1
                Else
                    GetPage = objRENVIVAN.objEngagement.arrRENVIVANPage(objRENVIVAN.SelectedPageIndex)
                    Dim strPotentialPSIdentifires As String = ""
                    If Not GetPage Is Nothing Then
                        Dim getalllinkedrefquery = From OrgField In GetPage.arrRENVIVANReference _
                                                   Where Not OrgField Is Nothing _
                                                   Where ((OrgField.FaxRowNumber = IntFieldGroupNumber) And _
                                                          (OrgField.ProbableDuplicates <> "")) _
                                                   Select OrgField
                        For Each OrgRef As PVPLibrary.RENVIVANReference In getalllinkedrefquery
                            ' Each comma entry is cut before its last ".", so "AB12.3" gives
                            ' "AB12". An entry with no "." makes Mid throw, which also returns
                            ' False through the Catch.
                            Dim arrPSIdentifiers() As String = Split(OrgRef.ProbableDuplicates, ",")
                            For intPsIndx As Integer = 0 To arrPSIdentifiers.Length - 1 Step 1
                                Dim StrTemp As String
                                StrTemp = Mid(arrPSIdentifiers(intPsIndx), 1, arrPSIdentifiers(intPsIndx).LastIndexOf("."))
                                ' The identifier list grows with a leading comma, for example
                                ' ",AB12,CD3". Both the duplicate test and the page and field
                                ' matches below are substring searches.
                                If Not strPotentialPSIdentifires.Contains(StrTemp) Then
                                    strPotentialPSIdentifires = strPotentialPSIdentifires & "," & StrTemp
                                End If
                            Next
                        Next
                        If Trim(strPotentialPSIdentifires).Length > 0 Then
                            Dim getpageqry = (From currpage In objRENVIVAN.objEngagement.arrRENVIVANPage _
                                              Where Not currpage Is Nothing _
                                              Where (Not currpage.FaxFormType = 2 And (Not currpage.Operation = PVPLibrary.RENVIVANPage.OperationEnum.Deleted) _
                                                      And (Not currpage.IsBookmarkOnly) And (Not currpage.IsSuperseded) _
                                                     And (strPotentialPSIdentifires.IndexOf(currpage.FaxFormDwpCode) > -1) _
                                                      And (currpage.ID <> GetPage.ID)))

                            Dim intRefCount As Object = 0
                            For Each srcpage As PVPLibrary.RENVIVANPage In getpageqry
                                intRefCount = 0
                                Dim getSrcRedRows = (From SrcField As PVPLibrary.RENVIVANReference In srcpage.arrRENVIVANReference _
                                                    Where Not SrcField Is Nothing _
                                                    Where ((SrcField.FaxDWPCode <> "" And strPotentialPSIdentifires.IndexOf(SrcField.FaxDWPCode) > -1) And SrcField.DuplicatePageID = 0 And _
                                                            (Not SrcField.Operation = PVPLibrary.RENVIVANReference.OperationEnum.Deleted)))

                                ' Counts the matching references with a nonzero ID, and one is
                                ' enough to return True.
                                intRefCount = getSrcRedRows.Count(Function(SrcRow) SrcRow.ID <> 0)
                                If intRefCount > 0 Then
                                    retvalue = True
                                    GoTo 1
                                End If
                            Next

                            ' When no page matched, intRefCount is still 0, so the result is
                            ' False.
                            If intRefCount = 0 Then
                                retvalue = False
                                GoTo 1
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception

        End Try
1:      Return retvalue
    End Function
End Class
