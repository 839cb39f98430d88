''' <summary>
''' Dropdown field bound to one RENVIVANReference held in Tag, or Nothing when no spot is linked. The
''' label button switches between adding and removing the marked spot, and the text colour shows
''' where the value came from.
''' </summary>
Public Class UCSPVDropDown
    Inherits UserControl

    ''' <summary>
    ''' The minus image marks a field whose reference is linked, and clicking it runs
    ''' RemoveReference. The plus image marks an unlinked field, and clicking it runs AddReference.
    ''' Both images are read from resources embedded in this assembly when the control is created.
    ''' </summary>
    Private imgMinus As Image = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("WELLETIX.RefMinus.gif"))
    Private imgPlus As Image = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("WELLETIX.RefPlus.gif"))
    ''' <summary>
    ''' The combo is created only in the parameterised constructor, not in the parameterless one.
    ''' Every member that touches ObjComboBox therefore depends on that constructor having run
    ''' first.
    ''' </summary>
    Private ObjComboBox As ComboBox
    ''' <summary>
    ''' This label serves as the reference button. Its Click handler is swapped between AddReference
    ''' and RemoveReference as the field is linked or unlinked, and the image follows the same
    ''' state.
    ''' </summary>
    Private objRefButton As Label = New Label
    ''' <summary>
    ''' This is the template for the field. PopulateValue reads its rule types and rules to build
    ''' the list, and CreateReference copies most of its properties into a new reference.
    ''' </summary>
    Public objTemplateField As PVPLibrary.RENVIVANTemplateField
    ''' <summary>
    ''' Holds the value under comparison. PopulateValue stores the combo's current value here before
    ''' writing it back. ComboBox_SelectedIndexChanged stores the reference's old verified value
    ''' here so it can tell whether the selection changed.
    ''' </summary>
    Private strValue As String = ""
    Private intOperation As Integer
    Private strPopButton As String = "N"
    Private objDropButton As New Label
    Private objDateButton As New Label
    ''' <summary>
    ''' PopulateValue sets this to True once a bracketed lookup list binds the combo to a DataView.
    ''' From then on, values are read through SelectedValue and widths through the
    ''' ParameterDisplayName column. While it is False, the items are plain objects and are read as
    ''' text.
    ''' </summary>
    Private blnFromCode As Boolean
    ''' <summary>
    ''' ComboBox_SelectedIndexChanged sets this to False when the user declines to override a rule.
    ''' DetectKeyPress reads it after Enter to choose between starting the field timer and keeping
    ''' focus, and it resets the flag to True either way.
    ''' </summary>
    Private blnOverride As Boolean = True
    Public _FaxRowNumber As Integer
    Public ParentName As String
    Private strPrevValue As String
    Private strFaxDwpCode As String = ""
    Dim IntCOuntAdded As Integer = 0
    ''' <summary>
    ''' The key handlers set this flag, and ProcessTabKey reads it to move the highlight to the
    ''' previous field instead of the next one.
    ''' </summary>
    Dim BoolShiftKeyPressed As Boolean = False
    ''' <summary>
    ''' This info icon is created only for frozen references that carry an InfoId or group
    ''' verification. RemoveReference hides it when it exists.
    ''' </summary>
    Private objInfLabel As Label
    Private _freeze As Boolean
    Public BlnMulti As Boolean
    ''' <summary>
    ''' Code that swaps one control for another assigns this reference. It is kept apart from Tag,
    ''' which is the reference this control edits.
    ''' </summary>
    Public ObjRef As PVPLibrary.RENVIVANReference
    Public PanelRow As UCSPVCollapsePanelNew.PanelFaxRow
    Public ControlPrpts As UCSPVCollapsePanelNew.ControlProperties
    ''' <summary>
    ''' Maps EngagementFormFieldID to field value for the proforma entries that
    ''' ShowDropDownFromProforma_ALL puts in the list. When the chosen or typed text matches one of
    ''' these values, the reference takes that key as its EngFormFieldID. Because it is a
    ''' SortedList, an entry with a repeated key cannot be added.
    ''' </summary>
    Private ProformaDataCollection As New SortedList(Of Integer, Object)
    ''' <summary>
    ''' Holds the data type passed to the constructor. Under the AmountFields setting, a value of 1
    ''' means the field stays disabled until it is linked, and DetectKeyPress will not create a
    ''' reference for it.
    ''' </summary>
    Private intDataType As Integer

    ''' <summary>
    ''' Only runs the designer's initialisation. It leaves ObjComboBox unset, so this constructor
    ''' alone does not yield a usable field.
    ''' </summary>
    Public Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Public Property Freeze() As Boolean
        Get
            Return _freeze
        End Get
        Set(ByVal value As Boolean)
            _freeze = value
        End Set
    End Property

    ''' <summary>
    ''' The row number within a grouped panel. CreateReference copies it onto a new reference,
    ''' turning 0 into 1 when ParentName is set, and AddNewLastRow builds the next row as this value
    ''' plus one.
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
    ''' The steps run in a set order. The reference goes into Tag, the button is chosen, colours
    ''' come from the reference's source flags, the list is filled, the dropdown is sized, freeze,
    ''' duplicate and superseded states are applied, and the events are wired. objTemplateField must
    ''' be assigned before PopulateValue, because the list-building branch reads its rules. The
    ''' width must be measured after the list is filled.
    ''' </summary>
    Public Sub New(ByVal objRef As PVPLibrary.RENVIVANReference, ByVal intWidth As Integer, ByVal intHeight As Integer, ByVal blnIsMultiLine As Boolean, ByVal intDataType As Integer, ByVal _ObjTemplateField As PVPLibrary.RENVIVANTemplateField)
        Me.New()

        Dim strReturnValue As String = ""
        ' Tag holds the reference, or Nothing when the field is unlinked. Members read its
        ' properties through late binding, so those names are checked only at run time.
        Me.Tag = objRef

        ObjComboBox = New ComboBox()
        ' The list starts as select-only. Text-with-dropdown and search fields are switched to an
        ' editable DropDown further down.
        ObjComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        ObjComboBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ObjComboBox.Width = intWidth
        ObjComboBox.Height = intHeight
        ObjComboBox.DropDownStyle = ComboBoxStyle.DropDownList

        Me.intDataType = intDataType

        ' The 16 by 17 button sits 5 px right of the combo. The control is made 20 px wider than
        ' the combo so the button fits.
        objRefButton.Image = imgPlus
        objRefButton.Width = 16
        objRefButton.Height = 17
        objRefButton.Top = ObjComboBox.Top + 2
        objRefButton.Left = ObjComboBox.Right + 5
        Me.Width = ObjComboBox.Width + 20
        Me.Height = Me.Height + 5

        If Not objRef Is Nothing Then
            strReturnValue = objRef.VerifiedValue
            ' The reference counts as marked on the page only when both Left and Right are
            ' positive. That case shows minus and wires RemoveReference; otherwise the button
            ' shows plus and wires AddReference.
            If objRef.Left > 0 And objRef.Right > 0 Then
                objRefButton.Image = imgMinus
                AddHandler objRefButton.Click, AddressOf RemoveReference
            Else
                objRefButton.Image = imgPlus
                AddHandler objRefButton.Click, AddressOf AddReference
            End If
            ' The light green text for a supervised value is overwritten straight away by the
            ' colour chain below. Only the window background set here remains.
            If Me.Tag.Verified = "S" Then
                ObjComboBox.ForeColor = Color.LightGreen
                ObjComboBox.BackColor = System.Drawing.SystemColors.Window
            End If
            ' Text colour shows where the value came from, in priority order: data entry gives
            ' red, a proforma link gives blue, OCR gives green, and anything else gives black. For
            ' example, with DataEntryDone 0, EngFormFieldID 7 and FromOCR 1, the text is blue.
            If objRef.DataEntryDone > 0 Then
                ObjComboBox.ForeColor = Color.Red
            Else
                If objRef.EngFormFieldID > 0 Then
                    ObjComboBox.ForeColor = Color.Blue
                Else
                    If objRef.FromOCR > 0 Then
                        ObjComboBox.ForeColor = Color.Green
                    Else
                        ObjComboBox.ForeColor = Color.Black
                    End If
                End If
            End If
            ' A diagnostic is shown only when incorrect-SSN mode is off, the reference is marked
            ' for correction, and the diagnostic text is not empty. The icon is placed 23 px out
            ' and the control grows by 23 px so the icon stays visible.
            If (Not CommonCode.objRENVIVAN.IsIncorrectSSN_ON) AndAlso ((objRef.Dignostics <> "") And objRef.ForCorrection = "Y") Then
                CommonCode.objRENVIVAN.ErrorProvider1.SetError(ObjComboBox, objRef.Dignostics)
                CommonCode.objRENVIVAN.ErrorProvider1.BlinkStyle = ErrorBlinkStyle.NeverBlink
                CommonCode.objRENVIVAN.ErrorProvider1.SetIconPadding(ObjComboBox, 23)
                CommonCode.objRENVIVAN.ErrorProvider1.SetIconAlignment(objRefButton, ErrorIconAlignment.MiddleRight)
                Me.Width = Me.Width + 23
            End If
        End If

        ' With no reference, the engagement's NeedsReference setting decides whether the user may
        ' type before linking. AllFields disables the combo and removes it from tab order.
        ' AmountFields disables it only when the data type is 1. NoFields leaves it enabled. In
        ' every listed setting, the plus button still runs AddReference.
        If objRef Is Nothing Then
            If CommonCode.objRENVIVAN.objEngagement.NeedsReference = PVPLibrary.Engagement.ReferenceSetting.AllFields Then
                ObjComboBox.Enabled = False
                ObjComboBox.TabStop = False
                ObjComboBox.BackColor = Color.FromArgb(CType(165, Byte), CType(164, Byte), CType(157, Byte))
                AddHandler objRefButton.Click, AddressOf AddReference
            ElseIf CommonCode.objRENVIVAN.objEngagement.NeedsReference = PVPLibrary.Engagement.ReferenceSetting.AmountFields Then
                If intDataType = 1 Then
                    ObjComboBox.Enabled = False
                    ObjComboBox.BackColor = Color.FromArgb(CType(165, Byte), CType(164, Byte), CType(157, Byte))
                    AddHandler objRefButton.Click, AddressOf AddReference
                ElseIf Not intDataType = 1 Then
                    ObjComboBox.Enabled = True
                    AddHandler objRefButton.Click, AddressOf AddReference
                End If
            ElseIf CommonCode.objRENVIVAN.objEngagement.NeedsReference = PVPLibrary.Engagement.ReferenceSetting.NoFields Then
                ObjComboBox.Enabled = True
                AddHandler objRefButton.Click, AddressOf AddReference
            End If
            ' A superseded page locks both the combo and the button, whatever the reference
            ' setting.
            If CommonCode.objRENVIVAN.IsSupercededPage Then
                ObjComboBox.Enabled = False
                objRefButton.Enabled = False
            End If
        End If

        objTemplateField = _ObjTemplateField
        ' Passing Nothing for both arguments sends PopulateValue into its list-building branch
        ' rather than the branch that writes back a value.
        PopulateValue(Nothing, Nothing)

        Try
            ' In VB, And binds tighter than Or. The condition therefore reads: a
            ' text-with-dropdown field other than the two listed codes, or any
            ' dropdown-with-search field. Matching fields become editable, with suggestions drawn
            ' from the list items and owner-drawn entries. Any exception here, such as from a
            ' missing template, is ignored.
            If (objTemplateField.DataType = PVPLibrary.RENVIVANTemplateField.DataTypeEnum.TextWithDropDown) And (LCase(objTemplateField.FaxDWPCode) <> LCase("FAX.K65.064")) And LCase(objTemplateField.FaxDWPCode) <> LCase("Fax.K20.037") Or _
            objTemplateField.DataType = PVPLibrary.RENVIVANTemplateField.DataTypeEnum.DropDownWithSearch Then
                ObjComboBox.DropDownStyle = ComboBoxStyle.DropDown
                ObjComboBox.AutoCompleteMode = AutoCompleteMode.Suggest
                ObjComboBox.AutoCompleteSource = AutoCompleteSource.ListItems
                ObjComboBox.DrawMode = DrawMode.OwnerDrawVariable
                AddHandler ObjComboBox.DrawItem, AddressOf ComboBox_DrawItem
                AddHandler ObjComboBox.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged
            End If
        Catch ex As Exception
        End Try

        'This part is to adjust the width of the Dropdowns to accomodate the longest value in the dropdown into it.
        Dim g As Graphics = ObjComboBox.CreateGraphics
        ' Widths are in pixels for the combo's font. A bound list measures each view row's
        ' ParameterDisplayName, and a plain list measures each item's text. For example, items
        ' that measure 40 and 130 give a DropDownWidth of 130. An empty list leaves maxWidth at 0,
        ' so the default width stays.
        Dim maxWidth As Double = 0
        Dim newWidth As Double
        If blnFromCode Then
            If Not IsNothing(ObjComboBox.DataSource) Then
                Dim dv As DataView
                dv = CType(ObjComboBox.DataSource, DataView)
                If dv IsNot Nothing Then
                    For idx As Integer = 0 To dv.Count - 1
                        newWidth = g.MeasureString(CType(dv(idx).Item("Parameterdisplayname"), String), ObjComboBox.Font).Width
                        If (newWidth > maxWidth) Then
                            maxWidth = newWidth
                        End If
                    Next
                End If
                dv = Nothing
            End If

        Else

            For Each itm As Object In ObjComboBox.Items
                newWidth = g.MeasureString(itm.ToString, ObjComboBox.Font).Width
                If (newWidth > maxWidth) Then maxWidth = newWidth
            Next
        End If
        g.Dispose()
        g = Nothing
        If maxWidth > 0 Then
            ObjComboBox.DropDownWidth = CInt(maxWidth)
        End If
        ' The combo is added before the button and the info icon, so it is always Controls(0).
        ' AddNewLastRow relies on this when it reads Controls.Item(0).Width as the inner field
        ' width.
        Me.Controls.Add(ObjComboBox)

        If Not objRef Is Nothing Then
            ' Repeats the editable-mode setup based on the reference's own data type. Each handler
            ' is removed before it is added, so a handler already attached by the template check
            ' is not subscribed twice.
            If objRef.DataType = PVPLibrary.RENVIVANReference.DataTypeEnum.TextWithDropDown And (LCase(objRef.FaxDWPCode) <> LCase("FAX.K65.064")) And LCase(objRef.FaxDWPCode) <> LCase("Fax.K20.037") Then
                ObjComboBox.DropDownStyle = ComboBoxStyle.DropDown
                ObjComboBox.AutoCompleteMode = AutoCompleteMode.Suggest
                ObjComboBox.AutoCompleteSource = AutoCompleteSource.ListItems
                ObjComboBox.DrawMode = DrawMode.OwnerDrawVariable
                RemoveHandler ObjComboBox.DrawItem, AddressOf ComboBox_DrawItem
                AddHandler ObjComboBox.DrawItem, AddressOf ComboBox_DrawItem
                RemoveHandler ObjComboBox.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged
                AddHandler ObjComboBox.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged
            End If
            ' On pages that are not superseded, uncertain characters colour the background. An
            ' unverified value gets the uncertain highlight, the same colour HighlightReference
            ' uses, and a supervised value gets the window colour. The text colour chain here
            ' tests the flags for equality with 1, not for being greater than 0.
            If (Not CommonCode.objRENVIVAN.IsSupercededPage) Then
                If (CDbl(objRef.UnCertainChar) > 0 And objRef.Verified = "N") Then
                    If objRef.DataEntryDone = 1 Then
                        ObjComboBox.ForeColor = Color.Red
                    Else
                        If objRef.EngFormFieldID > 0 Then
                            ObjComboBox.ForeColor = Color.Blue
                        Else
                            If objRef.FromOCR = 1 Then
                                ObjComboBox.ForeColor = Color.Green
                            Else
                                ObjComboBox.ForeColor = Color.Black
                            End If
                        End If
                    End If
                    ObjComboBox.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(239, Byte), CType(155, Byte))
                ElseIf (CDbl(objRef.UnCertainChar) > 0 And objRef.Verified = "S") Then
                    If objRef.DataEntryDone = 1 Then
                        ObjComboBox.ForeColor = Color.Red
                    Else
                        If objRef.EngFormFieldID > 0 Then
                            ObjComboBox.ForeColor = Color.Blue
                        Else
                            If objRef.FromOCR = 1 Then
                                ObjComboBox.ForeColor = Color.Green
                            Else
                                ObjComboBox.ForeColor = Color.Black
                            End If
                        End If
                    End If
                    ObjComboBox.BackColor = System.Drawing.SystemColors.Window
                End If
                ' A value with no proforma link, no OCR and no data entry is always shown in
                ' black, whichever branch ran above.
                If (objRef.EngFormFieldID = 0 And objRef.FromOCR = 0 And objRef.DataEntryDone = 0) Then
                    ObjComboBox.ForeColor = Color.Black
                End If
            End If

            ' A frozen reference ends with its combo disabled. An InfoId adds an info icon, with a
            ' tooltip from GetDisplayTip, to the right of the button. Group verification adds the
            ' same icon with a fixed tip. In both cases the button stays enabled unless the page
            ' is superseded. Without either, the button is disabled. The width becomes combo plus
            ' button plus icon plus 10.
            If (objRef.FreezeData) Then
                Dim strInfDisplayTip As String
                If objRef.InfoId > 0 Then
                    objInfLabel = New Label
                    objInfLabel.Image = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("WELLETIX.ErrInf.gif"))
                    objInfLabel.Width = objInfLabel.Image.Width
                    objRefButton.Visible = True
                    objRefButton.Top = ObjComboBox.Top
                    objRefButton.Left = ObjComboBox.Right + 5
                    objInfLabel.Top = ObjComboBox.Top - 1
                    objInfLabel.Left = objRefButton.Right + 3
                    If Not objDateButton Is Nothing Then objDateButton.Visible = False
                    strInfDisplayTip = CommonCode.objRENVIVAN.GetDisplayTip(objRef.InfoId)
                    ToolTip1.SetToolTip(objInfLabel, strInfDisplayTip)
                    Me.Controls.Add(objInfLabel)
                    Me.Width = ObjComboBox.Width + objRefButton.Width + objInfLabel.Width + 10
                    If Not CommonCode.objRENVIVAN.IsSupercededPage Then
                        objRefButton.Enabled = True
                    Else
                        objRefButton.Enabled = False
                    End If
                ElseIf objRef.GroupVerification = "Y" Then
                    objInfLabel = New Label
                    objInfLabel.Image = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("WELLETIX.ErrInf.gif"))
                    objInfLabel.Width = objInfLabel.Image.Width
                    objRefButton.Visible = True
                    objRefButton.Top = ObjComboBox.Top
                    objRefButton.Left = ObjComboBox.Right + 5
                    objInfLabel.Top = ObjComboBox.Top - 1
                    objInfLabel.Left = objRefButton.Right + 3
                    ToolTip1.SetToolTip(objInfLabel, "You need only verify this once.  Modifications made to the first occurrence of this value will update all subsequent occurrences after this wizard is completed.")
                    Me.Controls.Add(objInfLabel)
                    Me.Width = ObjComboBox.Width + objRefButton.Width + objInfLabel.Width + 10
                    If Not CommonCode.objRENVIVAN.IsSupercededPage Then
                        objRefButton.Enabled = True
                    Else
                        objRefButton.Enabled = False
                    End If
                Else
                    objRefButton.Enabled = False
                End If
                ObjComboBox.Enabled = False
            End If
        End If

        If Not objRef Is Nothing Then
            ' A value of "Y" locks both controls and clears the text when PSIdentifier is empty. A
            ' value of "N" locks only the button. Any other value, including the empty string,
            ' leaves both as they are.
            If objRef.IsDuplicate = "Y" Then
                If objRef.PSIdentifier = "" Then ObjComboBox.Text = ""
                ObjComboBox.Enabled = False
                objRefButton.Enabled = False
            ElseIf objRef.IsDuplicate = "N" Then
                objRefButton.Enabled = False
            End If
        End If

        'To remove the References for Pages Which Are Marked as Probable Duplicate 
        If _ObjTemplateField.GroupInstance > 0 Then
            Dim fields
            Dim flgIsAnyFieldVerified As Boolean = False
            fields = From Field As PVPLibrary.RENVIVANReference In (From InnerField As PVPLibrary.RENVIVANReference In (CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).arrRENVIVANReference) _
                                                               Where Not (InnerField Is Nothing)) _
                     Where Field.FaxRowNumber = _ObjTemplateField.GroupInstance _
                         And (Field.IsDuplicate <> "") _
                     Select Field
            For Each Field As PVPLibrary.RENVIVANReference In fields
                flgIsAnyFieldVerified = True
                Exit For
            Next
            If flgIsAnyFieldVerified = True Then
                If objRef Is Nothing Then
                    If Not (_ObjTemplateField Is Nothing) Then
                        If (_ObjTemplateField.ProbableDuplicates <> "") Then
                            ObjComboBox.Text = ""
                            ObjComboBox.Enabled = False
                            objRefButton.Enabled = False
                        End If
                    End If
                End If
            End If
        End If

        ' An unlinked field is left blank, clearing any value that PopulateValue or the list
        ' binding may have selected.
        If objRef Is Nothing Then
            ObjComboBox.SelectedIndex = -1
            ObjComboBox.SelectedText = ""
            ObjComboBox.Text = ""
        End If
        ' Events are wired last, so the setup above raises none of these handlers.
        ' SelectedIndexChanged is removed before it is added, keeping a single subscription.
        ' Validating calls PopulateValue with real arguments, which commits the value.
        AddHandler objRefButton.LostFocus, AddressOf RefButton_LostFocus
        AddHandler objRefButton.MouseHover, AddressOf RefButton_MouseHover
        AddHandler objRefButton.MouseLeave, AddressOf RefButton_MouseLeave
        AddHandler ObjComboBox.GotFocus, AddressOf ObjComboBox_GotFocus
        AddHandler ObjComboBox.LostFocus, AddressOf ObjComboBox_LostFocus
        RemoveHandler ObjComboBox.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged
        AddHandler ObjComboBox.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged
        AddHandler ObjComboBox.KeyDown, AddressOf DetectKeyPress
        AddHandler ObjComboBox.KeyUp, AddressOf ObjComboBox_KeyUp
        AddHandler ObjComboBox.Validating, AddressOf PopulateValue
        AddHandler ObjComboBox.KeyPress, AddressOf ObjComboBox_KeyPress
        AddHandler ObjComboBox.MouseWheel, AddressOf ComboBox_MouseWheel
        ' Outside SP verification the field is read-only, overriding every enable step above.
        If Not CommonCode.objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.SPVerification Then
            objRefButton.Enabled = False
            ObjComboBox.Enabled = False
        End If
        If Not objRef Is Nothing Then
            ' Reading Me.Handle forces the window handle to exist, so the reference holds a valid
            ' handle to find this control by.
            objRef.AssociatedControlHandle = Me.Handle
        End If
        Me.Controls.Add(objRefButton)
    End Sub

    ''' <summary>
    ''' Brings the combo into line with the reference's VerifiedValue. SelectedIndexChanged is
    ''' detached for the duration, so this programmatic selection does not run the write-back and
    ''' override logic.
    ''' </summary>
    Private Sub UCSPVDropDown_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            If Me.Tag Is Nothing Then Exit Sub
            Dim blnIsFound As Boolean = False
            Dim blnIsSelected As Boolean = False
            Dim verifiedValue As String = CStr(Me.Tag.VerifiedValue)
            RemoveHandler ObjComboBox.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged
            If (blnFromCode) Then
                ' The loop does not stop at a match, so the last item whose display name or detail
                ' value matches, ignoring case, stays selected. For example, an item shown as
                ' "Yes" with value "Y" matches a stored "yes" by display name.
                For iCnt As Integer = 0 To ObjComboBox.Items.Count - 1
                    If (UCase(ObjComboBox.Items(iCnt)("ParameterDisplayName")) = UCase(verifiedValue)) Then
                        ObjComboBox.SelectedIndex = iCnt
                        blnIsFound = True
                    End If
                    If (UCase(ObjComboBox.Items(iCnt)("ParameterDetailValue")) = UCase(verifiedValue)) Then
                        ObjComboBox.SelectedIndex = iCnt
                        blnIsSelected = True
                    End If
                Next
                ' A match by display name means the stored value held display text. Unless the
                ' reference is Manual or Supervised, it is replaced by the item's detail value and
                ' marked SystemUpdate, so "yes" becomes "Y".
                If blnIsFound Then
                    If (Me.Tag.Operation <> PVPLibrary.RENVIVANReference.OperationEnum.Manual) And Me.Tag.Operation <> PVPLibrary.RENVIVANReference.OperationEnum.Supervised Then
                        Me.Tag.VerifiedValue = ObjComboBox.SelectedValue
                        Me.Tag.Operation = PVPLibrary.RENVIVANReference.OperationEnum.SystemUpdate
                    End If
                    blnIsSelected = True
                End If
                ' When nothing matched by either column, the stored value is tried directly as the
                ' selected value.
                If Not blnIsSelected Then ObjComboBox.SelectedValue = Me.Tag.VerifiedValue

            Else
                ObjComboBox.Text = Me.Tag.VerifiedValue
            End If
            AddHandler ObjComboBox.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged
        Catch ex As Exception
            CommonCode.FuncWebServiceErrorCheck(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a selection change, and also from DetectKeyPress on Enter. An unlinked field creates
    ''' its reference here only under the AmountFields and NoFields settings; AllFields requires the
    ''' plus button. A linked field checks proforma matches, may ask whether to override a rule,
    ''' writes back the value, recolours, toggles incorrect-SSN mode, and may swap a sibling
    ''' control.
    ''' </summary>
    Private Sub ComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim strComboVal As String
        If blnFromCode Then
            strComboVal = ObjComboBox.SelectedValue
        Else
            strComboVal = ObjComboBox.SelectedItem
        End If

        Dim objReference As PVPLibrary.RENVIVANReference
        objReference = Me.Tag
        If objReference Is Nothing Then
            If CommonCode.objRENVIVAN.objEngagement.NeedsReference = PVPLibrary.Engagement.ReferenceSetting.AmountFields Then
                CreateReference()
            ElseIf CommonCode.objRENVIVAN.objEngagement.NeedsReference = PVPLibrary.Engagement.ReferenceSetting.NoFields Then
                CreateReference()
            End If
        Else
            strValue = objReference.VerifiedValue
            For iCnt As Integer = 0 To ProformaDataCollection.Count - 1
                Try
                    ' A proforma entry matches either the stored value (VerifiedValue, or Value
                    ' when that is empty) or the new selection. On the first match, the reference
                    ' takes the entry's key as its proforma link and drops its OCR and data-entry
                    ' flags. Errors from individual comparisons are ignored.
                    If ((ProformaDataCollection.Values(iCnt) = IIf(Me.Tag.VerifiedValue = "", Me.Tag.Value, Me.Tag.VerifiedValue)) Or (ProformaDataCollection.Values(iCnt) = strComboVal)) Then
                        objReference.EngFormFieldID = ProformaDataCollection.Keys(iCnt)
                        objReference.FromOCR = 0
                        objReference.DataEntryDone = 0

                        If objReference.Operation = PVPLibrary.RENVIVANReference.OperationEnum.Dirty Then
                            objReference.Operation = PVPLibrary.RENVIVANReference.OperationEnum.SystemUpdate
                        End If

                        Exit For
                    End If
                Catch ex As Exception
                End Try
            Next

            Me.Tag = objReference
            ' The prompt appears only when the selection is unchanged or missing, a correction
            ' diagnostic is pending, and no override exists yet. Answering Yes records the current
            ' value as the override and clears the error icon. Answering No sets blnOverride to
            ' False and leaves before anything is written back.
            If (strValue = strComboVal) Or (strComboVal Is Nothing) Then
                If Not objReference Is Nothing Then
                    If Not objReference.Dignostics = "" And objReference.ForCorrection = "Y" And objReference.OverrideValue = "" Then
                        If Not CommonCode.objRENVIVAN Is Nothing Then
                            If MessageBox.Show("Do you want to override this rule?", CommonCode.StrEMsgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                objReference.ForCorrection = "N"
                                objReference.OverrideValue = IIf(objReference.VerifiedValue = "", objReference.Value, objReference.VerifiedValue)
                                CommonCode.objRENVIVAN.ErrorProvider1.SetError(ObjComboBox, "")
                                If (objReference.Operation <> PVPLibrary.RENVIVANReference.OperationEnum.Manual) Then objReference.Operation = PVPLibrary.RENVIVANReference.OperationEnum.SystemUpdate
                            Else
                                blnOverride = False
                                Exit Sub
                            End If

                        End If
                    End If
                End If
            End If
            ' A bound list writes its detail value. A plain list writes only when an item is
            ' selected, so clearing the selection keeps the old value.
            If blnFromCode Then
                objReference.VerifiedValue = ObjComboBox.SelectedValue
            Else
                If Not ObjComboBox.SelectedItem Is Nothing Then
                    objReference.VerifiedValue = ObjComboBox.SelectedItem
                End If
            End If

            ' An OCR value that has been changed and has no proforma link loses its OCR flag and
            ' turns black. Unchanged OCR stays green, other unlinked values are black, and linked
            ' values are blue. For example, changing an OCR "A" to "B" with EngFormFieldID 0 sets
            ' FromOCR to 0.
            If (Me.Tag.FromOCR = 1 And strValue <> strComboVal And Me.Tag.EngFormFieldID = 0) Then
                Me.Tag.FromOCR = 0
                sender.ForeColor = Color.Black
            ElseIf (Me.Tag.FromOCR = 1 And Me.Tag.EngFormFieldID = 0) Then
                sender.ForeColor = Color.Green
            ElseIf (Me.Tag.EngFormFieldID = 0) Then
                sender.ForeColor = Color.Black
            ElseIf (Me.Tag.EngFormFieldID > 0) Then
                sender.ForeColor = Color.Blue
            End If
            ' The value becomes verified on any change, and also, with no change at all, when it
            ' has uncertain characters.
            If strValue <> strComboVal Or Me.Tag.Uncertainchar > 0 Then Me.Tag.Verified = "Y"
            ' References that are neither Manual nor Supervised clear their diagnostic only if the
            ' value changed. They always get the window background and the SystemUpdate operation.
            If (Me.Tag.Operation <> PVPLibrary.RENVIVANReference.OperationEnum.Manual) And Me.Tag.Operation <> PVPLibrary.RENVIVANReference.OperationEnum.Supervised Then
                If (strValue <> strComboVal) Then objReference.Dignostics = ""
                sender.BackColor = System.Drawing.SystemColors.Window
                Me.Tag.Operation = PVPLibrary.RENVIVANReference.OperationEnum.SystemUpdate
            End If

            If strComboVal IsNot Nothing Then
                ' Choosing incorrectssn or incorrectein, in any case, hides the template fields
                ' unless only bookmarking is on, and sets IsIncorrectSSN_ON. Any other value
                ' re-shows fields that were hidden and clears the flag. The constructor checks the
                ' same flag before showing diagnostics.
                If strComboVal.ToLower = "incorrectssn".ToLower Or strComboVal.ToLower = "incorrectein".ToLower Then
                    If CommonCode.objRENVIVAN.IsBokmarkOnly_ON Then
                        'do nothing
                    Else
                        CommonCode.objRENVIVAN.objIF.ToggleTemplateFieldsVisibility(False)
                    End If
                    CommonCode.objRENVIVAN.IsIncorrectSSN_ON = True
                Else
                    If CommonCode.objRENVIVAN.objIF.blnFlagAreFieldsHidden Then
                        If CommonCode.objRENVIVAN.IsBokmarkOnly_ON Then
                            'do nothing
                        Else
                            CommonCode.objRENVIVAN.objIF.ToggleTemplateFieldsVisibility(True)
                        End If
                        CommonCode.objRENVIVAN.IsIncorrectSSN_ON = False
                    End If

                End If
            End If

            ' Continues only when this control's panel is the first control of its container.
            ' Later rows leave here, so the swap below affects only the first row.
            If Me.Parent IsNot Nothing AndAlso Me.Parent.Parent.Controls(0) IsNot Nothing Then
                If (Me.Parent.Parent.Controls(0).Name <> Me.Parent.Name) Then
                    Exit Sub
                End If
            End If

            ' For the two listed codes, the grandparent panel's name is recorded once in
            ' K1PanelName. A selected value of "A", in any case, turns a sibling text box carrying
            ' FAX.K20.037 or FAX.K65.064 into a dropdown. Any other value turns such a sibling
            ' dropdown back into a right-aligned text box.
            If LCase(objReference.FaxDWPCode) = LCase("Fax.K65.063") Or LCase(objReference.FaxDWPCode) = LCase("Fax.K20.036") Then
                'Only in case of k1 report 
                If Not CommonCode.K1PanelName.Contains(Me.Parent.Parent.Parent.Name) Then
                    CommonCode.K1PanelName.Add(Me.Parent.Parent.Parent.Name)
                End If

                If LCase(ObjComboBox.SelectedValue) = LCase("A") Then
                    Dim txtFax As UCSPVTextBox
                    Dim objnewcombo As UCSPVDropDown

                    Dim objprevpanel As Panel
                    objprevpanel = Me.Parent
                    Try
                        ' The swap affects only the first matching sibling. Its code is read
                        ' through Tag, and if that read throws, for example on a text box with no
                        ' reference, the Catch reads the template field's code instead and builds
                        ' the replacement from that.
                        For i As Integer = 0 To objprevpanel.Controls.Count - 1
                            If Not objprevpanel.Controls.Item(i) Is Nothing Then
                                Dim s As String
                                s = LCase(objprevpanel.Controls.Item(i).GetType.Name)
                                If s = "ucspvtextbox" Then
                                    Try
                                        If LCase(CType(objprevpanel.Controls.Item(i), UCSPVTextBox).Tag.FaxDwpCode) = LCase("Fax.K20.037") Or LCase(CType(objprevpanel.Controls.Item(i), UCSPVTextBox).Tag.FaxDwpCode) = LCase("Fax.K65.064") Then
                                            txtFax = CType(objprevpanel.Controls.Item(i), UCSPVTextBox)
                                            txtFax.objTemplateField = PanelRow.GetTemplateField(objprevpanel.Controls.Item(i).Tag.FaxDwpCode)
                                            ' The template carries one of the two codes, so the
                                            ' new control's own PopulateValue uses the fixed
                                            ' bracketed list instead of the template rules.
                                            objnewcombo = New UCSPVDropDown(txtFax.Tag, 85, txtFax.Height, False, 5, txtFax.objTemplateField)
                                            objnewcombo.Left = txtFax.Left
                                            objnewcombo.Height = 22
                                            objnewcombo.objTemplateField = txtFax.objTemplateField
                                            objnewcombo.FaxDwpCode = txtFax.FaxDwpCode
                                            ' The replacement is added at the end of the panel's
                                            ' controls and then brought to the front of the
                                            ' z-order, taking the text box's place on screen.
                                            objprevpanel.Controls.Remove(txtFax)
                                            objprevpanel.Controls.Add(objnewcombo)
                                            objnewcombo.BringToFront()
                                            Exit For
                                        End If
                                    Catch ex As Exception
                                        If LCase(CType(objprevpanel.Controls.Item(i), UCSPVTextBox).objTemplateField.FaxDWPCode) = LCase("Fax.K20.037") Or LCase(CType(objprevpanel.Controls.Item(i), UCSPVTextBox).objTemplateField.FaxDWPCode) = LCase("Fax.K65.064") Then
                                            txtFax = CType(objprevpanel.Controls.Item(i), UCSPVTextBox)
                                            ' In this path the replacement also takes over the
                                            ' text box's control properties, row and reference,
                                            ' and the properties are pointed at the new control.
                                            ' This keeps the row's bookkeeping consistent with
                                            ' what is shown.
                                            objnewcombo = New UCSPVDropDown(txtFax.Tag, txtFax.Width - 20, txtFax.Height, False, txtFax.objTemplateField.DataType, txtFax.objTemplateField)
                                            objnewcombo.Left = txtFax.Left
                                            objnewcombo.objTemplateField = txtFax.objTemplateField
                                            objnewcombo.FaxDwpCode = txtFax.FaxDwpCode
                                            ' To assign the New Control Properties to the Control
                                            objnewcombo.ControlPrpts = txtFax.ControlPrpts
                                            objnewcombo.ControlPrpts.ObjCtrlRef = txtFax.ObjRef
                                            objnewcombo.ControlPrpts.ObjCtrl = objnewcombo
                                            objnewcombo.PanelRow = txtFax.PanelRow ' To Assign PanelRow On New Control[Dropdown]
                                            objnewcombo.ObjRef = txtFax.ObjRef
                                            objprevpanel.Controls.Remove(txtFax)
                                            objprevpanel.Controls.Add(objnewcombo)
                                            objnewcombo.BringToFront()
                                            Exit For
                                        End If
                                    End Try
                                End If
                            End If
                        Next
                    Catch ex As Exception
                    End Try
                Else
                    Dim txtcombo As UCSPVDropDown
                    Dim objprevpanel As Panel
                    objprevpanel = Me.Parent
                    Try
                        For i As Integer = 0 To objprevpanel.Controls.Count - 1
                            If Not objprevpanel.Controls.Item(i) Is Nothing Then
                                ' The code is read from the template first, then overwritten from
                                ' Tag when that read succeeds. Each read has its own Try, so a
                                ' failure keeps whatever value was read before.
                                Dim strFaxDwpCode As String
                                Try
                                    Dim s As String
                                    s = LCase(objprevpanel.Controls.Item(i).GetType.Name)
                                    If s = "ucspvdropdown" Then
                                        strFaxDwpCode = CType(objprevpanel.Controls.Item(i), UCSPVDropDown).objTemplateField.FaxDWPCode
                                    Else
                                        If s = "UCSPVtextbox" Then
                                            strFaxDwpCode = CType(objprevpanel.Controls.Item(i), UCSPVTextBox).objTemplateField.FaxDWPCode
                                        End If
                                    End If
                                Catch ex As Exception
                                End Try
                                Try
                                    Dim s As String
                                    s = LCase(objprevpanel.Controls.Item(i).GetType.Name)
                                    If s = "ucspvdropdown" Then
                                        strFaxDwpCode = CType(objprevpanel.Controls.Item(i), UCSPVDropDown).Tag.FaxDwpCode
                                    Else
                                        If s = "UCSPVtextbox" Then
                                            strFaxDwpCode = CType(objprevpanel.Controls.Item(i), UCSPVTextBox).Tag.FaxDwpCode
                                        End If
                                    End If

                                Catch ex As Exception
                                End Try
                                If LCase(strFaxDwpCode) = LCase("Fax.K20.037") Or LCase(strFaxDwpCode) = LCase("Fax.K65.064") Then
                                    Dim s As String
                                    s = LCase(objprevpanel.Controls.Item(i).GetType.Name)
                                    If s = "ucspvdropdown" Then
                                        txtcombo = CType(objprevpanel.Controls.Item(i), UCSPVDropDown)
                                        ' The text box is built without a template, gets the
                                        ' dropdown's template afterwards, and is made 20 px
                                        ' narrower than the control it replaces.
                                        Dim newtxt As New UCSPVTextBox(txtcombo.Tag, txtcombo.Width - 20, txtcombo.Height, False, txtcombo.objTemplateField.DataType, Nothing)
                                        newtxt.objTemplateField = txtcombo.objTemplateField
                                        newtxt.Left = txtcombo.Left
                                        newtxt.FaxDwpCode = txtcombo.FaxDwpCode
                                        newtxt.ObjTextBox.TextAlign = HorizontalAlignment.Right
                                        objprevpanel.Controls.Remove(txtcombo)
                                        objprevpanel.Controls.Add(newtxt)
                                        newtxt.BringToFront()
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                    Catch ex As Exception
                    End Try

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Puts the container into marking mode for this field: it records the template to add, makes
    ''' this control the selected dropdown, and sets a cross cursor on the image. For multi-instance
    ''' fields on a panel whose maximum row is still 1, that maximum is raised to the template's
    ''' GroupInstance. The row to add uses the panel's row number, or its maximum when the row is 0;
    ''' a row of 0 with a maximum of 4 gives 4.
    ''' </summary>
    Private Sub AddReference(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Me.Focus()
            ' When ControlPrpts is set, PanelRow must be set too, because it is read without a
            ' check. An error goes to FuncWebServiceErrorCheck.
            If Not (ControlPrpts Is Nothing) Then
                CommonCode.objRENVIVAN.AddTemplateField = ControlPrpts.ObjTemplateField
                If CommonCode.objRENVIVAN.AddTemplateField.FaxFieldInstance = "M" Then
                    If PanelRow.MaxFaxRowNumber = 1 Then
                        If (CommonCode.objRENVIVAN.AddTemplateField.GroupInstance > 0) Then
                            PanelRow.MaxFaxRowNumber = CommonCode.objRENVIVAN.AddTemplateField.GroupInstance
                        End If
                    End If
                End If
                Me.FaxRowNumber = PanelRow.FaxRowNumber ''To maintain group Instance  of panel
                CommonCode.objRENVIVAN.FaxRowNumberAdd = IIf(PanelRow.FaxRowNumber = 0, PanelRow.MaxFaxRowNumber, PanelRow.FaxRowNumber)
            Else
                CommonCode.objRENVIVAN.AddTemplateField = objTemplateField
            End If

            CommonCode.objRENVIVAN.ObjSelDropDown = Me
            CommonCode.objRENVIVAN.objSD.Cursor = Cursors.Cross

        Catch ex As Exception
            CommonCode.FuncWebServiceErrorCheck(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Unlinks the field. The click and selection handlers are detached first, so clearing the
    ''' selection does not write back or prompt. The container removes the reference, and the error
    ''' icon and info icon are cleared. The full reset of the UI and the row runs only when the
    ''' sender is not a UCSPVDropDown. When the control passes itself as sender, Tag keeps the
    ''' reference afterwards.
    ''' </summary>
    Public Sub RemoveReference(ByVal sender As Object, ByVal e As EventArgs)
        Try
            CommonCode.objRENVIVAN.objSD.Cursor = Cursors.Default
            If Not Me.Tag Is Nothing Then
                Me.Focus()
                RemoveHandler objRefButton.Click, AddressOf RemoveReference
                RemoveHandler ObjComboBox.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged
                Dim objReference As PVPLibrary.RENVIVANReference = Me.Tag
                CommonCode.objRENVIVAN.RemoveReference(objReference)
                Me.Tag = objReference
                CommonCode.objRENVIVAN.ErrorProvider1.SetError(ObjComboBox, "")
                If Not objInfLabel Is Nothing Then objInfLabel.Visible = False
                If LCase(sender.GetType.Name) <> LCase("UCSPVDropDown") Then
                    sender.Image = imgPlus
                    RemoveHandler CType(sender, Label).Click, AddressOf RemoveReference
                    ObjComboBox.SelectedIndex = -1
                    ObjComboBox.SelectedText = ""
                    ' Restores the same enable rules the constructor applies to an unlinked field.
                    ' Under AmountFields, however, this test uses the reference's Amount data type
                    ' rather than the constructor's data type argument.
                    If CommonCode.objRENVIVAN.objEngagement.NeedsReference = PVPLibrary.Engagement.ReferenceSetting.AllFields Then
                        ObjComboBox.Enabled = False
                        ObjComboBox.TabStop = False
                        ObjComboBox.BackColor = Color.FromArgb(CType(165, Byte), CType(164, Byte), CType(157, Byte))
                        AddHandler objRefButton.Click, AddressOf AddReference
                    ElseIf CommonCode.objRENVIVAN.objEngagement.NeedsReference = PVPLibrary.Engagement.ReferenceSetting.AmountFields Then
                        If (Me.Tag.DataType = PVPLibrary.RENVIVANReference.DataTypeEnum.Amount) Then
                            ObjComboBox.Enabled = False
                            ObjComboBox.BackColor = Color.FromArgb(CType(165, Byte), CType(164, Byte), CType(157, Byte))
                            AddHandler objRefButton.Click, AddressOf AddReference
                        ElseIf (Me.Tag.DataType <> PVPLibrary.RENVIVANReference.DataTypeEnum.Amount) Then
                            ObjComboBox.Enabled = True
                            ObjComboBox.BackColor = System.Drawing.SystemColors.Window
                            AddHandler objRefButton.Click, AddressOf AddReference
                            ObjComboBox.SelectedIndex = -1
                        End If
                    ElseIf CommonCode.objRENVIVAN.objEngagement.NeedsReference = PVPLibrary.Engagement.ReferenceSetting.NoFields Then
                        ObjComboBox.Enabled = True
                        ObjComboBox.BackColor = System.Drawing.SystemColors.Window
                        ObjComboBox.SelectedIndex = -1
                        AddHandler objRefButton.Click, AddressOf AddReference
                    End If
                    ObjComboBox.ForeColor = Color.Black
                    If Me.Tag.DataType = 5 Then
                        objDropButton.Enabled = False
                    ElseIf Me.Tag.DataType = 6 Then
                        objDateButton.Enabled = False
                    End If
                    CommonCode.objRENVIVAN.objSD.Cursor = Cursors.Default
                    CommonCode.objRENVIVAN.AddTemplateField = Nothing

                    ' The row's control entry for this code is unlinked. The loop then checks
                    ' whether any control in the row still holds a reference. If none does, the
                    ' move button is disabled and the row number and checked state are reset.
                    If Not PanelRow Is Nothing Then
                        Dim cntrlProperty As UCSPVCollapsePanelNew.ControlProperties
                        cntrlProperty = PanelRow.GetRefOfControl(Me.Tag.FaxDwpCode)
                        If Not cntrlProperty Is Nothing Then
                            cntrlProperty.ObjCtrlRef = Nothing
                        End If
                        Dim TotalRefs As Boolean = False
                        For iCount As Integer = 0 To PanelRow.ObjArrCtrlPrp.Count - 1
                            If PanelRow.ObjArrCtrlPrp(iCount).ObjCtrlRef IsNot Nothing Then
                                TotalRefs = True
                                Exit For
                            End If
                        Next
                        If Not TotalRefs Then
                            'makes the move button unvisible when all the references are removed
                            PanelRow.ParentPanel.BtnMoveTo.Enabled = False
                            PanelRow.FaxRowNumber = 0
                            PanelRow.IsChecked = False
                        End If
                    End If
                    Me.Tag = Nothing
                End If
                ' The selection handler is reattached on both paths, including the one that skips
                ' the full reset.
                AddHandler ObjComboBox.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged
            End If
        Catch ex As Exception
            CommonCode.FuncWebServiceErrorCheck(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Records whether Shift is held, for use by ProcessTabKey. It is wired both to the user
    ''' control's KeyDown and to the combo's KeyUp.
    ''' </summary>
    Private Sub ObjComboBox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Shift = True Then
            BoolShiftKeyPressed = True
        Else
            BoolShiftKeyPressed = False
        End If
    End Sub
    ''' <summary>
    ''' Commits the value when the combo loses focus, as Validating does. Exceptions are ignored.
    ''' </summary>
    Private Sub ObjComboBox_LostFocus(ByVal sender As Object, ByVal e As EventArgs)
        Try
            PopulateValue(sender, e)
        Catch ex As Exception


        End Try

    End Sub

    ''' <summary>
    ''' Does nothing while the page is changing. For a linked reference that is not Supervised, it
    ''' passes control to UCSPVComboBox_GotFocus, which selects the reference on the page image.
    ''' </summary>
    Private Sub ObjComboBox_GotFocus(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If CommonCode.objRENVIVAN.blnPageChangeMode Then Exit Sub
            Dim objReference As PVPLibrary.RENVIVANReference
            objReference = CType(Me.Tag, PVPLibrary.RENVIVANReference)
            If Not objReference Is Nothing Then
                If objReference.Operation <> PVPLibrary.RENVIVANReference.OperationEnum.Supervised Then
                    UCSPVComboBox_GotFocus(sender, e)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Adds an empty row below this one. That happens when this is the last row recorded in
    ''' HtMaxRowNumber for ParentName, or when the panel's second child holds a single control. The
    ''' new row mirrors each text box, date, dropdown and check box of this row, with no reference,
    ''' placed at the template's PositionX, and the maximum row grows by one. The parent's Tag must
    ''' be a Panel whose own Tag is the collapse panel.
    ''' </summary>
    Public Sub AddNewLastRow()
        If IntCOuntAdded = 0 Then
            If Not IsNothing(ParentName) Then
                Dim pnl As Panel = Me.Parent.Tag
                Dim pnlColpsPnl As UCSPVCollapsePanel = pnl.Tag

                If CommonCode.HtMaxRowNumber(ParentName) = FaxRowNumber Or (pnlColpsPnl.Controls(1).Controls.Count = 1) Then
                    If Not IsNothing(pnlColpsPnl) Then
                        Dim pnlNew As Panel
                        Dim txtpnlnew As UCSPVTextBox
                        Dim txt As UCSPVTextBox
                        Dim ucsDdl As UCSPVDropDown
                        Dim ucsDdlpnlnew As UCSPVDropDown
                        Dim ChkBox As UCSPVCheckBox
                        Dim ChkBoxpnlnew As UCSPVCheckBox
                        pnlNew = pnlColpsPnl.AddPanelRow(FaxRowNumber + 1)
                        For iCnt As Integer = 0 To Me.Parent.Controls.Count - 1
                            If LCase(Me.Parent.Controls.Item(iCnt).GetType.ToString) = LCase("WELLETIX.UCSPVTextBox") Or LCase(Me.Parent.Controls.Item(iCnt).GetType.ToString) = LCase("WELLETIX.UCDTP") Then
                                txt = CType(Me.Parent.Controls.Item(iCnt), UCSPVTextBox)
                                ' Controls.Item(0) is the first child added, the inner field, so
                                ' the new control takes the inner width rather than the outer one.
                                txtpnlnew = New UCSPVTextBox(Nothing, txt.Controls.Item(0).Width, txt.Height, txt.BlnMulti, txt.DataType, Nothing)
                                txtpnlnew.Left = txt.objTemplateField.PositionX
                                txtpnlnew.objTemplateField = txt.objTemplateField
                                txtpnlnew.FaxRowNumber = FaxRowNumber + 1
                                txtpnlnew.ParentName = ParentName
                                CommonCode.HtMaxRowNumber(pnlColpsPnl.Name) = FaxRowNumber + 1
                                pnlColpsPnl.AddPanelRowRecord(txtpnlnew, txtpnlnew.Left, pnlNew)
                            End If
                            If LCase(Me.Parent.Controls.Item(iCnt).GetType.ToString) = LCase("WELLETIX.UCSPVDropDown") Then
                                ucsDdl = CType(Me.Parent.Controls.Item(iCnt), UCSPVDropDown)
                                ucsDdlpnlnew = New UCSPVDropDown(Nothing, ucsDdl.Controls.Item(0).Width, ucsDdl.Height, False, ucsDdl.objTemplateField.DataType, ucsDdl.objTemplateField)
                                ucsDdlpnlnew.Left = ucsDdl.objTemplateField.PositionX
                                ucsDdlpnlnew.objTemplateField = ucsDdl.objTemplateField
                                ucsDdlpnlnew.FaxRowNumber = FaxRowNumber + 1
                                ucsDdlpnlnew.ParentName = ParentName
                                CommonCode.HtMaxRowNumber(pnlColpsPnl.Name) = FaxRowNumber + 1
                                pnlColpsPnl.AddPanelRowRecord(ucsDdlpnlnew, ucsDdlpnlnew.Left, pnlNew)
                            End If
                            If LCase(Me.Parent.Controls.Item(iCnt).GetType.ToString) = LCase("WELLETIX.UCSPVCheckbox") Then
                                ChkBox = CType(Me.Parent.Controls.Item(iCnt), UCSPVCheckBox)
                                ChkBoxpnlnew = New UCSPVCheckBox(Nothing, ChkBox.Controls.Item(0).Width, CType(ChkBox.objTemplateField.DataType, Int32), ChkBox.objTemplateField)
                                ChkBoxpnlnew.Left = ChkBox.objTemplateField.PositionX
                                ChkBoxpnlnew.objTemplateField = ChkBox.objTemplateField
                                ChkBoxpnlnew.FaxRowNumber = FaxRowNumber + 1
                                ChkBoxpnlnew.ParentName = ParentName
                                CommonCode.HtMaxRowNumber(pnlColpsPnl.Name) = FaxRowNumber + 1
                                pnlColpsPnl.AddPanelRowRecord(ChkBoxpnlnew, ChkBoxpnlnew.Left, pnlNew)
                            End If
                        Next
                        IntCOuntAdded += 1

                    End If
                End If
            End If
        End If
        IntCOuntAdded = 0
    End Sub

    ''' <summary>
    ''' Acts only when the reference is not Supervised and both Left and Top are greater than 1,
    ''' meaning it has a position on the page. It then keeps the old value and asks the container to
    ''' select that reference on the image.
    ''' </summary>
    Private Sub UCSPVComboBox_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Me.GotFocus
        Try
            If CommonCode.objRENVIVAN.blnPageChangeMode Then Exit Sub
            If Not Me.Tag Is Nothing Then
                If Me.Tag.Operation <> PVPLibrary.RENVIVANReference.OperationEnum.Supervised And Me.Tag.Left > 1 And Me.Tag.Top > 1 Then
                    strPrevValue = Me.Tag.VerifiedValue
                    CommonCode.objRENVIVAN.SelectReferenceFromOutside(Me.Tag)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Enter either moves on with a Tab keystroke, during SP verification in an engagement marked
    ''' for it or opened from the service center, or else consumes the key. When it consumes the
    ''' key, it commits through ComboBox_SelectedIndexChanged and then starts the field timer, or
    ''' keeps focus if the override prompt was declined.
    ''' </summary>
    Private Sub DetectKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            BoolShiftKeyPressed = False
            If e.KeyCode = Keys.Enter Then
                If CommonCode.objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.SPVerification AndAlso (CommonCode.objRENVIVAN.objEngagement.InSPVerification = "Y" Or CommonCode.objRENVIVAN.FromServiceCenter = True) Then
                    SendKeys.Send("{TAB}")
                Else
                    e.Handled = True
                    If Not Me.Tag Is Nothing Then
                        CommonCode.objRENVIVAN.ObjSelRef = Me.Tag
                        Dim ev As New EventArgs
                        ComboBox_SelectedIndexChanged(sender, ev)
                        If blnOverride = True Then
                            CommonCode.objRENVIVAN.Timer_Field.Start()
                            blnOverride = True
                        Else
                            sender.focus()
                            blnOverride = True
                        End If
                    End If
                End If
            ElseIf e.Shift Then
                BoolShiftKeyPressed = True

            End If
            'Only in When reference is being created CreateReference() code should be getting executed. 
            'And reference should not be getting created when Shift + Tab is pressed.
            ' The Shift and Tab keys alone change no value, so they make no reference.
            If CommonCode.objRENVIVAN.objEngagement.NeedsReference = PVPLibrary.Engagement.ReferenceSetting.AmountFields Then
                If Not intDataType = 1 Then
                    If Me.Tag Is Nothing And e.KeyCode <> Keys.ShiftKey And e.KeyCode <> Keys.Tab Then
                        CreateReference()
                    End If
                End If
            ElseIf CommonCode.objRENVIVAN.objEngagement.NeedsReference = PVPLibrary.Engagement.ReferenceSetting.NoFields Then
                If Me.Tag Is Nothing And e.KeyCode <> Keys.ShiftKey And e.KeyCode <> Keys.Tab Then
                    CreateReference()
                End If
            End If

        Catch ex As Exception
            CommonCode.FuncWebServiceErrorCheck(ex)
        End Try
    End Sub

    Private Sub RefButton_LostFocus(ByVal sender As Object, ByVal e As EventArgs)
        Try
            sender.BorderStyle = BorderStyle.None
        Catch ex As Exception
            CommonCode.FuncWebServiceErrorCheck(ex)
        End Try
    End Sub
    Private Sub RefButton_MouseHover(ByVal sender As Object, ByVal e As EventArgs)
        Try
            sender.borderstyle = BorderStyle.FixedSingle
        Catch ex As Exception
            CommonCode.FuncWebServiceErrorCheck(ex)
        End Try

    End Sub
    Private Sub RefButton_MouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        Try
            sender.BorderStyle = BorderStyle.None
        Catch ex As Exception
            CommonCode.FuncWebServiceErrorCheck(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Takes over the Tab key. The container highlights the next field, or the previous one when
    ''' Shift was recorded. Returning True stops Windows Forms from moving focus itself. An unlinked
    ''' field therefore does not move at all. If an exception occurs, the function returns the
    ''' Boolean default, False.
    ''' </summary>
    Protected Overrides Function ProcessTabKey(ByVal forward As Boolean) As Boolean
        Try
            forward = False
            If BoolShiftKeyPressed = False Then
                If Not Me.Tag Is Nothing Then
                    CommonCode.objRENVIVAN.HighlightNextField(Me.Tag)
                End If
            Else
                If Not Me.Tag Is Nothing Then
                    CommonCode.objRENVIVAN.HighlightPreviousField(Me.Tag)
                End If
            End If
            Return True
        Catch
        End Try
    End Function

    'Moves the scroll to the next control to see the dropdown list value
    Private Sub ComboBox_MouseWheel(ByVal sender As Object, ByVal e As EventArgs)
        ' Sends the wheel to the user control's own handling and marks the event handled, so the
        ' combo does not change its selection. The cast relies on Windows Forms supplying
        ' HandledMouseEventArgs for the wheel event.
        Dim CBox As System.Windows.Forms.ComboBox = sender
        If CBox IsNot Nothing Then
            If CBox.Parent IsNot Nothing Then
                MyBase.OnMouseWheel(e)
                CType(e, HandledMouseEventArgs).Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works in one of two modes. With both a sender and event arguments, from Validating or
    ''' LostFocus, it writes the combo's value back to the reference. With Nothing for both, from
    ''' the constructor, it builds the list from the template's rules. Any error is written to the
    ''' error file.
    ''' </summary>
    Private Sub PopulateValue(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

        Dim strDipdownData() As String
        Dim strDropDownValue As String = ""
        Dim blnMatchProForma As Boolean = False
        'Changes have been made so that there could be no problem in the Calulation while Shifting.
        Try
            If sender IsNot Nothing And e IsNot Nothing Then
                If blnFromCode Then
                    ' A bound list with nothing selected keeps the previous strValue rather than
                    ' writing Nothing.
                    If Not ObjComboBox.SelectedValue Is Nothing Then strValue = ObjComboBox.SelectedValue
                Else
                    strValue = ObjComboBox.Text
                    'Populate EngFormfiledID if Value is matched with Proforma
                    If ProformaDataCollection IsNot Nothing Then
                        For iCnt As Integer = 0 To ProformaDataCollection.Count - 1
                            Try
                                If (ProformaDataCollection.Values(iCnt) = strValue) Then
                                    blnMatchProForma = True
                                    Exit For
                                End If
                            Catch ex As Exception
                            End Try
                        Next

                        If Not blnMatchProForma And Not Me.Tag Is Nothing Then
                            Me.Tag.EngFormFieldID = 0
                            If (IIf(Me.Tag.VerifiedValue = "", Me.Tag.Value, Me.Tag.VerifiedValue) <> strValue) Then
                                Me.Tag.FromOCR = 0
                                Me.Tag.DataEntryDone = 0
                            End If

                        End If
                    End If
                End If
                If Me.Tag Is Nothing Then Exit Sub
                Dim verifiedValue As String = CStr(Me.Tag.VerifiedValue)
                ' Data types 1, 2 and 3 are stored without thousands separators, so "1,234" is
                ' saved as "1234".
                If Me.Tag.DataType = 1 Or Me.Tag.DataType = 2 Or Me.Tag.DataType = 3 Then
                    Me.Tag.VerifiedValue = Replace(strValue, ",", "")
                Else
                    Me.Tag.VerifiedValue = strValue
                End If
                ' During SP verification a changed value is no longer a data-entry value, so its
                ' flag is cleared and the text turns black.
                If (verifiedValue <> Me.Tag.VerifiedValue) And (CommonCode.objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.SPVerification) Then 'reset the datentryDone flag if different value is populated in the field.
                    Me.Tag.DataEntryDone = 0
                    sender.ForeColor = Color.Black
                End If
                ' Unlike the selection handler, this marks the value verified and SystemUpdate
                ' even when it did not change, as long as the reference is neither Manual nor
                ' Supervised.
                If (Me.Tag.Operation <> PVPLibrary.RENVIVANReference.OperationEnum.Manual) And Me.Tag.Operation <> PVPLibrary.RENVIVANReference.OperationEnum.Supervised Then
                    Me.Tag.Verified = "Y"
                    sender.BackColor = System.Drawing.SystemColors.Window
                    Me.Tag.Operation = PVPLibrary.RENVIVANReference.OperationEnum.SystemUpdate
                End If

                If intOperation = 2 And Me.Tag.DataType = PVPLibrary.RENVIVANReference.DataTypeEnum.DropDown Then
                    If (Me.Tag.Operation <> PVPLibrary.RENVIVANReference.OperationEnum.Manual) Then
                        Me.Tag.Operation = PVPLibrary.RENVIVANReference.OperationEnum.SystemUpdate
                    End If
                End If
                ' A reference in a group-verification set passes its new value to the container,
                ' which applies it through that set.
                If Me.Tag.GVSetId > 0 Then
                    CommonCode.objRENVIVAN.ModifyRefValue_OnGVSetID(CType(Me.Tag.GVSetId, Integer), CType(Me.Tag.FaxFormFieldID, Integer), Me.Tag.VerifiedValue)

                End If
            Else
                ' The ten rules are checked in order, and the first one whose type equals RG_V
                ' supplies the list specification. Later matches are ignored.
                If CType(objTemplateField.RuleType1, Double) = PVPLibrary.RENVIVANTemplateField.RuleTypeEnum.RG_V Then
                    strDropDownValue = objTemplateField.Rule1
                ElseIf CType(objTemplateField.RuleType2, Double) = PVPLibrary.RENVIVANTemplateField.RuleTypeEnum.RG_V Then
                    strDropDownValue = objTemplateField.Rule2
                ElseIf CType(objTemplateField.RuleType3, Double) = PVPLibrary.RENVIVANTemplateField.RuleTypeEnum.RG_V Then
                    strDropDownValue = objTemplateField.Rule3
                ElseIf CType(objTemplateField.RuleType4, Double) = PVPLibrary.RENVIVANTemplateField.RuleTypeEnum.RG_V Then
                    strDropDownValue = objTemplateField.Rule4
                ElseIf CType(objTemplateField.RuleType5, Double) = PVPLibrary.RENVIVANTemplateField.RuleTypeEnum.RG_V Then
                    strDropDownValue = objTemplateField.Rule5
                ElseIf CType(objTemplateField.RuleType6, Double) = PVPLibrary.RENVIVANTemplateField.RuleTypeEnum.RG_V Then
                    strDropDownValue = objTemplateField.Rule6
                ElseIf CType(objTemplateField.RuleType7, Double) = PVPLibrary.RENVIVANTemplateField.RuleTypeEnum.RG_V Then
                    strDropDownValue = objTemplateField.Rule7
                ElseIf CType(objTemplateField.RuleType8, Double) = PVPLibrary.RENVIVANTemplateField.RuleTypeEnum.RG_V Then
                    strDropDownValue = objTemplateField.Rule8
                ElseIf CType(objTemplateField.RuleType9, Double) = PVPLibrary.RENVIVANTemplateField.RuleTypeEnum.RG_V Then
                    strDropDownValue = objTemplateField.Rule9
                ElseIf CType(objTemplateField.RuleType10, Double) = PVPLibrary.RENVIVANTemplateField.RuleTypeEnum.RG_V Then
                    strDropDownValue = objTemplateField.Rule10
                End If
                ' The two listed codes always use this fixed specification, whatever their rules
                ' say.
                If (LCase(objTemplateField.FaxDWPCode) = LCase("Fax.K65.064") Or LCase(objTemplateField.FaxDWPCode) = LCase("fax.k20.037")) Then
                    strDropDownValue = "[FFD.003]"
                End If
                If strDropDownValue <> "" Then
                    'call of Pop Drop_Down Value from to DropDown Object
                    Try
                        ' The specification is split on commas. A token in square brackets names a
                        ' lookup list, which is bound as a DataView and sets blnFromCode. A token
                        ' in angle brackets reads proforma entries. A token in double quotes is a
                        ' literal item. For example, the specification "Yes","No" yields the two
                        ' items Yes and No.
                        strDipdownData = Split(strDropDownValue, ",")
                        For i As Integer = 0 To strDipdownData.Length - 1
                            ' An empty token, such as two adjacent commas produce, makes Mid fail
                            ' on start position zero, because And evaluates both sides. The Try
                            ' then skips all remaining tokens.
                            If Mid(strDipdownData(i), 1, 1) = "[" And Mid(strDipdownData(i), strDipdownData(i).Length, 1) = "]" Then
                                Dim dv As New DataView, dvHide As New DataView, dtHide As New DataTable
                                blnFromCode = True
                                If Not IsNothing(CommonCode.objRENVIVAN.objDropDownList) Then
                                    dv = CommonCode.objRENVIVAN.objDropDownList.GetDDDataView(Mid(strDipdownData(i), 2, strDipdownData(i).Length - 2))
                                    ShowDropDown(dv)
                                End If
                            ElseIf Mid(strDipdownData(i), 1, 1) = "<" And Mid(strDipdownData(i), strDipdownData(i).Length, 1) = ">" Then 'Dropdown from Dirty Fields
                                ShowDropDownFromProforma(strDipdownData(i))
                            Else
                                If Mid(strDipdownData(i), 1, 1) = Chr(34) And Mid(strDipdownData(i), strDipdownData(i).Length, 1) = Chr(34) Then 'Normal String
                                    ShowDropDownFromString(strDipdownData(i))
                                End If
                            End If
                        Next
                    Catch ex As Exception
                    End Try
                Else
                    'Populating the dropdown from Edge page if value is not in the dropdown / empty dropdown
                    ShowDropDownFromProforma_ALL(objTemplateField.FaxDWPCode)
                End If
            End If
        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Binds the view, showing ParameterDisplayName and returning ParameterDetailValue as the
    ''' selected value. Each later bracketed token replaces the previous binding.
    ''' </summary>
    Public Sub ShowDropDown(ByVal argDV As DataView)
        Dim dv As New DataView
        Dim iCnt, intLen, maxLen As Integer
        maxLen = 0
        iCnt = 0
        intLen = 0

        dv = argDV
        ObjComboBox.DataSource = dv
        ObjComboBox.DisplayMember = dv.Table.Columns("ParameterDisplayName").ToString
        ObjComboBox.ValueMember = dv.Table.Columns("ParameterDetailValue").ToString
        For iCnt = 0 To dv.Count - 1
            intLen = Len(dv(iCnt).Item(2).ToString)
            If maxLen < intLen Then
                maxLen = intLen
            End If
            intLen = 0
        Next
        dv = Nothing
    End Sub
    ''' <summary>
    ''' Each comma-separated piece loses its first and last character, such as its quotes. Math.Max
    ''' keeps the length at zero or above, so a piece of one character adds an empty item.
    ''' </summary>
    Public Sub ShowDropDownFromString(ByVal strDD As String)
        Dim Arr As String(), i As Integer
        Arr = Split(strDD, ",")
        For i = 0 To Arr.Length - 1
            ObjComboBox.Items.Add(Mid(Arr(i), 2, Math.Max(Arr(i).Length - 2, 0)))
        Next
    End Sub
    ''' <summary>
    ''' Each token loses its first and last characters, the angle brackets, and the rest is compared
    ''' with each entry's FieldDWPCode. A token of 7 characters is compared using characters 2 to 6.
    ''' </summary>
    Public Sub ShowDropDownFromProforma(ByVal strDD As String)
        Dim Arr As String()
        Arr = Split(strDD, ",")
        Dim i, j As Integer
        For i = 0 To Arr.Length - 1
            ' Index 0 of arrRENVIVANProformadData is not read. Every entry whose code matches adds its
            ' value, so repeated values appear more than once.
            For j = 1 To UBound(CommonCode.objRENVIVAN.objEngagement.arrRENVIVANProformadData)
                If CommonCode.objRENVIVAN.objEngagement.arrRENVIVANProformadData(j).FieldDWPCode = Mid(Arr(i), 2, Math.Max(Arr(i).Length - 2, 0)) Then
                    ObjComboBox.Items.Add(CommonCode.objRENVIVAN.objEngagement.arrRENVIVANProformadData(j).Value)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Switches the control to the linked state: minus image, RemoveReference on click, and the
    ''' combo enabled and in tab order. Each handler is removed before it is added, so repeated
    ''' calls never subscribe twice. Data types 6, 9, 11 and 12 enable the date button, and type 5
    ''' enables the drop button. A Tag of Nothing raises an error, which is written to the error
    ''' file.
    ''' </summary>
    Public Sub ChangeAddRefButton()
        Try
            objRefButton.Image = imgMinus
            RemoveHandler objRefButton.Click, AddressOf AddReference
            AddHandler objRefButton.Click, AddressOf RemoveReference
            RemoveHandler ObjComboBox.GotFocus, AddressOf ObjComboBox_GotFocus
            AddHandler ObjComboBox.GotFocus, AddressOf ObjComboBox_GotFocus
            RemoveHandler ObjComboBox.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged
            AddHandler ObjComboBox.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged
            RemoveHandler ObjComboBox.KeyDown, AddressOf DetectKeyPress
            AddHandler ObjComboBox.KeyDown, AddressOf DetectKeyPress
            ObjComboBox.Enabled = True
            ObjComboBox.TabStop = True
            ObjComboBox.BackColor = System.Drawing.SystemColors.Window
            Select Case Me.Tag.DataType
                Case 6, 9, 11, 12
                    objDateButton.Enabled = True
                Case 5
                    objDropButton.Enabled = True
            End Select
        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' With blnRemoveUncertain set, only the background changes. A verified value with uncertain
    ''' characters returns to normal, an unverified one gets the uncertain highlight, and a
    ''' supervised one returns to the window colour. Otherwise the method focuses the field, scrolls
    ''' the picture box to it, and opens the list while marking mode is active. GotFocus is detached
    ''' meanwhile, so focusing does not select the reference on the image.
    ''' </summary>
    Public Sub HighlightReference(Optional ByVal blnRemoveUncertain As Boolean = False)
        If Me.Tag Is Nothing Then
            Exit Sub
        End If
        If blnRemoveUncertain Then
            If Me.Tag.Verified = "Y" And Me.Tag.Uncertainchar > 0 Then
                ObjComboBox.BackColor = System.Drawing.SystemColors.Window
                Exit Sub
            End If
            If (Me.Tag.Verified = "N" And Me.Tag.Uncertainchar > 0) Then ' highlight only non-verified fields.
                ObjComboBox.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(239, Byte), CType(155, Byte))
            ElseIf (Me.Tag.Verified = "S") Then
                ObjComboBox.BackColor = System.Drawing.SystemColors.Window
            End If
            Exit Sub
        End If
        If Me.Tag.Verified = "S" Then
            ObjComboBox.ForeColor = Color.LightGreen
            ObjComboBox.BackColor = System.Drawing.SystemColors.Window
        End If
        RemoveHandler ObjComboBox.GotFocus, AddressOf ObjComboBox_GotFocus
        Me.Focus()
        CommonCode.objRENVIVAN.objIF.Focus()
        If Not Me.Parent Is Nothing Then
            If Not Me.Parent.Parent Is Nothing Then

                If Not Me.Parent.Parent.Parent Is Nothing Then
                    ' The scroll target is chosen by nesting: the collapse panel's Top, the panel
                    ' row's parent panel, or this control's own Top, always 100 px above the item.
                    If LCase(Me.Parent.Parent.Parent.GetType.Name) = LCase("ucspvcollapsepanelnew") Then

                        ' Reading AutoScrollPosition returns negative offsets, while setting it
                        ' takes positive ones, so subtracting Y adds the current scroll. For
                        ' example, a Top of 400 with Y at -250 sets the position to 400 - 100 +
                        ' 250 = 550.
                        CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition = New Point(Me.Left, IIf((Me.Parent.Parent.Parent.Top - 100) - CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y = 0, 0, (Me.Parent.Parent.Parent.Top - 100) - CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y))

                    ElseIf Not Me.Parent.Tag Is Nothing Then
                        CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition = New Point(CType(Me.Parent.Tag, UCSPVCollapsePanelNew.PanelFaxRow).ParentPanel.Left, IIf((CType(Me.Parent.Tag, UCSPVCollapsePanelNew.PanelFaxRow).ParentPanel.Top - 100) - CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y = 0, 0, (CType(Me.Parent.Tag, UCSPVCollapsePanelNew.PanelFaxRow).ParentPanel.Top - 100) - CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y))
                    Else
                        CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition = New Point(Me.Left, IIf((Me.Top - 100) - CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y = 0, 0, (Me.Top - 100) - CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y))
                    End If

                Else
                    CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition = New Point(Me.Left, IIf((Me.Top - 100) - CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y = 0, 0, (Me.Top - 100) - CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y))
                End If

            Else


                If Not Me.Parent.Tag Is Nothing Then
                    CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition = New Point(CType(Me.Parent.Tag, UCSPVCollapsePanelNew.PanelFaxRow).ParentPanel.Left, IIf(CType(Me.Parent.Tag, UCSPVCollapsePanelNew.PanelFaxRow).ParentPanel.Top - CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y = 0, 0, CType(Me.Parent.Tag, UCSPVCollapsePanelNew.PanelFaxRow).ParentPanel.Top - CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y))
                    ' The parent panel is also scrolled to its own Top plus 50.
                    CType(Me.Parent.Tag, UCSPVCollapsePanelNew.PanelFaxRow).ParentPanel.AutoScrollPosition = New Point(CType(Me.Parent.Tag, UCSPVCollapsePanelNew.PanelFaxRow).ParentPanel.Left, CType(Me.Parent.Tag, UCSPVCollapsePanelNew.PanelFaxRow).ParentPanel.Top + 50)
                Else
                    CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition = New Point(Me.Parent.Left, IIf((Me.Parent.Top - 100) - CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y = 0, 0, (Me.Parent.Top - 100) - CommonCode.objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y))
                End If
            End If
        End If
        If Not CommonCode.objRENVIVAN.AddTemplateField Is Nothing Then
            ObjComboBox.DroppedDown = True
        End If

        AddHandler ObjComboBox.GotFocus, AddressOf ObjComboBox_GotFocus
    End Sub
    ''' <summary>
    ''' Creates and registers a new reference for a field that has none. Single-instance fields take
    ''' the template's GroupInstance as their group. Multi-instance fields take the panel row's
    ''' number, or its maximum row when the row is 0, falling back to GroupInstance when there is no
    ''' row. The reference starts as verified and Manual, with the combo's selected value, and the
    ''' button switches to remove.
    ''' </summary>
    Private Sub CreateReference()
        Dim objReference As PVPLibrary.RENVIVANReference = Me.Tag
        Dim strOperation As String
        Dim intGroup As Integer
        Dim strDisplaySeq As String
        If objTemplateField.FaxFieldInstance = "S" Then
            intGroup = objTemplateField.GroupInstance
        Else
            If Not PanelRow Is Nothing Then
                intGroup = IIf(PanelRow.FaxRowNumber = 0, PanelRow.MaxFaxRowNumber, PanelRow.FaxRowNumber)
            Else
                intGroup = IIf(objTemplateField.FaxFieldInstance = "S", 0, objTemplateField.GroupInstance)
            End If
        End If

        ' The display sequence puts the group number, left-padded with spaces to 12 characters,
        ' between the two template sequences. Group 3 becomes eleven spaces followed by 3.
        strDisplaySeq = objTemplateField.DisplaySequence1 & intGroup.ToString.PadLeft(12, " "c) & objTemplateField.DisplaySequence2
        ' SP verification gives operation "P" and referencing gives "R". Any other operation type
        ' leaves strOperation as Nothing.
        If CommonCode.objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.SPVerification Then
            strOperation = "P"
        ElseIf CommonCode.objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.Referencing Then
            strOperation = "R"
        End If
        Dim blnNoRule As Integer = PVPLibrary.RENVIVANReference.ReferenceTypeEnum.NoRule
        objReference = New PVPLibrary.RENVIVANReference(PVPLibrary.RENVIVANReference.MaxReferenceID, CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).ID, 0, 1, 1, 1, 1, "", "", objTemplateField.GroupInstance, objTemplateField.FaxFormID, objTemplateField.FaxFormFieldID, 0, "N", "", "N", objTemplateField.DataType, "N", objTemplateField.GroupVerification, strOperation, objTemplateField.FaxDWPCode, 0, strDisplaySeq, _
                      CStr(objTemplateField.RuleType1), objTemplateField.Rule1, objTemplateField.RuleTip1, CStr(objTemplateField.RuleType2), objTemplateField.Rule2, objTemplateField.RuleTip2, CStr(objTemplateField.RuleType3), objTemplateField.Rule3, objTemplateField.RuleTip3, CStr(objTemplateField.RuleType4), objTemplateField.Rule4, objTemplateField.RuleTip4, _
                     CStr(objTemplateField.RuleType5), objTemplateField.Rule5, objTemplateField.RuleTip5, CStr(objTemplateField.RuleType6), objTemplateField.Rule6, objTemplateField.RuleTip6, CStr(objTemplateField.RuleType7), objTemplateField.Rule7, objTemplateField.RuleTip7, CStr(objTemplateField.RuleType8), objTemplateField.Rule8, objTemplateField.RuleTip8, _
                     CStr(objTemplateField.RuleType9), objTemplateField.Rule9, objTemplateField.RuleTip9, CStr(objTemplateField.RuleType10), objTemplateField.Rule10, objTemplateField.RuleTip10, "", 0, objTemplateField.PSIdentifier, objTemplateField.LengthBeforeDecimal, objTemplateField.LengthAfterDecimal, objTemplateField.MaxLength, objTemplateField.AcceptVarious, blnNoRule, "")
        objReference.FaxFieldInstance = objTemplateField.FaxFieldInstance
        objReference.Verified = "Y"
        objReference.FaxRowNumber = CType(intGroup, String)
        objReference.VerifiedValue = ObjComboBox.SelectedValue
        objReference.Operation = PVPLibrary.RENVIVANReference.OperationEnum.Manual
        CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).AddRENVIVANReference(objReference)
        ' A row number set on this control replaces the group number, and 0 becomes 1. The display
        ' sequence is then rebuilt below so that it uses the final row number.
        If FaxRowNumber >= 0 And (Not IsNothing(ParentName)) Then
            If FaxRowNumber = 0 Then FaxRowNumber = 1
            objReference.FaxRowNumber = FaxRowNumber
        End If
        strDisplaySeq = objTemplateField.DisplaySequence1 & objReference.FaxRowNumber.ToString.PadLeft(12, " "c) & objTemplateField.DisplaySequence2
        objReference.DisplaySequence = strDisplaySeq
        Me.Tag = objReference
        objRefButton.Image = imgMinus
        RemoveHandler objRefButton.Click, AddressOf AddReference
        AddHandler objRefButton.Click, AddressOf RemoveReference
        Call AddDefaultRow(intGroup, objReference)
        objReference = Nothing
    End Sub

    ''' <summary>
    ''' When the new reference sits on the panel's last row, the whole panel is rebuilt: row numbers
    ''' are reassigned, rows numbered 0 are removed, the page count is recalculated, and rows are
    ''' repopulated and collapsed. With more than three rows, the new reference's control is found
    ''' by ID and highlighted. On any other row, only that row's control entry is linked to the
    ''' reference.
    ''' </summary>
    Private Sub AddDefaultRow(ByVal intFaxRowNumber As Integer, ByVal ObjRef As PVPLibrary.RENVIVANReference)


        If Not PanelRow Is Nothing Then
            If intFaxRowNumber = PanelRow.ParentPanel.MaxFaxRowNumber Then
                CommonCode.objRENVIVAN.ObjSelDropDown = Me
                CommonCode.objRENVIVAN.ObjSelDropDown.Tag = ObjRef
                CommonCode.objRENVIVAN.ObjSelDropDown.ObjRef = ObjRef
                CommonCode.objRENVIVAN.ObjSelDropDown.FaxDwpCode = ObjRef.FaxDWPCode
                CommonCode.objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.SetRowNumberToAllField(0, ObjRef)
                ' Remove drops only the first match, so the loop repeats until every 0 entry is
                ' gone.
                While CommonCode.objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.ObjFaxRowArr.Contains(0)
                    CommonCode.objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.ObjFaxRowArr.Remove(0)
                End While
                ' Ten rows make up a page, and the page number is the whole part of (count - 1) /
                ' 10 + 1. For example, 25 rows give 3.4, which becomes page 3, and 11 rows give 2.
                ' The invariant culture guarantees "." is the separator that gets cut.
                Dim dbNoOfPages As Double = ((CommonCode.objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.ObjFaxRowArr.Count - 1) / 10) + 1
                Dim strNoOfPages As String = dbNoOfPages.ToString(System.Globalization.CultureInfo.InvariantCulture)
                If strNoOfPages.Contains(".") Then
                    CommonCode.objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.IntSelectedPageNo = CInt(strNoOfPages.Remove(strNoOfPages.IndexOf("."), strNoOfPages.Length - strNoOfPages.IndexOf(".")))
                Else
                    CommonCode.objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.IntSelectedPageNo = CInt(strNoOfPages)
                End If
                CommonCode.objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.AddRemovePageNoLabel()
                CommonCode.objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.PopulateRowPanel(CommonCode.objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel, True)
                CommonCode.objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.CollapseAll(False, False)
                If CommonCode.objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.ObjFaxRowArr.Count > 3 Then
                    CommonCode.objRENVIVAN.ObjSelDropDown = CommonCode.objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.GetControl(ObjRef.ID)
                    CommonCode.objRENVIVAN.ObjSelDropDown.HighlightReference()
                End If
                CommonCode.objRENVIVAN.ObjSelDropDown = Nothing
            Else
                If Not PanelRow Is Nothing Then
                    Dim cntrlProperty As UCSPVCollapsePanelNew.ControlProperties
                    cntrlProperty = PanelRow.GetRefOfControl(ObjRef.FaxDWPCode)
                    If Not cntrlProperty Is Nothing Then
                        cntrlProperty.ObjCtrlRef = ObjRef
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The method fills the list with the proforma values that share this code, in two stages. It
    ''' first looks for values tied to the current page's value from table 1, and if none are found
    ''' it uses the values with no tax activity code. It clears the recorded values but not existing
    ''' list items, and finally shows the stored verified value as text.
    ''' </summary>
    Public Sub ShowDropDownFromProforma_ALL(ByVal strDD As String)
        Dim arrDr As DataRow()

        Try
            ProformaDataCollection.Clear()
            Dim sValue1 As String = ""
            Dim sValue2 As String = ""
            Dim mFound As Boolean = False
            Dim graphics1 As Graphics = ObjComboBox.CreateGraphics
            Dim maxWidth As Double = 0
            Dim newWidth As Double
            If CommonCode.DSAllProforma Is Nothing Then Exit Sub
            ' Single quotes are doubled, so a code containing a quote does not break the Select
            ' filter string.
            arrDr = CommonCode.DSAllProforma.Tables(0).Select("FaxDWPCode ='" & Replace(strDD, "'", "''") & "'")
            ''This Part is for Dropdown List is from single page 

            If Not CommonCode.DSAllProforma.Tables(1) Is Nothing Then
                For i As Integer = 0 To CommonCode.DSAllProforma.Tables(1).Rows.Count - 1
                    ' The loop does not stop, so the last table 1 row for the current page
                    ' supplies sValue1.
                    If CommonCode.DSAllProforma.Tables(1).Rows(i).Item("EngagementPageID") = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).ID Then
                        sValue1 = CommonCode.DSAllProforma.Tables(1).Rows(i).Item("FieldValue")
                    End If
                Next
            End If
            If Not CommonCode.DSAllProforma.Tables(2) Is Nothing And sValue1.Length > 0 Then
                For i As Integer = 0 To CommonCode.DSAllProforma.Tables(2).Rows.Count - 1
                    For j As Integer = 0 To arrDr.Length - 1
                        If arrDr(j).Item("FieldValue").ToString.Length > 0 Then
                            ' A row is added when its tax activity code is set and equals the
                            ' table 2 row's TaxDWPCode, its EngagementFormID matches, and that
                            ' table 2 row's FieldValue equals sValue1.
                            If (IIf(IsDBNull(arrDr(j).Item("TaxActivityCode")), "", arrDr(j).Item("TaxActivityCode")) <> "") And (IIf(IsDBNull(arrDr(j).Item("TaxActivityCode")), "", arrDr(j).Item("TaxActivityCode")) = CommonCode.DSAllProforma.Tables(2).Rows(i).Item("TaxDWPCode")) And (IIf(IsDBNull(arrDr(j).Item("EngagementFormID")), "", arrDr(j).Item("EngagementFormID")) = CommonCode.DSAllProforma.Tables(2).Rows(i).Item("EngagementFormID")) And (CommonCode.DSAllProforma.Tables(2).Rows(i).Item("FieldValue") = sValue1 And sValue1.Length > 0) Then
                                ObjComboBox.Items.Add(arrDr(j).Item("FieldValue"))

                                Try
                                    ' The item has already been added to the list at this point. A
                                    ' repeated EngagementFormFieldID makes this Add throw, so that
                                    ' value is shown in the list but is neither recorded nor
                                    ' counted as found.
                                    ProformaDataCollection.Add(arrDr(j).Item("EngagementformfieldID"), arrDr(j).Item("FieldValue"))
                                    mFound = True
                                    newWidth = graphics1.MeasureString(arrDr(j).Item("FieldValue"), ObjComboBox.Font).Width
                                    If (newWidth > maxWidth) Then
                                        maxWidth = newWidth
                                    End If
                                Catch ex As Exception
                                End Try
                            End If
                        End If
                    Next
                Next
                graphics1.Dispose()
                graphics1 = Nothing
                If maxWidth > 0 Then
                    ObjComboBox.DropDownWidth = CInt(maxWidth)
                End If
            End If

            '' End of Part 1 
            If mFound = False Then
                ' The first stage disposes the graphics object when it runs, so a new one is
                ' created for this stage.
                If graphics1 Is Nothing Then graphics1 = ObjComboBox.CreateGraphics
                For i As Integer = 0 To arrDr.Length - 1
                    If arrDr(i).Item("FieldValue").ToString.Length > 0 Then
                        If IIf(IsDBNull(arrDr(i).Item("TaxActivityCode")), "", arrDr(i).Item("TaxActivityCode")) = "" Then
                            ObjComboBox.Items.Add(arrDr(i).Item("FieldValue"))
                            Try
                                ProformaDataCollection.Add(arrDr(i).Item("EngagementformfieldID"), arrDr(i).Item("FieldValue"))
                                newWidth = graphics1.MeasureString(arrDr(i).Item("FieldValue"), ObjComboBox.Font).Width
                                If (newWidth > maxWidth) Then
                                    maxWidth = newWidth
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    End If
                Next
                graphics1.Dispose()
                graphics1 = Nothing
                If maxWidth > 0 Then
                    ObjComboBox.DropDownWidth = CInt(maxWidth)
                End If
            End If
        Catch ex As Exception
        End Try
        ' The text is set from the reference even after an exception, because this sits outside
        ' the Try.
        If Not Me.Tag Is Nothing Then
            ObjComboBox.Text = Me.Tag.VerifiedValue
        End If
    End Sub

    ''' <summary>
    ''' Draws items owner-drawn. Negative indexes, which occur for the edit area, draw nothing. The
    ''' four listed plain states use blue text. Any other state, for example a selected item, uses
    ''' white to stand out against the highlighted background.
    ''' </summary>
    Private Sub ComboBox_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)

        Try
            If (e.Index >= 0) Then

                e.DrawBackground()

                Dim rect1, rect2, rect3 As Rectangle
                Dim color1 As Color = Color.Blue
                Dim newRect As New Rectangle(2, CType(e.Bounds, Rectangle).Top + 2, CType(e.Bounds, Rectangle).Height, CType(e.Bounds, Rectangle).Height - 5)
                Dim myBrush As Brush = Brushes.Blue
                If (e.State = (DrawItemState.NoAccelerator Or DrawItemState.NoFocusRect)) Then
                    myBrush = Brushes.Blue
                ElseIf (e.State = DrawItemState.None) Then
                    myBrush = Brushes.Blue
                ElseIf (e.State = DrawItemState.NoFocusRect) Then
                    myBrush = Brushes.Blue
                ElseIf (e.State = DrawItemState.NoAccelerator) Then
                    myBrush = Brushes.Blue
                Else
                    myBrush = Brushes.White
                End If
                ' GetItemText gives a bound lookup row's display column, and a plain item's text.
                Dim CurrentItem As String = CType(sender, ComboBox).GetItemText(CType(sender, ComboBox).Items(e.Index))
                e.Graphics.DrawString(CurrentItem, e.Font, myBrush, e.Bounds, StringFormat.GenericDefault)
            End If
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Selects the item whose text matches exactly when focus leaves the control.
    ''' </summary>
    Private Sub ObjComboBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        AutoCompleteCombo_Leave(ObjComboBox)
    End Sub

    ''' <summary>
    ''' Wired to both the user control's and the combo's KeyPress. Typing closes the open list,
    ''' leaving the suggestion dropdown in its place.
    ''' </summary>
    Private Sub ObjComboBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ObjComboBox.DroppedDown = False
    End Sub

    Private Sub AutoCompleteCombo_Leave(ByVal cbo As System.Windows.Forms.ComboBox)

        'perform a value lookup based on
        ' the current value of the combobox text
        Dim idx As Integer = cbo.FindStringExact(cbo.Text)
        'if there's not a match or there aren't any items, exit
        If (idx < 0 And cbo.Items.Count > 0) Then
            Exit Sub
            'if there is a match, set the selected index
        Else
            cbo.SelectedIndex = idx
        End If
    End Sub
    ''' <summary>
    ''' The code set by the control-swapping routines. It is kept apart from the FaxDwpCode of the
    ''' reference in Tag.
    ''' </summary>
    Public Property FaxDwpCode() As String
        Get
            Return strFaxDwpCode
        End Get
        Set(ByVal value As String)
            strFaxDwpCode = value
        End Set
    End Property

End Class
