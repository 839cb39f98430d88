' Detaches a field's reference and brings a referenced field back into view on the surrounding
' viewer. RemoveReference runs as a Click handler: it passes the Tag reference to
' objRENVIVAN.RemoveReference, and if a label was clicked it switches that label from remove to
' add. It also enables or locks the text box and its drop or date button according to the
' engagement's NeedsReference setting, and unlinks the panel row once nothing in it stays
' referenced. HighlightReference either recolours uncertain values or, with blnPopulate raised and
' handlers detached, focuses the field and scrolls ObjPicBx to it. Both work only while Tag holds
' the reference object, and RemoveReference clears Tag at the end.
Imports PVPLibrary
Imports System.Drawing
Imports System.Windows.Forms

Partial Public Class UCSPVTextBox
    Inherits System.Windows.Forms.UserControl

#Region "Variable Declaration "
#End Region

#Region "Remove Reference "

    ''' <summary>
    ''' Remove Reference 
    ''' </summary>
    ''' <param name="sender">Object</param>
    ''' <param name="e">Event Argument</param>
    ''' <remarks></remarks>
    Public Sub RemoveReference(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            objRENVIVAN.objSD.Cursor = Cursors.Default
            If Not Tag Is Nothing Then
                ' Focus returns to this control only for a reference that has not been deleted,
                ' inserted or modified.
                If Tag.Operation <> RENVIVANReference.OperationEnum.Deleted And Tag.Operation <> RENVIVANReference.OperationEnum.Inserted And Tag.Operation <> RENVIVANReference.OperationEnum.Modified Then
                    Me.Focus()
                End If
                ' The remove handler is detached before the reference is dropped, so further
                ' clicks on objRefButton no longer call this method.
                RemoveHandler objRefButton.Click, AddressOf RemoveReference
                objRENVIVAN.RemoveReference(Tag)
                objRENVIVAN.ErrorProvider1.SetError(objTextBox, "")
                If Not objInfLabel Is Nothing Then objInfLabel.Visible = False
                If Not objMuniBondInfo Is Nothing Then objMuniBondInfo.Visible = False
                ' The label swap and field reset run only when a label raised the click, not when
                ' this control is the sender; the type name is compared case-insensitively.
                If Not LCase(sender.GetType().Name) = LCase("UCSPVTextbox") Then
                    sender.Image = imgPlus
                    RemoveHandler CType(sender, Label).Click, AddressOf RemoveReference
                    ' From now on a click on this label adds a reference instead, matching the
                    ' plus image set above.
                    AddHandler CType(sender, Label).Click, AddressOf AddReference
                    objTextBox.Text = ""
                    strValue = ""
                    ' Under AllFields every field needs a reference, so without one the box is
                    ' disabled and greyed; data type 5 also loses its drop button, and types 6, 9,
                    ' 11 and 12 lose their date button.
                    If objRENVIVAN.objEngagement.NeedsReference = Engagement.ReferenceSetting.AllFields Then
                        objTextBox.Enabled = False
                        objTextBox.BackColor = Color.FromArgb(165, 164, 157)
                        If Tag.DataType = 5 Then
                            objDropButton.Enabled = False
                        ElseIf Tag.DataType = 6 Then
                            objDateButton.Enabled = False
                        ElseIf Tag.DataType = 11 Or Tag.DataType = 9 Or Tag.DataType = 12 Then
                            objDateButton.Enabled = False
                        End If
                    ElseIf objRENVIVAN.objEngagement.NeedsReference = Engagement.ReferenceSetting.AmountFields Then
                        ' Under AmountFields only Amount fields are locked; other types stay
                        ' editable, with the drop button back for type 5 and the date button for
                        ' type 6, while 9, 11 and 12 keep the date button disabled.
                        If Tag.DataType = RENVIVANReference.DataTypeEnum.Amount Then
                            objTextBox.Enabled = False
                            objTextBox.BackColor = Color.FromArgb(165, 164, 157)
                        ElseIf Tag.DataType <> RENVIVANReference.DataTypeEnum.Amount Then
                            objTextBox.Enabled = True
                            objTextBox.BackColor = SystemColors.Window
                            If Tag.DataType = 5 Then
                                objDropButton.Enabled = True
                            ElseIf Tag.DataType = 6 Then
                                objDateButton.Enabled = True
                            ElseIf Tag.DataType = 11 Or Tag.DataType = 9 Or Tag.DataType = 12 Then
                                objDateButton.Enabled = False
                            End If
                        End If
                    ElseIf objRENVIVAN.objEngagement.NeedsReference = Engagement.ReferenceSetting.NoFields Then
                        objTextBox.Enabled = True
                        objTextBox.BackColor = SystemColors.Window
                        If Tag.DataType = 5 Then
                            objDropButton.Enabled = True
                        ElseIf Tag.DataType = 6 Then
                            objDateButton.Enabled = True
                        ElseIf Tag.DataType = 11 Or Tag.DataType = 9 Or Tag.DataType = 12 Then
                            objDateButton.Enabled = False
                        End If
                        ' Removing before adding means an AddReference handler already attached to
                        ' objRefButton is not subscribed a second time.
                        RemoveHandler objRefButton.Click, AddressOf AddReference
                        AddHandler objRefButton.Click, AddressOf AddReference
                    End If

                End If
                objTextBox.ForeColor = Color.Black

                If Not PanelRow Is Nothing Then
                    ' Clears this field's entry in the row's control list so the scan below no
                    ' longer counts it as referenced.
                    Dim ObjCtrlPrp As UCSPVCollapsePanelNew.ControlProperties = PanelRow.GetRefOfControl(Tag.FaxDwpCode)
                    If Not ObjCtrlPrp Is Nothing Then ObjCtrlPrp.ObjCtrlRef = Nothing
                    If Not objRENVIVAN.dsTaxExemptCodes Is Nothing Then
                        ' Single quotes in the code are doubled so the DataTable filter stays a
                        ' valid string literal; a matching tax-exempt row means the dependent
                        ' reference fields are cleared as well.
                        Dim drTaxExmpt() As DataRow = objRENVIVAN.dsTaxExemptCodes.Tables(0).Select("FaxDWPcodeAmt='" & Replace(Tag.FaxDwpCode, "'", "''") & "'")
                        If drTaxExmpt.Length > 0 Then
                            objRENVIVAN.objSD.RemoveReferenceForHasReferenceFields(PanelRow, Me)
                        End If
                    End If
                    ' Once no control in the row keeps a reference, the row is unlinked: the move
                    ' button is disabled, its fax row number is reset to 0 and its check is
                    ' cleared.
                    Dim IsAnyReferencedControl As Boolean = False
                    For i As Integer = 0 To PanelRow.ObjArrCtrlPrp.Count - 1
                        If Not PanelRow.ObjArrCtrlPrp(i).ObjCtrlRef Is Nothing Then
                            IsAnyReferencedControl = True
                            Exit For
                        End If
                    Next
                    If IsAnyReferencedControl = False Then
                        PanelRow.ParentPanel.BtnMoveTo.Enabled = False
                        PanelRow.FaxRowNumber = 0
                        PanelRow.IsChecked = False
                    Else
                    End If
                Else
                    ' Without a panel row only the tax-exempt cleanup applies, and it receives
                    ' Nothing for the row.
                    If Not objRENVIVAN.dsTaxExemptCodes Is Nothing Then
                        Dim drTaxExmpt() As DataRow = objRENVIVAN.dsTaxExemptCodes.Tables(0).Select("FaxDWPcodeAmt='" & Replace(Tag.FaxDwpCode, "'", "''") & "'")
                        If drTaxExmpt.Length > 0 Then
                            objRENVIVAN.objSD.RemoveReferenceForHasReferenceFields(PanelRow, Me)
                        End If
                    End If
                End If
            End If
            ' Tag is cleared even when it was already Nothing; any exception is logged rather than
            ' raised to the click.
            Tag = Nothing
        Catch ex As Exception
            WriteErrorInFile(ex, True, 0)
        End Try
    End Sub

#End Region

#Region "Reference Section "

    ''' <summary>
    ''' for Hilight Orginal Value 
    ''' </summary>
    ''' <remarks>High light orgianl value after population and ready to verified</remarks>
    Public Sub HighlightReference(Optional ByVal blnRemoveUncertain As Boolean = False)
        Dim e As EventArgs
        ' Without a reference object there is nothing to colour or scroll to.
        If Tag Is Nothing Then Exit Sub
        If blnRemoveUncertain = True Then
            ' Only values with uncertain characters are recoloured: status N gets the highlight
            ' colour, while Y and S return to the window colour; any other status is left
            ' untouched.
            If Tag.Verified = "Y" And Tag.Uncertainchar > 0 Then
                objTextBox.BackColor = SystemColors.Window
            ElseIf Tag.Verified = "N" And Tag.Uncertainchar > 0 Then
                objTextBox.BackColor = Color.FromArgb(255, 239, 155)
            ElseIf Tag.Verified = "S" And Tag.Uncertainchar > 0 Then
                objTextBox.BackColor = SystemColors.Window
            End If
        Else
            ' blnPopulate is raised and the Validating and GotFocus handlers are detached so the
            ' focus moves below do not run PopulateValue or the focus logic; both later exit paths
            ' restore them.
            blnPopulate = True
            RemoveHandler ObjTextBox.Validating, AddressOf PopulateValue
            RemoveHandler ObjTextBox.GotFocus, AddressOf ObjTextBox_GotFocus
            objRENVIVAN.blnIsAnyValidationFailed = False
            ' The field is selected with its text highlighted, then focus passes to objIF; when
            ' blnPopulatevalue is set, the method only restores its handlers and leaves.
            If objRENVIVAN.blnPopulatevalue = False Then
                objTextBox.Select()
                objTextBox.SelectAll()
                objRENVIVAN.objIF.Focus()
            Else
                blnPopulate = False
                AddHandler ObjTextBox.GotFocus, AddressOf ObjTextBox_GotFocus
                AddHandler ObjTextBox.Validating, AddressOf PopulateValue
                Exit Sub
            End If
            ' The flag was reset above, so scrolling is skipped only for a validation failure
            ' reported since that reset.
            If Not objRENVIVAN.blnIsAnyValidationFailed Then

                If Not Parent Is Nothing Then
                    If Not Parent.Parent Is Nothing Then
                        If Not Parent.Parent.Parent Is Nothing Then
                            ' When the third ancestor is a collapse panel, that panel becomes the
                            ' target, about 100 pixels below the top of ObjPicBx.
                            ' AutoScrollPosition reads back negative, so subtracting its Y adds
                            ' the current offset: Top 500 with Y -200 asks for position 600.
                            If LCase(Parent.Parent.Parent.GetType().Name) = LCase("ucspvcollapsepanelnew") Then
                                objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition = New Point(Left, IIf(Parent.Parent.Parent.Top - 100 - objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y = 0, 0, Parent.Parent.Parent.Top - 100 - objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y))
                            Else
                                ' Otherwise a PanelFaxRow stored in Parent.Tag supplies the panel
                                ' to bring into view; failing that, this control's own Top is
                                ' used.
                                If Not Parent.Tag Is Nothing Then
                                    objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition = New Point(CType(Parent.Tag, UCSPVCollapsePanelNew.PanelFaxRow).ParentPanel.Left, IIf(CType(Parent.Tag, UCSPVCollapsePanelNew.PanelFaxRow).ParentPanel.Top - 100 - objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y = 0, 0, CType(Parent.Tag, UCSPVCollapsePanelNew.PanelFaxRow).ParentPanel.Top - 100 - objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y))
                                Else
                                    objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition = New Point(Left, IIf(Top - 100 - objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y = 0, 0, Top - 100 - objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y))
                                End If
                            End If
                        Else
                            ' With no third ancestor, the target is this control's Top plus the
                            ' current offset, with no 100-pixel margin.
                            objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition = New Point(Left, IIf(Top - objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y = 0, 0, Top - objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y))
                        End If
                    Else
                        If Not Parent.Tag Is Nothing Then
                            ' With only a parent, a PanelFaxRow in Parent.Tag scrolls ObjPicBx to
                            ' its panel and also scrolls that panel to its own Top plus 50.
                            objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition = New Point(CType(Parent.Tag, UCSPVCollapsePanelNew.PanelFaxRow).ParentPanel.Left, IIf(CType(Parent.Tag, UCSPVCollapsePanelNew.PanelFaxRow).ParentPanel.Top - 100 - objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y = 0, 0, CType(Parent.Tag, UCSPVCollapsePanelNew.PanelFaxRow).ParentPanel.Top - 100 - objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y))
                            CType(Parent.Tag, UCSPVCollapsePanelNew.PanelFaxRow).ParentPanel.AutoScrollPosition = New Point(CType(Parent.Tag, UCSPVCollapsePanelNew.PanelFaxRow).ParentPanel.Left, CType(Parent.Tag, UCSPVCollapsePanelNew.PanelFaxRow).ParentPanel.Top + 50)
                        Else
                            ' Without such a row, the parent's position less 100 is the target.
                            objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition = New Point(Parent.Left, IIf(Parent.Top - 100 - objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y = 0, 0, Parent.Top - 100 - objRENVIVAN.objIF.ObjPicBx.AutoScrollPosition.Y))
                        End If
                    End If
                End If
            End If

            If Not objRENVIVAN.AddTemplateField Is Nothing Then
                ' While a template field is being added, a date field runs the date button's click
                ' handler directly, as if the button had been pressed.
                If Tag.DataType = 6 Then
                    e = New System.EventArgs
                    DateButton_Click(objDateButton, e)
                End If

            End If
            ' The handlers come back only after the scroll and any date click, so neither triggers
            ' PopulateValue; the caret then moves to the start with nothing selected.
            blnPopulate = False
            AddHandler ObjTextBox.GotFocus, AddressOf ObjTextBox_GotFocus
            AddHandler ObjTextBox.Validating, AddressOf PopulateValue
            ObjTextBox.SelectionStart = 0
            ObjTextBox.SelectionLength = 0
        End If
    End Sub

#End Region

End Class
