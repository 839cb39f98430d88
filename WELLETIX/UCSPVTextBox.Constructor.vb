' Builds the field editor for one reference value: an inner TextBox plus a reference button and,
' for some data types, a drop-down or date label and an information label. The value and colour
' come from the RENVIVANReference passed in. The data type then picks the alignment, length limit,
' baseline strValue and the Validating handlers. Flags on the reference, the engagement and the
' page then lock, hide or widen parts of the control. blnPopulate stays True for the whole run and
' is cleared only on the last line.
Imports PVPLibrary
Imports System.Drawing.Text

Partial Public Class UCSPVTextBox
    Inherits System.Windows.Forms.UserControl

#Region "Public Constructor"
    Public Sub New(ByVal objRef As PVPLibrary.RENVIVANReference, ByVal intWidth As Integer, ByVal intHeight As Integer, ByVal blnIsMultiLine As Boolean, ByVal intDataType As Integer, Optional ByVal objTemplateRef As RENVIVANTemplateField = Nothing)
        ' The parameterless constructor has to run first, because objRefButton, imgPlus, imgMinus
        ' and ToolTip1 are used below but never created here.
        Me.New()
        blnPopulate = True
        BlnMulti = blnIsMultiLine
        DataType = intDataType
        Dim strDisplayValue As String = ""
        ' Tag and ObjRef hold the same reference, so a later test of Me.Tag for Nothing is the
        ' same as testing objRef. Me.Tag.Operation is late-bound through Object.
        Me.Tag = objRef
        Me.ObjRef = objRef
        ObjTextBox = New TextBox
        ObjTextBox.AutoSize = False
        ObjTextBox.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        ObjTextBox.BorderStyle = BorderStyle.Fixed3D
        ObjTextBox.Width = intWidth
        ObjTextBox.Height = intHeight
        ObjTextBox.Multiline = False
        objRefButton.Image = imgPlus
        objRefButton.Width = 16
        objRefButton.Height = 17
        objRefButton.Top = ObjTextBox.Top + 2
        objRefButton.Left = ObjTextBox.Right + 5
        ' Default width is the text box plus room for the reference button. The drop-down, date,
        ' information and diagnostic branches below recompute or add to it.
        Me.Width = ObjTextBox.Width + 20
        Me.Controls.Add(ObjTextBox)
        If Not objRef Is Nothing Then
            strDisplayValue = objRef.VerifiedValue
            ' Both sides are always evaluated because And does not short-circuit. A reference
            ' counts as linked only when Left and Right are both positive; it then gets the minus
            ' image and RemoveReference. Otherwise it gets the plus image and AddReference. When
            ' objRef is Nothing, the click handler is wired later in the NeedsReference block.
            If objRef.Left > 0 And objRef.Right > 0 Then
                objRefButton.Image = imgMinus
                AddHandler objRefButton.Click, AddressOf RemoveReference
            Else
                objRefButton.Image = imgPlus
                AddHandler objRefButton.Click, AddressOf AddReference
            End If

            ' The colour order is DataEntryDone first, then EngFormFieldID, then FromOCR. A value
            ' with several of these flags shows only the first colour. With none set, the default
            ' colour is kept.
            If objRef.DataEntryDone > 0 Then
                ObjTextBox.ForeColor = Color.Red
            ElseIf objRef.EngFormFieldID > 0 Then
                ObjTextBox.ForeColor = Color.Blue
            ElseIf objRef.FromOCR > 0 Then
                ObjTextBox.ForeColor = Color.Green
            End If

            ' A type code of 0 means "use the reference's own type". For example, a caller passing
            ' 0 for a reference whose DataType is Percent falls into the Percent branch below.
            ' With no reference, 0 stays 0.
            If intDataType = 0 Then
                intDataType = objRef.DataType
                DataType = intDataType
            End If
            ' Reading Me.Handle creates the window handle if it doesn't exist yet, so the
            ' reference can reach this control. The handle is assigned again at the end of the
            ' constructor.
            objRef.AssociatedControlHandle = Me.Handle
        End If
        ObjTextBox.Text = strDisplayValue
        Select Case intDataType
            Case RENVIVANReference.DataTypeEnum.IntegerType, RENVIVANReference.DataTypeEnum.Amount
                If Not objRef Is Nothing Then
                    ' IsNumeric is False for an empty string as well as for text such as "abc". In
                    ' both cases the stored VerifiedValue is cleared and Operation is set to 3
                    ' unless it is already 2. The box still shows the original text, because
                    ' strDisplayValue itself is not changed.
                    If Not IsNumeric(strDisplayValue) Then 'Set Changed Status
                        objRef.VerifiedValue = ""
                        If Not Me.Tag Is Nothing Then
                            If Me.Tag.Operation <> 2 Then
                                Me.Tag.Operation = 3
                            End If
                        End If
                    End If
                End If

                ' Only type code 1 is passed through CommonCode.FormatAmt for display. The other
                ' type in this case shows the text unchanged.
                If intDataType = 1 Then
                    ObjTextBox.Text = CommonCode.FormatAmt(strDisplayValue) 'Format mask as amount
                Else
                    ObjTextBox.Text = strDisplayValue
                End If
                ObjTextBox.TextAlign = HorizontalAlignment.Right

                ' strValue keeps the starting value in the same form the box shows it: raw for the
                ' integer type, FormatAmt-formatted for the other. For the integer type, MaxLength
                ' is set only when Tag is present, which mirrors the objRef test.
                If intDataType = RENVIVANReference.DataTypeEnum.IntegerType Then 'No Amount Validation performed
                    If Not Me.Tag Is Nothing Then
                        ObjTextBox.MaxLength = 14
                    End If
                    strValue = strDisplayValue
                    AddHandler ObjTextBox.Validating, AddressOf DoIntegerValidation
                Else
                    ObjTextBox.MaxLength = 14
                    strValue = CommonCode.FormatAmt(strDisplayValue)
                    AddHandler ObjTextBox.Validating, AddressOf DoAmountValidation  'Amount Validation
                End If
                ' Validating handlers run in the order they were added. So in every branch the
                ' type-specific check runs before PopulateValue writes the value back.
                AddHandler ObjTextBox.Validating, AddressOf PopulateValue 'Sets Value in PVPage
            Case RENVIVANReference.DataTypeEnum.Percent 'Percentage
                If Not objRef Is Nothing Then
                    ' Same reset as in the numeric branch: a non-numeric or empty percentage
                    ' clears VerifiedValue and marks Operation 3 unless it is 2.
                    If Not IsNumeric(strDisplayValue) Then 'Set Changed Status
                        objRef.VerifiedValue = ""
                        If Not Me.Tag Is Nothing Then
                            If Me.Tag.Operation <> 2 Then
                                Me.Tag.Operation = 3
                            End If
                        End If
                    End If
                End If
                ObjTextBox.Text = strDisplayValue
                ObjTextBox.TextAlign = HorizontalAlignment.Right

                ' The six-character limit bounds what can be typed. The percent rules themselves
                ' live in DoPercentValidation.
                ObjTextBox.MaxLength = 6
                strValue = strDisplayValue
                AddHandler ObjTextBox.Validating, AddressOf DoPercentValidation
                AddHandler ObjTextBox.Validating, AddressOf PopulateValue 'Sets Value in PVPage
            Case RENVIVANReference.DataTypeEnum.AorP 'AmountPercentage (new type added for Tax Exempted Interest)
                If Not objRef Is Nothing Then
                    If Not IsNumeric(strDisplayValue) Then 'Set Changed Status
                        objRef.VerifiedValue = ""
                        If Not Me.Tag Is Nothing Then
                            If Me.Tag.Operation <> 2 Then
                                Me.Tag.Operation = 3
                            End If
                        End If
                    End If
                End If

                strValue = strDisplayValue
                ObjTextBox.TextAlign = HorizontalAlignment.Right
                ObjTextBox.MaxLength = 14
                AddHandler ObjTextBox.Validating, AddressOf DoAmtPrcntValidation
                ' AndAlso guards HasReference against a missing template. Only templates with
                ' HasReference "N" get the extra Validating check, placed between
                ' DoAmtPrcntValidation and PopulateValue, plus a TextChanged handler that runs on
                ' every keystroke.
                If Not objTemplateRef Is Nothing AndAlso objTemplateRef.HasReference = "N" Then
                    AddHandler ObjTextBox.Validating, AddressOf DoTaxExemptAmountValidation
                    AddHandler ObjTextBox.TextChanged, AddressOf DoMuniBondAmountValidtionforTextChange
                End If
                AddHandler ObjTextBox.Validating, AddressOf PopulateValue 'Sets Value in PVPage
            Case RENVIVANReference.DataTypeEnum.Description
                If Not objRef Is Nothing Then
                    ObjTextBox.Text = strDisplayValue
                    ObjTextBox.TextAlign = HorizontalAlignment.Left
                    strValue = Trim(strDisplayValue)
                End If
                AddHandler ObjTextBox.Validating, AddressOf DoMuniBondCalculation
                AddHandler ObjTextBox.Validating, AddressOf PopulateValue 'Sets Value in PVPage
                ' The length limit depends on the shared tax-software setting: 80 characters when
                ' intTaxsoftwareID is 1, 200 for any other value.
                If CommonCode.intTaxsoftwareID = 1 Then
                    ObjTextBox.MaxLength = 80   'Name
                Else
                    ObjTextBox.MaxLength = 200  'Name
                End If
                ' Clearing the selection leaves the caret at the start with nothing highlighted,
                ' so the first keystroke does not overwrite a long description.
                ObjTextBox.SelectionStart = 0
                ObjTextBox.SelectionLength = 0
            Case RENVIVANReference.DataTypeEnum.DropDown
                ' strPopButton records which pop-up button this control owns: "DR" here and "DT"
                ' for the date branches.
                strPopButton = "DR"
                ObjTextBox.Text = strDisplayValue
                strValue = strDisplayValue
                objDropButton = New Label
                objDropButton.Width = 16
                objDropButton.Height = 17
                ' The label serves as a clickable button. Its image is read from an embedded
                ' resource of this assembly by its full manifest name, so renaming the resource or
                ' namespace breaks this line.
                objDropButton.Image = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("WELLETIX.DropDown.jpg"))
                objDropButton.ImageAlign = ContentAlignment.MiddleCenter
                objDropButton.Top = ObjTextBox.Top
                objDropButton.Left = ObjTextBox.Right + 5
                objRefButton.Top = objDropButton.Top
                objRefButton.Left = objDropButton.Right + 3

                AddHandler ObjTextBox.Validating, AddressOf MyDoDropDownValidation
                AddHandler ObjTextBox.Validating, AddressOf PopulateValue 'Sets Value in PVPage
                AddHandler objDropButton.Click, AddressOf DropButton_Click
                AddHandler objDropButton.LostFocus, AddressOf DropButton_LostFocus
                AddHandler objDropButton.MouseHover, AddressOf DropButton_MouseHover
                AddHandler objDropButton.MouseLeave, AddressOf DropButton_MouseLeave

                ' Layout is box, 5 px gap, drop label, 3 px gap, reference button. For a 200 px
                ' box the width is 200 + 16 + 16 + 10 = 242.
                Me.Width = ObjTextBox.Width + objDropButton.Width + objRefButton.Width + 10
                Me.Controls.Add(objDropButton)
                ' Without a reference, the drop label starts disabled. The NeedsReference block
                ' can enable it again when the box is empty.
                If objRef Is Nothing Then
                    objDropButton.Enabled = False
                End If
            Case RENVIVANReference.DataTypeEnum.DateType
                strPopButton = "DT"
                ' The date branch reuses the drop-down pattern, but with a 20 px label placed 3 px
                ' after the box.
                ObjTextBox.MaxLength = 11

                ObjTextBox.Text = strDisplayValue
                strValue = strDisplayValue
                objDateButton = New Label
                objDateButton.Width = 20
                objDateButton.Height = 17
                objDateButton.Image = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("WELLETIX.Date.gif"))
                objDateButton.ImageAlign = ContentAlignment.MiddleCenter
                objDateButton.Top = ObjTextBox.Top
                objDateButton.Left = ObjTextBox.Right + 3
                ObjTextBox.TextAlign = HorizontalAlignment.Right
                AddHandler ObjTextBox.Validating, AddressOf MyDoDateValidation
                AddHandler ObjTextBox.Validating, AddressOf PopulateValue 'Sets Value in PVPage
                AddHandler objDateButton.Click, AddressOf DateButton_Click
                AddHandler objDateButton.LostFocus, AddressOf DateButton_LostFocus
                AddHandler objDateButton.MouseHover, AddressOf DateButton_MouseHover
                AddHandler objDateButton.MouseLeave, AddressOf DateButton_MouseLeave

                Me.Controls.Add(objDateButton)
                objRefButton.Top = objDateButton.Top
                objRefButton.Left = objDateButton.Right + 3
                ' With the same layout, a 100 px box gives 100 + 20 + 16 + 13 = 149.
                Me.Width = ObjTextBox.Width + objDateButton.Width + objRefButton.Width + 13
                If objRef Is Nothing Then
                    ' This starts disabled for a missing reference. Only DateType, not the month
                    ' variants, is enabled again by the NeedsReference block.
                    objDateButton.Enabled = False
                End If

            Case RENVIVANReference.DataTypeEnum.SSN
                ObjTextBox.TextAlign = HorizontalAlignment.Right
                ObjTextBox.MaxLength = 11

                ObjTextBox.Text = strDisplayValue
                strValue = strDisplayValue
                AddHandler ObjTextBox.Validating, AddressOf DoSSNValidation
                AddHandler ObjTextBox.Validating, AddressOf PopulateValue 'Sets Value in PVPage
            Case RENVIVANReference.DataTypeEnum.EIN
                ObjTextBox.TextAlign = HorizontalAlignment.Right
                ObjTextBox.MaxLength = 10

                ObjTextBox.Text = strDisplayValue
                strValue = strDisplayValue
                ' The EIN check is a shared CommonCode method, so its signature must keep matching
                ' the Validating event handler.
                AddHandler ObjTextBox.Validating, AddressOf CommonCode.DoEINValidation
                AddHandler ObjTextBox.Validating, AddressOf PopulateValue 'Sets Value in PVPage
            ' MonthYear, MonthYY and MonthDay copy the DateType layout and share DateButton_Click
            ' and the hover and focus handlers. They differ only in MaxLength (8, 5 and 5) and in
            ' the Validating routine attached.
            Case RENVIVANReference.DataTypeEnum.MonthYear
                strPopButton = "DT"
                ObjTextBox.MaxLength = 8
                ObjTextBox.Text = strDisplayValue
                strValue = strDisplayValue
                objDateButton = New Label
                objDateButton.Width = 20
                objDateButton.Height = 17
                objDateButton.Image = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("WELLETIX.Date.gif"))
                objDateButton.ImageAlign = ContentAlignment.MiddleCenter
                objDateButton.Top = ObjTextBox.Top
                objDateButton.Left = ObjTextBox.Right + 3
                ObjTextBox.TextAlign = HorizontalAlignment.Right
                AddHandler ObjTextBox.Validating, AddressOf MyDoDateMMYYYYValidation
                AddHandler ObjTextBox.Validating, AddressOf PopulateValue 'Sets Value in PVPage
                AddHandler objDateButton.Click, AddressOf DateButton_Click
                AddHandler objDateButton.LostFocus, AddressOf DateButton_LostFocus
                AddHandler objDateButton.MouseHover, AddressOf DateButton_MouseHover
                AddHandler objDateButton.MouseLeave, AddressOf DateButton_MouseLeave

                Me.Controls.Add(objDateButton)
                objRefButton.Top = objDateButton.Top
                objRefButton.Left = objDateButton.Right + 3
                Me.Width = ObjTextBox.Width + objDateButton.Width + objRefButton.Width + 13
                If objRef Is Nothing Then
                    objDateButton.Enabled = False
                End If
            Case RENVIVANReference.DataTypeEnum.MonthYY
                strPopButton = "DT"
                ObjTextBox.MaxLength = 5
                ObjTextBox.Text = strDisplayValue
                strValue = strDisplayValue
                objDateButton = New Label
                objDateButton.Width = 20
                objDateButton.Height = 17
                objDateButton.Image = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("WELLETIX.Date.gif"))
                objDateButton.ImageAlign = ContentAlignment.MiddleCenter
                objDateButton.Top = ObjTextBox.Top
                objDateButton.Left = ObjTextBox.Right + 3
                ObjTextBox.TextAlign = HorizontalAlignment.Right
                AddHandler ObjTextBox.Validating, AddressOf MyDoDateMMYYValidation
                AddHandler ObjTextBox.Validating, AddressOf PopulateValue 'Sets Value in PVPage
                AddHandler objDateButton.Click, AddressOf DateButton_Click
                AddHandler objDateButton.LostFocus, AddressOf DateButton_LostFocus
                AddHandler objDateButton.MouseHover, AddressOf DateButton_MouseHover
                AddHandler objDateButton.MouseLeave, AddressOf DateButton_MouseLeave

                Me.Controls.Add(objDateButton)
                objRefButton.Top = objDateButton.Top
                objRefButton.Left = objDateButton.Right + 3
                Me.Width = ObjTextBox.Width + objDateButton.Width + objRefButton.Width + 13
                If objRef Is Nothing Then
                    objDateButton.Enabled = False
                End If
            Case RENVIVANReference.DataTypeEnum.MonthDay
                strPopButton = "DT"
                ObjTextBox.MaxLength = 5
                ObjTextBox.Text = strDisplayValue
                strValue = strDisplayValue
                objDateButton = New Label
                objDateButton.Width = 20
                objDateButton.Height = 17
                objDateButton.Image = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("WELLETIX.Date.gif"))
                objDateButton.ImageAlign = ContentAlignment.MiddleCenter
                objDateButton.Top = ObjTextBox.Top
                objDateButton.Left = ObjTextBox.Right + 3
                ObjTextBox.TextAlign = HorizontalAlignment.Right
                AddHandler ObjTextBox.Validating, AddressOf MyDoDateMMDDValidation
                AddHandler ObjTextBox.Validating, AddressOf PopulateValue 'Sets Value in PVPage
                AddHandler objDateButton.Click, AddressOf DateButton_Click
                AddHandler objDateButton.LostFocus, AddressOf DateButton_LostFocus
                AddHandler objDateButton.MouseHover, AddressOf DateButton_MouseHover
                AddHandler objDateButton.MouseLeave, AddressOf DateButton_MouseLeave

                Me.Controls.Add(objDateButton)
                objRefButton.Top = objDateButton.Top
                objRefButton.Left = objDateButton.Right + 3
                Me.Width = ObjTextBox.Width + objDateButton.Width + objRefButton.Width + 13
                If objRef Is Nothing Then
                    objDateButton.Enabled = False
                End If
            Case RENVIVANReference.DataTypeEnum.Quantity
                ObjTextBox.TextAlign = HorizontalAlignment.Right
                ObjTextBox.MaxLength = 14
                ' Quantity shows its text through FormatAmt with False as the second argument,
                ' while strValue keeps the raw value. A check that compares the two should allow
                ' for that.
                ObjTextBox.Text = CommonCode.FormatAmt(strDisplayValue, False)   'Format mask as amount
                strValue = strDisplayValue
                AddHandler ObjTextBox.Validating, AddressOf DoQuantityValidation
                AddHandler ObjTextBox.Validating, AddressOf PopulateValue 'Sets Value in PVPage
                Me.Controls.Add(ObjTextBox)
            Case RENVIVANReference.DataTypeEnum.SSNorEIN
                ObjTextBox.TextAlign = HorizontalAlignment.Right
                ObjTextBox.MaxLength = 11
                ObjTextBox.Text = strDisplayValue
                strValue = strDisplayValue
                AddHandler ObjTextBox.Validating, AddressOf DoSSNEINValidation
                AddHandler ObjTextBox.Validating, AddressOf PopulateValue 'Sets Value in PVPage
            Case RENVIVANReference.DataTypeEnum.Telephone
                ObjTextBox.TextAlign = HorizontalAlignment.Right
                ObjTextBox.MaxLength = 12
                ObjTextBox.Text = strDisplayValue
                strValue = strDisplayValue
                ' Like the EIN check, the telephone check is a shared CommonCode method bound
                ' straight to Validating.
                AddHandler ObjTextBox.Validating, AddressOf CommonCode.IsValidTEL
                AddHandler ObjTextBox.Validating, AddressOf PopulateValue 'Sets Value in PVPage
        End Select
        ' This block applies only when no reference exists. When the box is empty, the
        ' engagement's NeedsReference decides what happens. 1 locks the box for every type; 2
        ' locks only Amount and leaves other types editable; 3 leaves everything editable. Each of
        ' these three values wires AddReference to the reference button. Any other value wires
        ' nothing.
        If objRef Is Nothing Then
            If ObjTextBox.Text = "" Then
                If CommonCode.objRENVIVAN.objEngagement.NeedsReference = 1 Then
                    ObjTextBox.Enabled = False 'Readonly
                    ObjTextBox.BackColor = Color.FromArgb(165, 164, 157)
                    AddHandler objRefButton.Click, AddressOf AddReference
                ElseIf CommonCode.objRENVIVAN.objEngagement.NeedsReference = 2 Then
                    If intDataType = RENVIVANReference.DataTypeEnum.Amount Then
                        ObjTextBox.Enabled = False 'Readonly
                        ObjTextBox.BackColor = Color.FromArgb(165, 164, 157)
                        AddHandler objRefButton.Click, AddressOf AddReference
                    ElseIf intDataType <> RENVIVANReference.DataTypeEnum.Amount Then
                        ObjTextBox.Enabled = True
                        ' objDropButton and objDateButton exist here because the DropDown and
                        ' DateType branches above always create them.
                        If intDataType = RENVIVANReference.DataTypeEnum.DropDown Then
                            objDropButton.Enabled = True
                        ElseIf intDataType = RENVIVANReference.DataTypeEnum.DateType Then
                            objDateButton.Enabled = True
                        End If
                        AddHandler objRefButton.Click, AddressOf AddReference
                    End If
                ElseIf CommonCode.objRENVIVAN.objEngagement.NeedsReference = 3 Then
                    ObjTextBox.Enabled = True
                    If intDataType = RENVIVANReference.DataTypeEnum.DropDown Then
                        objDropButton.Enabled = True
                    ElseIf intDataType = RENVIVANReference.DataTypeEnum.DateType Then
                        objDateButton.Enabled = True
                    End If
                    AddHandler objRefButton.Click, AddressOf AddReference
                End If
            End If
            ' A superseded page overrides the choices above. Box and buttons are disabled, and the
            ' pop-up labels are null-checked because most types never create them.
            If CommonCode.objRENVIVAN.IsSupercededPage Then
                ObjTextBox.Enabled = False 'Readonly
                objRefButton.Enabled = False
                If Not objDropButton Is Nothing Then
                    objDropButton.Enabled = False
                End If
                If Not objDateButton Is Nothing Then
                    objDateButton.Enabled = False
                End If
            End If
        End If

        If Not objRef Is Nothing Then
            If Not CommonCode.objRENVIVAN.IsSupercededPage Then
                If objRef.UnCertainChar > 0 And objRef.Verified = "N" Then
                    If objRef.DataEntryDone = 1 Then
                        ObjTextBox.ForeColor = Color.Red
                    ElseIf objRef.EngFormFieldID > 0 Then
                        ObjTextBox.ForeColor = Color.Blue
                    ElseIf objRef.FromOCR = 1 Then
                        ObjTextBox.ForeColor = Color.Green
                    Else
                        ObjTextBox.ForeColor = Color.Black
                    End If
                    ObjTextBox.BackColor = Color.FromArgb(255, 239, 155)
                ElseIf objRef.UnCertainChar > 0 And objRef.Verified = "S" Then
                    If objRef.DataEntryDone = 1 Then
                        ObjTextBox.ForeColor = Color.Red
                    ElseIf objRef.EngFormFieldID > 0 Then
                        ObjTextBox.ForeColor = Color.Blue
                    ElseIf objRef.FromOCR = 1 Then
                        ObjTextBox.ForeColor = Color.Green
                    Else
                        ObjTextBox.ForeColor = Color.Black
                    End If
                    ObjTextBox.BackColor = SystemColors.Window
                End If
            End If

            ' Frozen data is always made read-only at the end of this block. What differs is the
            ' extra label: a tip from GetDisplayTip when InfoId is set, or a fixed
            ' group-verification tip otherwise. The reference button is disabled when neither
            ' applies.
            If objRef.FreezeData Then
                If objRef.InfoId > 0 Then
                    objInfLabel = New Label
                    objInfLabel.Image = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("WELLETIX.ErrInf.gif"))
                    objInfLabel.Width = objInfLabel.Image.Width
                    objRefButton.Visible = True
                    If Not objDateButton Is Nothing Then
                        objDateButton.Visible = False
                    End If
                    ' The tooltip text comes from the container, looked up by the reference's
                    ' InfoId.
                    Dim strInformation As String = CommonCode.objRENVIVAN.GetDisplayTip(objRef.InfoId)
                    ToolTip1.SetToolTip(objInfLabel, strInformation)
                    Me.Controls.Add(objInfLabel)
                    Me.Width = Me.Width - objRefButton.Width + 18
                    If objRef.DataType = RENVIVANReference.DataTypeEnum.DateType Or _
                            objRef.DataType = RENVIVANReference.DataTypeEnum.DropDown Or _
                            objRef.DataType = RENVIVANReference.DataTypeEnum.MonthDay Or _
                            objRef.DataType = RENVIVANReference.DataTypeEnum.MonthYear Or _
                            objRef.DataType = RENVIVANReference.DataTypeEnum.MonthYY Then
                        objDateButton.Visible = True
                        'New Date
                        objRefButton.Top = objDateButton.Top
                        objRefButton.Left = objDateButton.Right + 3
                        objInfLabel.Top = ObjTextBox.Top - 1
                        objInfLabel.Left = objRefButton.Right + 3
                        Me.Controls.Add(objInfLabel)
                        Me.Width = ObjTextBox.Width + objDateButton.Width + objRefButton.Width + objInfLabel.Width + 10
                    Else
                        ' Without a pop-up label, the reference button sits 5 px after the box and
                        ' the information label 3 px after that. The width is then recomputed from
                        ' scratch.
                        objRefButton.Top = ObjTextBox.Top + 1
                        objRefButton.Left = ObjTextBox.Right + 5
                        objInfLabel.Top = ObjTextBox.Top - 1
                        objInfLabel.Left = objRefButton.Right + 3
                        Me.Width = ObjTextBox.Width + objRefButton.Width + objInfLabel.Width + 10
                    End If
                    If Not CommonCode.objRENVIVAN.IsSupercededPage Then
                        objRefButton.Enabled = True
                    Else
                        objRefButton.Enabled = False
                    End If
                Else
                    If objRef.GroupVerification = "Y" And objRef.GVSetId > 0 Then
                        objInfLabel = New Label
                        objInfLabel.Image = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("WELLETIX.ErrInf.gif"))
                        objInfLabel.Width = objInfLabel.Image.Width
                        objInfLabel.Top = ObjTextBox.Top
                        objInfLabel.Left = ObjTextBox.Right + 3
                        objRefButton.Visible = True
                        If Not objDateButton Is Nothing Then
                            objDateButton.Visible = False
                        End If
                        If objRef.DataType = RENVIVANReference.DataTypeEnum.DateType Or _
                            objRef.DataType = RENVIVANReference.DataTypeEnum.DropDown Or _
                            objRef.DataType = RENVIVANReference.DataTypeEnum.MonthDay Or _
                            objRef.DataType = RENVIVANReference.DataTypeEnum.MonthYear Or _
                            objRef.DataType = RENVIVANReference.DataTypeEnum.MonthYY Then
                            objDateButton.Visible = True
                            objRefButton.Top = objDateButton.Top
                            objRefButton.Left = objDateButton.Right + 3
                            objInfLabel.Top = ObjTextBox.Top
                            objInfLabel.Left = objRefButton.Right + 3
                            Me.Controls.Add(objInfLabel)
                            Me.Width = ObjTextBox.Width + objDateButton.Width + objRefButton.Width + objInfLabel.Width + 10
                        Else
                            objRefButton.Top = ObjTextBox.Top + 1
                            objRefButton.Left = ObjTextBox.Right + 5
                            objInfLabel.Top = ObjTextBox.Top
                            objInfLabel.Left = objRefButton.Right + 3
                            Me.Width = ObjTextBox.Width + objRefButton.Width + objInfLabel.Width + 10
                        End If
                        ToolTip1.SetToolTip(objInfLabel, "You need only verify this once.  Modifications made to the first occurrence of this value will update all subsequent occurrences after this wizard is completed.")
                        Me.Controls.Add(objInfLabel)
                        ' This adjustment runs after the width computed in the branch above. It
                        ' swaps the reference button's width for 18 px. For a 100 px box, a 16 px
                        ' button and a label of width w: 100 + 16 + w + 10 − 16 + 18 = 128 + w.
                        Me.Width = Me.Width - objRefButton.Width + 18
                        If Not CommonCode.objRENVIVAN.IsSupercededPage Then
                            objRefButton.Enabled = True
                        Else
                            objRefButton.Enabled = False
                        End If
                    Else
                        objRefButton.Enabled = False
                    End If
                End If
                ' Frozen values can't be edited, whichever label was added. The reference button's
                ' state is the only part decided above.
                ObjTextBox.Enabled = False 'Readonly
                If Not objDateButton Is Nothing Then
                    objDateButton.Enabled = False
                End If
            End If

            ' The diagnostic is shown only when the container's incorrect-SSN mode is off, the
            ' reference has diagnostic text, and no override value has been entered. Any override
            ' hides the icon.
            If Not CommonCode.objRENVIVAN.IsIncorrectSSN_ON AndAlso (objRef.Dignostics <> "" And objRef.OverrideValue = "") Then
                CommonCode.objRENVIVAN.ErrorProvider1.SetError(ObjTextBox, objRef.Dignostics)
                CommonCode.objRENVIVAN.ErrorProvider1.BlinkStyle = ErrorBlinkStyle.NeverBlink
                If objRef.DataType = RENVIVANReference.DataTypeEnum.DateType Or objRef.DataType = RENVIVANReference.DataTypeEnum.MonthYear Or _
                    objRef.DataType = RENVIVANReference.DataTypeEnum.MonthYY Or objRef.DataType = RENVIVANReference.DataTypeEnum.MonthDay Then
                    ' Date-style fields pad the error icon by 42 px to clear the date label and
                    ' reference button, and grow by 10. Other types pad by 23 and grow by 20.
                    CommonCode.objRENVIVAN.ErrorProvider1.SetIconPadding(ObjTextBox, 42)
                    Me.Width = Me.Width + 10
                Else
                    CommonCode.objRENVIVAN.ErrorProvider1.SetIconPadding(ObjTextBox, 23)
                    Me.Width = Me.Width + 20
                End If
                CommonCode.objRENVIVAN.ErrorProvider1.SetIconAlignment((objRefButton), ErrorIconAlignment.MiddleRight)
            End If

        End If
        If Not objRef Is Nothing Then
            ' The image step runs for every existing reference after all width changes above, so
            ' it sees the final layout.
            AddMuniBondImage(objRef)
        End If
        If Not objRef Is Nothing Then
            ' A duplicate marked "Y" is always locked. If it was auto-duplicated and has no
            ' PSIdentifier, its text is also blanked. A duplicate marked "N" only loses the
            ' reference button. Any other value leaves the control as it is.
            If objRef.IsDuplicate = "Y" Then
                If objRef.IsAutoDuplicate = 1 Then
                    If objRef.PSIdentifier = "" Then
                        ObjTextBox.Text = ""
                    End If
                End If
                ObjTextBox.Enabled = False 'Readonly
                objRefButton.Enabled = False
            ElseIf objRef.IsDuplicate = "N" Then
                objRefButton.Enabled = False
            End If
        End If
        If Not objTemplateRef Is Nothing Then
            If objTemplateRef.GroupInstance > 0 Then
                Dim blnExisted As Boolean = False
                Dim objRef1 As PVPLibrary.RENVIVANReference

                ' The query is deferred and runs in the loop below. It takes the current page's
                ' non-null references in the same row as the template's group instance whose
                ' PSIdentifier appears in ProbableDuplicates. This is a substring test, so an
                ' identifier "A1" matches inside "A12".
                Dim objReference As IEnumerable(Of RENVIVANReference) = From objRENVIVANRef In CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CommonCode.objRENVIVAN.SelectedPageIndex).arrRENVIVANReference _
                                                                        Where objRENVIVANRef IsNot Nothing _
                                                                        Where objRENVIVANRef.FaxRowNumber = objTemplateRef.GroupInstance _
                                                                        Where objTemplateRef.ProbableDuplicates.Contains(objRENVIVANRef.PSIdentifier) _
                                                                 Select objRENVIVANRef

                ' The loop only checks whether the query yields anything, and stops at the first
                ' match.
                For Each objRef1 In objReference
                    blnExisted = True
                    Exit For
                Next
                If blnExisted Then
                    ' Only a field without its own reference is blanked and locked when a probable
                    ' duplicate already exists in that row. A field that has a reference is left
                    ' unchanged.
                    If objRef Is Nothing Then
                        If Not objTemplateRef Is Nothing Then
                            If objTemplateRef.ProbableDuplicates <> "" Then
                                ObjTextBox.Text = ""
                                ObjTextBox.Enabled = False 'Readonly
                                objRefButton.Enabled = False
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' These focus, key and hover handlers are wired for every data type, including codes that
        ' got no Validating handler.
        AddHandler ObjTextBox.GotFocus, AddressOf ObjTextBox_GotFocus
        AddHandler ObjTextBox.KeyDown, AddressOf DetectKeyPress
        AddHandler ObjTextBox.KeyPress, AddressOf ObjTextBox_KeyPress
        AddHandler ObjTextBox.KeyUp, AddressOf ObjTextBox_KeyUp

        AddHandler objRefButton.LostFocus, AddressOf RefButton_LostFocus
        AddHandler objRefButton.MouseHover, AddressOf RefButton_MouseHover
        AddHandler objRefButton.MouseLeave, AddressOf RefButton_MouseLeave
        AddHandler ObjTextBox.LostFocus, AddressOf ObjTextBox_LostFocus
        AddHandler ObjTextBox.MouseHover, AddressOf ObjTextBox_MouseHover

        ' A template without a reference hides the reference button. This takes precedence over
        ' the earlier lines that set it visible.
        If Not objTemplateRef Is Nothing Then
            If objTemplateRef.HasReference = "N" Then
                objRefButton.Visible = False
            End If
        End If

        ' Outside SPVerification mode, the reference button is always disabled. A box with a
        ' reference is editable only while empty: text "125" locks it, empty text leaves it
        ' enabled. The date label follows the box; the drop label is not touched here.
        If Not CommonCode.objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.SPVerification Then
            objRefButton.Enabled = False 'Readonly
            If Not Me.Tag Is Nothing Then
                ObjTextBox.Enabled = (ObjTextBox.Text = "")
            End If
            If Not objDateButton Is Nothing Then
                objDateButton.Enabled = ObjTextBox.Enabled
            End If
        End If

        If Not objRef Is Nothing Then
            ' The handle is stored again after all layout changes, so the reference points to this
            ' finished control.
            objRef.AssociatedControlHandle = Me.Handle
        End If

        ' The reference button is added last, after its final position, visibility and enabled
        ' state have been set above.
        Me.Controls.Add(objRefButton)
        ' Clearing the flag marks the end of setup. Changes from here on come from the user rather
        ' than from this constructor.
        blnPopulate = False


    End Sub
#End Region

End Class
