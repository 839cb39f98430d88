' Builds the data-entry surface for one page: a user control whose fixed upper area (FreezePanel)
' and scrolling lower area (PictureBox1) sit in the two halves of SplitContainer1. DrawControls
' reads template fields from objRENVIVAN.SelectedTemplate and references from the selected
' engagement page. From them it creates labels, group boxes and collapse panels, plus text,
' drop-down and check-box controls, each bound to the reference found through GetReference or
' GetReferencePanel. Panel fields become rows keyed by FaxRowNumber, which are padded, trimmed and
' ended with a blank entry row. The fields IntFaxRowNumberCurrent, IntFaxRowNumberCurrentIndex and
' ByRefObjPanel carry state between DrawControls and GetReferencePanel, so lookups for panel
' fields move forward through the sorted reference array in template order. HightlightReference
' later finds a drawn control by reference ID, while FormatControlsForFreezeData and the
' SizeChanged handler keep the splitter at the bottom of the frozen area.
Imports WELLETIX.myPvpRules
Imports PVPLibrary
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Reflection
Imports System.Web
Public Class UCSPVInputForm

    'The following code variables are defined for creating and accessing instances of row panels which are created
    Dim IntFaxRowNumberCurrent As Integer = 0           'FaxRowNumberCurrent contains the FAX Row Number for the Row Panel which is currently under creation
    ''' <summary>
    ''' GetReferencePanel starts its scan one index past this value. It is reset to 0 for each panel
    ''' only in the row-building pass. During the template pass, the fields of a later panel are
    ''' therefore searched only after the last match found for an earlier panel.
    ''' </summary>
    Dim IntFaxRowNumberCurrentIndex As Integer = 0      'FaxRowNumberCurrentIndex contains the index of the RENVIVAN Reference for which the Row Panel is currently under creation
    Dim TemplateFieldObj As RENVIVANTemplateField                'Template field of the control last swapped between text box and drop-down
    ''' <summary>
    ''' DrawControls and GetReferencePanel only ever set it to 1, so the panel scan starts at
    ''' IntFaxRowNumberCurrentIndex + 1.
    ''' </summary>
    Dim IntLoopCount As Integer = 1                     'LoopCount is used along with FaxRowNumberCurrentIndex to point to the next reference which is unprocessed in the list of RENVIVAN references.
    ''' <summary>
    ''' Row panel that the next AddPanelRowRecord call places its control into. GetReferencePanel
    ''' also sets it as a side effect of a match, and DrawControls overwrites it right afterwards
    ''' with the row for the new control's own FaxRowNumber.
    ''' </summary>
    Dim ByRefObjPanel As Panel
    Dim intRotationAngle As Integer
    Dim ScrollOccured As Boolean
    Dim IntScrollVal As Integer
    Dim PrevDelta As Integer
    ''' <summary>
    ''' Height in pixels given to the frozen area: the bottom edge of the frozen control with the
    ''' greatest Top, or 0 when nothing is frozen. FormatControlsForFreezeData sets it and the
    ''' SizeChanged handler re-applies it.
    ''' </summary>
    Dim SplitterHeight As Integer

    ''' <summary>
    ''' Rebuilds the whole page in order: loose controls from the template, then panel rows from the
    ''' page's references, padding of short rows, removal of empty placeholder rows, a blank entry
    ''' row, per-field display rules, and finally the frozen-area size. objRENVIVAN.SelectedTemplate and
    ''' SelectedPageIndex must be set first.
    ''' </summary>
    Public Sub DrawControls()
        ' Row number of the last non-label cell compared in the padding pass; a field cloned into
        ' a short row takes this number.
        Dim IntFaxRowNumberLast As Integer
        ' Bottom edge of the lowest frozen control placed so far. It is subtracted from the
        ' template Y of later non-frozen controls, panels and group boxes, so the scrolling area
        ' starts without the space the frozen area already shows.
        Dim NewTop As Integer
        Dim strLastParentName As String
        Dim ArrRowNumbers As ArrayList
        Dim strFieldArray As ArrayList
        Dim ArrRowCollection As ArrayList
        Dim blnMatch As Boolean
        Dim blnFieldFound As Boolean
        Dim HtPanelContainsValue As Hashtable
        Dim objRowControl As Object
        Dim objFirstRowControl As Object
        Dim objCheckBox As UCSPVCheckBox
        Dim objPanel As UCSPVCollapsePanel
        Dim objDropDown As UCSPVDropDown
        Dim objGrpPanel As GroupBox
        Dim objLbl As MyLabel
        Dim ArrColStackPanel As ArrayList
        Dim objPage As RENVIVANPage
        Dim HtPanels As Hashtable
        Dim ObjRENVIVANRefApp As RENVIVANReference
        Dim TBobj As UCSPVTextBox
        Dim objSourceCheckBox As UCSPVCheckBox
        Dim objSourceDropDown As UCSPVDropDown
        Dim objNewDropDown As UCSPVDropDown
        Dim intFaxCount As Integer
        Dim IntToCompare As Integer
        Dim IntCount As Integer
        Dim objSourceTextBox As UCSPVTextBox
        Dim objrefSPvret As RENVIVANReference
        Dim ObjRENVIVANTemplateArray As RENVIVANTemplateField()
        Dim FontFmly As FontStyle
        Dim objDDPanel As UCSPVDropDown
        Dim strPanelName As String
        Dim strPanName As String
        Dim strCountRow As String

        Try
            PictureBox1.Width = Me.Width - 10
            FreezePanel.Width = Me.Width - 10
            ' Disposes from the end because disposing a child removes it from its parent's
            ' Controls collection, which would shift the remaining indexes if the loop walked
            ' forward.
            For intDispose As Integer = PictureBox1.Controls.Count - 1 To 0 Step -1
                PictureBox1.Controls(intDispose).Dispose()
            Next
            For intDispose As Integer = FreezePanel.Controls.Count - 1 To 0 Step -1
                FreezePanel.Controls(intDispose).Dispose()
            Next
            PictureBox1.Controls.Clear()
            FreezePanel.Controls.Clear()

            Me.BackColor = Color.FromArgb(0, 236, 233, 216)

            HtPanels = New Hashtable
            ArrColStackPanel = New ArrayList
            HtPanelContainsValue = New Hashtable
            blnFieldFound = False
            GC.Collect()
            GC.WaitForPendingFinalizers()

            ' Hidden and layout-suspended so each control added below does not trigger its own
            ' layout pass or repaint. Layout resumes after the empty-row cleanup, and the area is
            ' shown only once the freeze formatting has run.
            PictureBox1.Hide()
            PictureBox1.SuspendLayout()
            ' Cleared on each draw and set to the F11 hint when any template field's code contains
            ' one of the four substrings. The check runs before the tax-software filter, so a
            ' field that is filtered out still sets the hint.
            objRENVIVAN.ToolStripStatusLabel1.Text = ""

            If Not objRENVIVAN.SelectedTemplate Is Nothing Then
                ObjRENVIVANTemplateArray = objRENVIVAN.SelectedTemplate.arrRENVIVANTemplateField

                If Not objRENVIVAN.SelectedTemplate Is Nothing Then
                    ' Starts at index 1, so element 0 of arrRENVIVANTemplateField is never drawn,
                    ' and an array with zero or one element draws nothing. Order matters: a
                    ' ucpanel entry must come before the fields naming it as ParentName, and a
                    ' frozen control shifts only the non-frozen controls that follow it.
                    For intLoop As Integer = 1 To UBound(ObjRENVIVANTemplateArray)
                        If (InStr(ObjRENVIVANTemplateArray(intLoop).FaxDWPCode, "FAX.CON") > 0) Or (InStr(ObjRENVIVANTemplateArray(intLoop).FaxDWPCode, "FAX.GRT") > 0) Or (InStr(ObjRENVIVANTemplateArray(intLoop).FaxDWPCode, "FAX.RGL") > 0) Or (InStr(ObjRENVIVANTemplateArray(intLoop).FaxDWPCode, "FAX.99B") > 0) Then
                            objRENVIVAN.ToolStripStatusLabel1.Text = "Press F11 to view column totals"
                        End If

                        ' A non-blank DisplayInTaxsoftware limits the field to engagements whose
                        ' TaxSoftware value, turned into a string, occurs inside it. The test is
                        ' substring containment: with the list "3,4", value 3 passes and value 5
                        ' is skipped. Skipped fields do not grow PictureBox1 either.
                        If ObjRENVIVANTemplateArray(intLoop).DisplayInTaxsoftware <> "" Then
                            If InStr(ObjRENVIVANTemplateArray(intLoop).DisplayInTaxsoftware, CStr(objRENVIVAN.objEngagement.TaxSoftware)) > 0 Then
                            Else
                                Continue For
                            End If
                        End If

                        ' Grows the scrolling area so the field fits with 50 px below and 20 px to
                        ' the right, using the raw template position before any NewTop shift.
                        ' Example: PositionY 400 and Height 30 make the height at least 480.
                        ' Height is never reduced here, so it can only grow across redraws, while
                        ' width restarts each draw from Me.Width - 10.
                        If PictureBox1.Height < ObjRENVIVANTemplateArray(intLoop).PositionY + ObjRENVIVANTemplateArray(intLoop).Height + 50 Then
                            PictureBox1.Height = ObjRENVIVANTemplateArray(intLoop).PositionY + ObjRENVIVANTemplateArray(intLoop).Height + 50
                        End If

                        If PictureBox1.Width < ObjRENVIVANTemplateArray(intLoop).PositionX + ObjRENVIVANTemplateArray(intLoop).Width + 20 Then
                            PictureBox1.Width = ObjRENVIVANTemplateArray(intLoop).PositionX + ObjRENVIVANTemplateArray(intLoop).Width + 20
                        End If

                        'Converting to LCase for ease of coding
                        'The following lines of code create a control of the specified type
                        'for eg:- if type='UCPANEL', a user panel control will be created and initialized with required properties
                        Select Case LCase(ObjRENVIVANTemplateArray(intLoop).Name)
                            ' A panel's Top is shifted by NewTop like other scrolling controls,
                            ' but the panel joins PictureBox1 only after this loop. Until then,
                            ' HtPanels is how its child fields find it by ParentName.
                            Case "ucpanel"
                                objPanel = New UCSPVCollapsePanel(ObjRENVIVANTemplateArray(intLoop).Width, ObjRENVIVANTemplateArray(intLoop).Height, Trim(ObjRENVIVANTemplateArray(intLoop).PanelName), ObjRENVIVANTemplateArray(intLoop).Collapsible, ObjRENVIVANTemplateArray(intLoop).PositionX)
                                objPanel.Top = ObjRENVIVANTemplateArray(intLoop).PositionY - NewTop
                                objPanel.Name = Trim(ObjRENVIVANTemplateArray(intLoop).PanelName)
                                objPanel.ShiftControls = ObjRENVIVANTemplateArray(intLoop).ShiftControls
                                ' Only the first panel with a given name is kept. A later template
                                ' entry with the same name builds a panel that is never shown, and
                                ' fields naming it are placed in the first one.
                                If Not HtPanels.Contains(objPanel.Name) Then
                                    HtPanels.Add(objPanel.Name, objPanel)
                                    'Add control to page collection array
                                    ArrColStackPanel.Add(objPanel)
                                End If

                            Case "label"
                                objLbl = New MyLabel
                                objLbl.Height = ObjRENVIVANTemplateArray(intLoop).Height
                                objLbl.Width = ObjRENVIVANTemplateArray(intLoop).Width
                                objLbl.Left = ObjRENVIVANTemplateArray(intLoop).PositionX
                                objLbl.Top = ObjRENVIVANTemplateArray(intLoop).PositionY
                                objLbl.Text = ObjRENVIVANTemplateArray(intLoop).Value
                                ' Colors are parsed from strings by ColorConverter, so color names
                                ' and #RRGGBB forms are accepted. An unparsable string throws and
                                ' ends the whole draw in the outer handler.
                                objLbl.ForeColor = DirectCast(New System.Drawing.ColorConverter().ConvertFromString(ObjRENVIVANTemplateArray(intLoop).ForeColor), System.Drawing.Color)
                                objLbl.BackColor = DirectCast(New System.Drawing.ColorConverter().ConvertFromString(ObjRENVIVANTemplateArray(intLoop).BackColor), System.Drawing.Color)
                                ' FontStyle must be exactly "Y" for bold, while the other flags
                                ' are compared case-insensitively. Only one extra style is added:
                                ' the first found in the order underline, strikeout, italic.
                                ' Underline "y" together with Italic "Y" gives underline only.
                                ' Adding a distinct flag bit with += has the same effect as Or
                                ' here.
                                FontFmly = CType(IIf(ObjRENVIVANTemplateArray(intLoop).FontStyle = "Y", FontStyle.Bold, FontStyle.Regular), FontStyle)
                                If LCase(ObjRENVIVANTemplateArray(intLoop).Underline) = LCase("Y") Then
                                    FontFmly += FontStyle.Underline
                                ElseIf LCase(ObjRENVIVANTemplateArray(intLoop).Strikeout) = LCase("Y") Then
                                    FontFmly += FontStyle.Strikeout
                                ElseIf LCase(ObjRENVIVANTemplateArray(intLoop).Italic) = LCase("Y") Then
                                    FontFmly += FontStyle.Italic
                                End If

                                ' The FontFamily constructor throws when the named family is not
                                ' installed, and that aborts the draw through the outer handler.
                                objLbl.Font = New Font(New FontFamily(ObjRENVIVANTemplateArray(intLoop).FontName), ObjRENVIVANTemplateArray(intLoop).FontSize, FontFmly)
                                objLbl.TabIndex = ObjRENVIVANTemplateArray(intLoop).TabIndex
                                objLbl.TextAlign = ObjRENVIVANTemplateArray(intLoop).TextAlign
                                objLbl.BorderStyle = ObjRENVIVANTemplateArray(intLoop).BorderStyle
                                objLbl.RotationAngle = ObjRENVIVANTemplateArray(intLoop).Rotation
                                ' Frozen controls keep their raw template coordinates in
                                ' FreezePanel, and NewTop rises to the bottom edge of the lowest
                                ' one so far. Example: a frozen label at Y 0 with height 40 sets
                                ' NewTop to 40, so a later non-frozen field at Y 60 sits at Top 20
                                ' in PictureBox1. The same pattern repeats in the text-box,
                                ' drop-down and check-box branches.
                                If ObjRENVIVANTemplateArray(intLoop).FreezData = True Then
                                    FreezePanel.Controls.Add(objLbl)
                                    If NewTop < FreezePanel.Controls(FreezePanel.Controls.Count - 1).Top + FreezePanel.Controls(FreezePanel.Controls.Count - 1).Height Then
                                        NewTop = FreezePanel.Controls(FreezePanel.Controls.Count - 1).Top + FreezePanel.Controls(FreezePanel.Controls.Count - 1).Height
                                    End If

                                    objLbl.Freeze = True
                                Else
                                    objLbl.Top = objLbl.Top - NewTop
                                    PictureBox1.Controls.Add(objLbl)
                                End If

                            ' Text boxes and UCDTP fields both become UCSPVTextBox controls. A
                            ' non-blank ParentName puts them in a panel row; otherwise they are
                            ' placed loose, like labels.
                            Case "uctextbox", "ucdtp"
                                If ObjRENVIVANTemplateArray(intLoop).ParentName <> "" Then
                                    Dim objTBPanel As UCSPVCollapsePanel = CType(HtPanels(ObjRENVIVANTemplateArray(intLoop).ParentName), UCSPVCollapsePanel)

                                    ' strLastParentName starts as Nothing, so the first panel
                                    ' field always resets the row number to 0. This is the only
                                    ' place that reset happens; drop-down and check-box fields
                                    ' continue with the current value.
                                    If strLastParentName <> ObjRENVIVANTemplateArray(intLoop).ParentName Then
                                        strLastParentName = ObjRENVIVANTemplateArray(intLoop).ParentName
                                        IntFaxRowNumberCurrent = 0
                                    End If

                                    ' Searches forward from the index after the previous panel
                                    ' match for a non-deleted reference with this code and row
                                    ' number. On success it updates the shared row number and
                                    ' start index and creates the matching row. On failure the
                                    ' field is still drawn, but unbound and with row number 0.
                                    ObjRENVIVANRefApp = GetReferencePanel(ObjRENVIVANTemplateArray(intLoop).FaxDWPCode, IntFaxRowNumberCurrent, objTBPanel)

                                    If Not ObjRENVIVANRefApp Is Nothing Then
                                        HtPanelContainsValue(objTBPanel.Name) = 1
                                    End If

                                    ' AddTextBox reads objTBPanel.Name before the IsNothing check
                                    ' below, so a ParentName that names no panel raises here and
                                    ' the outer handler reports it.
                                    TBobj = AddTextBox(ObjRENVIVANRefApp, ObjRENVIVANTemplateArray(intLoop), objTBPanel.Name)
                                    If Not IsNothing(objTBPanel) Then
                                        ' The field lands in the row for its own FaxRowNumber,
                                        ' which is 0 when unbound. Adding its code to
                                        ' ArrFieldDwpCode and its template to HtTemplateFieldType
                                        ' defines the panel's columns, which the row-building pass
                                        ' iterates. A code listed twice appears twice in the list,
                                        ' but the hashtable keeps only the last template.
                                        ByRefObjPanel = objTBPanel.AddPanelRow(TBobj.FaxRowNumber)
                                        objTBPanel.AddPanelRowRecord(TBobj, ObjRENVIVANTemplateArray(intLoop).PositionX, ByRefObjPanel)
                                        objTBPanel.ArrFieldDwpCode.Add(ObjRENVIVANTemplateArray(intLoop).FaxDWPCode)
                                        objTBPanel.HtTemplateFieldType(ObjRENVIVANTemplateArray(intLoop).FaxDWPCode) = ObjRENVIVANTemplateArray(intLoop)
                                        TBobj.BringToFront()
                                    End If

                                    TBobj.TabIndex = ObjRENVIVANTemplateArray(intLoop).TabIndex

                                Else
                                    ' Loose fields look up their reference through GetReference,
                                    ' with GroupInstance used as the row number. GetReference
                                    ' always scans from the first reference and leaves the panel
                                    ' scan state untouched.
                                    ObjRENVIVANRefApp = GetReference(ObjRENVIVANTemplateArray(intLoop).FaxDWPCode, ObjRENVIVANTemplateArray(intLoop).GroupInstance)

                                    ' Loose text boxes are built directly rather than through
                                    ' AddTextBox, so ParentName, FaxDwpCode and FaxRowNumber are
                                    ' not set on them here.
                                    TBobj = New UCSPVTextBox(ObjRENVIVANRefApp, ObjRENVIVANTemplateArray(intLoop).Width, ObjRENVIVANTemplateArray(intLoop).Height, CType(IIf(ObjRENVIVANTemplateArray(intLoop).Multiline = "Y", True, False), Boolean), ObjRENVIVANTemplateArray(intLoop).DataType, Nothing)
                                    TBobj.objTemplateField = ObjRENVIVANTemplateArray(intLoop)
                                    TBobj.Left = ObjRENVIVANTemplateArray(intLoop).PositionX
                                    TBobj.Top = ObjRENVIVANTemplateArray(intLoop).PositionY
                                    TBobj.TabIndex = ObjRENVIVANTemplateArray(intLoop).TabIndex
                                    If ObjRENVIVANTemplateArray(intLoop).FreezData = True Then
                                        FreezePanel.Controls.Add(TBobj)
                                        If NewTop < FreezePanel.Controls(FreezePanel.Controls.Count - 1).Top + FreezePanel.Controls(FreezePanel.Controls.Count - 1).Height Then
                                            NewTop = FreezePanel.Controls(FreezePanel.Controls.Count - 1).Top + FreezePanel.Controls(FreezePanel.Controls.Count - 1).Height
                                        End If

                                        TBobj.Freeze = True
                                    Else
                                        TBobj.Top = TBobj.Top - NewTop
                                        PictureBox1.Controls.Add(TBobj)
                                    End If

                                End If

                            Case "uccombobox"

                                ' A Nothing string compares equal to "" in Visual Basic, so a
                                ' missing ParentName also takes the loose branch.
                                If ObjRENVIVANTemplateArray(intLoop).ParentName <> "" And Not IsNothing(ObjRENVIVANTemplateArray(intLoop).ParentName) Then
                                    Dim objCPanel As UCSPVCollapsePanel = CType(HtPanels(ObjRENVIVANTemplateArray(intLoop).ParentName), UCSPVCollapsePanel)

                                    ' Uses IntFaxRowNumberCurrent as the previous panel field left
                                    ' it, because the parent-change reset exists only in the
                                    ' text-box branch.
                                    ObjRENVIVANRefApp = GetReferencePanel(ObjRENVIVANTemplateArray(intLoop).FaxDWPCode, IntFaxRowNumberCurrent, objCPanel)
                                    If Not ObjRENVIVANRefApp Is Nothing Then
                                        HtPanelContainsValue(objCPanel.Name) = 1
                                    End If

                                    objDDPanel = AddDropDown(ObjRENVIVANRefApp, ObjRENVIVANTemplateArray(intLoop), objCPanel.Name)

                                    If Not IsNothing(objCPanel) Then
                                        ByRefObjPanel = objCPanel.AddPanelRow(objDDPanel.FaxRowNumber)
                                        objCPanel.AddPanelRowRecord(objDDPanel, ObjRENVIVANTemplateArray(intLoop).PositionX, ByRefObjPanel)
                                        objCPanel.ArrFieldDwpCode.Add(ObjRENVIVANTemplateArray(intLoop).FaxDWPCode)
                                        objCPanel.HtTemplateFieldType(ObjRENVIVANTemplateArray(intLoop).FaxDWPCode) = ObjRENVIVANTemplateArray(intLoop)

                                        objDDPanel.BringToFront()
                                    End If

                                    objDDPanel.TabIndex = ObjRENVIVANTemplateArray(intLoop).TabIndex

                                Else
                                    ObjRENVIVANRefApp = Nothing
                                    ObjRENVIVANRefApp = GetReference(ObjRENVIVANTemplateArray(intLoop).FaxDWPCode, ObjRENVIVANTemplateArray(intLoop).GroupInstance)
                                    objDDPanel = New UCSPVDropDown(ObjRENVIVANRefApp, ObjRENVIVANTemplateArray(intLoop).Width, ObjRENVIVANTemplateArray(intLoop).Height, CType(IIf(ObjRENVIVANTemplateArray(intLoop).Multiline = "Y", True, False), Boolean), 5, ObjRENVIVANTemplateArray(intLoop))
                                    objDDPanel.Left = ObjRENVIVANTemplateArray(intLoop).PositionX
                                    objDDPanel.Top = ObjRENVIVANTemplateArray(intLoop).PositionY

                                    If ObjRENVIVANTemplateArray(intLoop).FreezData = True Then
                                        FreezePanel.Controls.Add(objDDPanel)
                                        If NewTop < FreezePanel.Controls(FreezePanel.Controls.Count - 1).Top + FreezePanel.Controls(FreezePanel.Controls.Count - 1).Height Then
                                            NewTop = FreezePanel.Controls(FreezePanel.Controls.Count - 1).Top + FreezePanel.Controls(FreezePanel.Controls.Count - 1).Height
                                        End If

                                        objDDPanel.Freeze = True
                                    Else
                                        objDDPanel.Top = objDDPanel.Top - NewTop
                                        PictureBox1.Controls.Add(objDDPanel)
                                    End If

                                    objDDPanel.TabIndex = ObjRENVIVANTemplateArray(intLoop).TabIndex
                                End If

                                objDDPanel = Nothing

                            ' Group boxes are always placed in the scrolling area, shifted by
                            ' NewTop. They hold no field controls; fields drawn over them are
                            ' separate children of PictureBox1 at their own positions.
                            Case "groupbox"

                                objGrpPanel = New System.Windows.Forms.GroupBox
                                objGrpPanel.Height = ObjRENVIVANTemplateArray(intLoop).Height
                                objGrpPanel.Width = ObjRENVIVANTemplateArray(intLoop).Width
                                objGrpPanel.Left = ObjRENVIVANTemplateArray(intLoop).PositionX
                                objGrpPanel.Top = ObjRENVIVANTemplateArray(intLoop).PositionY - NewTop
                                objGrpPanel.Text = ObjRENVIVANTemplateArray(intLoop).Value
                                objGrpPanel.Font = New Font(ObjRENVIVANTemplateArray(intLoop).FontName, ObjRENVIVANTemplateArray(intLoop).FontSize)
                                objGrpPanel.TabIndex = ObjRENVIVANTemplateArray(intLoop).TabIndex
                                PictureBox1.Controls.Add(objGrpPanel)

                            Case "uccheckbox"

                                If ObjRENVIVANTemplateArray(intLoop).ParentName <> "" And Not IsNothing(ObjRENVIVANTemplateArray(intLoop).ParentName) Then
                                    Dim objCopnPanel As UCSPVCollapsePanel = CType(HtPanels(ObjRENVIVANTemplateArray(intLoop).ParentName), UCSPVCollapsePanel)

                                    ObjRENVIVANRefApp = GetReferencePanel(ObjRENVIVANTemplateArray(intLoop).FaxDWPCode, IntFaxRowNumberCurrent, objCopnPanel)
                                    If Not ObjRENVIVANRefApp Is Nothing Then
                                        HtPanelContainsValue(objCopnPanel.Name) = 1
                                    End If

                                    objCheckBox = AddCheckBox(ObjRENVIVANRefApp, ObjRENVIVANTemplateArray(intLoop), objCopnPanel.Name)

                                    If Not IsNothing(objCopnPanel) Then
                                        ByRefObjPanel = objCopnPanel.AddPanelRow(objCheckBox.FaxRowNumber)
                                        objCopnPanel.AddPanelRowRecord(objCheckBox, ObjRENVIVANTemplateArray(intLoop).PositionX, ByRefObjPanel)
                                        objCopnPanel.ArrFieldDwpCode.Add(ObjRENVIVANTemplateArray(intLoop).FaxDWPCode)
                                        objCopnPanel.HtTemplateFieldType(ObjRENVIVANTemplateArray(intLoop).FaxDWPCode) = ObjRENVIVANTemplateArray(intLoop)

                                        objCheckBox.BringToFront()
                                    End If

                                    objCheckBox.TabIndex = ObjRENVIVANTemplateArray(intLoop).TabIndex

                                Else
                                    ObjRENVIVANRefApp = Nothing
                                    ObjRENVIVANRefApp = GetReference(ObjRENVIVANTemplateArray(intLoop).FaxDWPCode, ObjRENVIVANTemplateArray(intLoop).GroupInstance)

                                    objCheckBox = New UCSPVCheckBox(ObjRENVIVANRefApp, ObjRENVIVANTemplateArray(intLoop).Width, ObjRENVIVANTemplateArray(intLoop).DataType, ObjRENVIVANTemplateArray(intLoop))
                                    objCheckBox.Left = ObjRENVIVANTemplateArray(intLoop).PositionX
                                    objCheckBox.Top = ObjRENVIVANTemplateArray(intLoop).PositionY
                                    objCheckBox.TabIndex = ObjRENVIVANTemplateArray(intLoop).TabIndex

                                    If ObjRENVIVANTemplateArray(intLoop).FreezData = True Then
                                        FreezePanel.Controls.Add(objCheckBox)
                                        If NewTop < FreezePanel.Controls(FreezePanel.Controls.Count - 1).Top + FreezePanel.Controls(FreezePanel.Controls.Count - 1).Height Then
                                            NewTop = FreezePanel.Controls(FreezePanel.Controls.Count - 1).Top + FreezePanel.Controls(FreezePanel.Controls.Count - 1).Height
                                        End If
                                        objCheckBox.Freeze = True
                                    Else
                                        objCheckBox.Top = objCheckBox.Top - NewTop
                                        PictureBox1.Controls.Add(objCheckBox)
                                    End If

                                End If

                                objCheckBox = Nothing

                        End Select
                    Next
                End If
            End If

            'Col added to add the order set columns in the panel
            For hi As Integer = 0 To ArrColStackPanel.Count - 1
                ' Panels join PictureBox1 after every loose control, so they come last in its
                ' Controls collection, which is the order HightlightReference walks.
                PictureBox1.Controls.Add(ArrColStackPanel(hi))
            Next

            ArrRowNumbers = New ArrayList
            IntCount = 1
            blnMatch = False
            strFieldArray = New ArrayList
            ArrRowCollection = New ArrayList

            For intloop2 As Integer = 0 To ArrColStackPanel.Count - 1
                'Get The Collapse Panel Object
                Dim objPanel1 As UCSPVCollapsePanel = DirectCast(ArrColStackPanel(intloop2), UCSPVCollapsePanel)
                'First Set the Index varibale to default values
                IntFaxRowNumberCurrentIndex = 0
                IntLoopCount = 1
                intFaxCount = 0
                strPanelName = objPanel1.Name

                ' Rows from references are built only when a page is selected. With index 0, a
                ' panel keeps just the rows from the template pass, and its HtMaxRowNumber entry
                ' becomes 0.
                If objRENVIVAN.SelectedPageIndex > 0 Then

                    ArrRowCollection = New ArrayList
                    ArrRowNumbers = New ArrayList
                    strFieldArray = New ArrayList
                    blnMatch = False
                    intFaxCount = 0
                    IntToCompare = 0
                    IntCount = 1

                    'Get the page from engagement index and get the reference 
                    objPage = objRENVIVAN.objEngagement.arrRENVIVANPage(objRENVIVAN.SelectedPageIndex)
                    ' DoSortNew runs on the page's reference array before the scan. The row-end
                    ' test below depends on all references of one FaxRowNumber sitting next to
                    ' each other in the array.
                    DoSortNew(objPage.arrRENVIVANReference)
                    ' The start is evaluated once as 0 + 1, so index 0 is skipped. Resetting
                    ' IntCount inside the loop does not move the bounds.
                    For i As Integer = intFaxCount + IntCount To UBound(objPage.arrRENVIVANReference)

                        IntCount = 1

                        If ArrRowCollection.Contains(i) Then
                            Continue For
                        End If

                        'for each row check which fields are associated with the panel row
                        For IntRowNumber As Integer = 0 To objPanel1.ArrFieldDwpCode.Count - 1

                            Dim objtempfieldtmp As RENVIVANTemplateField = CType(objPanel1.HtTemplateFieldType(objPanel1.ArrFieldDwpCode(IntRowNumber)), RENVIVANTemplateField)

                            Dim IntFaxRowNumber As Integer = CInt(objPage.arrRENVIVANReference(i).FaxRowNumber)

                            ' A reference for a row number already seen adds a cell to that
                            ' existing row, and StartFaxRowNumber follows it. Example: references
                            ' (code A, row 2) then (code B, row 2); the first opens row 2 in the
                            ' branch below, and the second lands here.
                            If objPage.arrRENVIVANReference(i).FaxDWPCode = objPanel1.ArrFieldDwpCode(IntRowNumber) _
                                And ArrRowNumbers.Contains(objPage.arrRENVIVANReference(i).FaxRowNumber) _
                                And objPage.arrRENVIVANReference(i).Operation <> RENVIVANReference.OperationEnum.Deleted Then

                                blnMatch = True

                                strFieldArray.Add(objPage.arrRENVIVANReference(i).FaxDWPCode)

                                ObjRENVIVANRefApp = objPage.arrRENVIVANReference(i)
                                intFaxCount = CInt(objPage.arrRENVIVANReference(i).FaxRowNumber)
                                IntToCompare = i
                                IntCount = 1
                                ByRefObjPanel = objPanel1.AddPanelRow(intFaxCount)
                                objPanel1.StartFaxRowNumber = CInt(objPage.arrRENVIVANReference(i).FaxRowNumber)
                                If LCase(objtempfieldtmp.Name) = LCase("UCTextBox") Or LCase(objtempfieldtmp.Name) = LCase("UCDTP") Then
                                    TBobj = Me.AddTextBox(ObjRENVIVANRefApp, objtempfieldtmp, objPanel1.Name)
                                    TBobj.FaxRowNumber = intFaxCount
                                    objPanel1.AddPanelRowRecord(TBobj, objtempfieldtmp.PositionX, ByRefObjPanel)

                                ElseIf LCase(objtempfieldtmp.Name) = LCase("UCComboBox") Then
                                    objDropDown = Me.AddDropDown(ObjRENVIVANRefApp, objtempfieldtmp, objPanel1.Name)
                                    objDropDown.FaxRowNumber = intFaxCount
                                    objPanel1.AddPanelRowRecord(objDropDown, objtempfieldtmp.PositionX, ByRefObjPanel)

                                ElseIf LCase(objtempfieldtmp.Name) = LCase("UCCheckBox") Then
                                    objCheckBox = Me.AddCheckBox(ObjRENVIVANRefApp, objtempfieldtmp, objPanel1.Name)
                                    objCheckBox.FaxRowNumber = intFaxCount
                                    objPanel1.AddPanelRowRecord(objCheckBox, objtempfieldtmp.PositionX, ByRefObjPanel)
                                End If

                                If ArrRowCollection.Contains(i) = False Then
                                    ArrRowCollection.Add(i)
                                End If
                                Exit For
                            End If

                            ' First reference seen for this row number. The number is recorded in
                            ' ArrRowNumbers, AddPanelRow supplies the row panel, and the control
                            ' is bound to the reference. StartFaxRowNumber is not updated on this
                            ' path.
                            If objPage.arrRENVIVANReference(i).FaxDWPCode = objPanel1.ArrFieldDwpCode(IntRowNumber) _
                                And Not ArrRowNumbers.Contains(objPage.arrRENVIVANReference(i).FaxRowNumber) _
                                And objPage.arrRENVIVANReference(i).Operation <> RENVIVANReference.OperationEnum.Deleted Then

                                blnMatch = True

                                strFieldArray.Add(objPage.arrRENVIVANReference(i).FaxDWPCode)
                                ArrRowNumbers.Add(objPage.arrRENVIVANReference(i).FaxRowNumber)
                                intFaxCount = CInt(objPage.arrRENVIVANReference(i).FaxRowNumber)
                                ByRefObjPanel = objPanel1.AddPanelRow(CInt(objPage.arrRENVIVANReference(i).FaxRowNumber))
                                ObjRENVIVANRefApp = objPage.arrRENVIVANReference(i)
                                If LCase(objtempfieldtmp.Name) = LCase("UCTextBox") Or LCase(objtempfieldtmp.Name) = LCase("UCDTP") Then
                                    TBobj = Me.AddTextBox(ObjRENVIVANRefApp, objtempfieldtmp, objPanel1.Name)
                                    objPanel1.AddPanelRowRecord(TBobj, objtempfieldtmp.PositionX, ByRefObjPanel)
                                    IntCount += 1

                                ElseIf LCase(objtempfieldtmp.Name) = LCase("UCComboBox") Then
                                    objDropDown = Me.AddDropDown(ObjRENVIVANRefApp, objtempfieldtmp, objPanel1.Name)
                                    objPanel1.AddPanelRowRecord(objDropDown, objtempfieldtmp.PositionX, ByRefObjPanel)
                                    IntCount += 1

                                ElseIf LCase(objtempfieldtmp.Name) = LCase("UCCheckBox") Then
                                    objCheckBox = Me.AddCheckBox(ObjRENVIVANRefApp, objtempfieldtmp, objPanel1.Name)
                                    objPanel1.AddPanelRowRecord(objCheckBox, objtempfieldtmp.PositionX, ByRefObjPanel)
                                    IntCount += 1
                                End If

                                If ArrRowCollection.Contains(i) = False Then
                                    ArrRowCollection.Add(i)
                                End If
                                Exit For
                            End If

                        Next

                        'When the row ends, add empty fields for the panel fields that have no reference
                        Dim intNextIndex As Integer = i + 1
                        ' At the last reference the look-ahead index is pulled back to i itself,
                        ' which the test below treats as a row end.
                        If UBound(objPage.arrRENVIVANReference) < intNextIndex Then
                            intNextIndex -= 1
                        End If

                        ' A row ends when the next reference has a different FaxRowNumber or when
                        ' i is the last index. Example: indexes 4 and 5 on row 3 and index 6 on
                        ' row 4; at i = 5 the next row number differs, so row 3 is closed and
                        ' padded. blnMatch stays True from any match until a padding step consumes
                        ' it.
                        If intNextIndex = i Or objPage.arrRENVIVANReference(intNextIndex).FaxRowNumber <> objPage.arrRENVIVANReference(i).FaxRowNumber Then
                            If blnMatch Then
                                blnMatch = False
                                For IntFieldNumber As Integer = 0 To objPanel1.ArrFieldDwpCode.Count - 1
                                    Dim objMissingField As RENVIVANTemplateField = CType(objPanel1.HtTemplateFieldType(objPanel1.ArrFieldDwpCode(IntFieldNumber)), RENVIVANTemplateField)
                                    ' strFieldArray is reset only per panel, so a code placed in
                                    ' any earlier row of this panel counts as present. A missing
                                    ' column gets an unbound control carrying the ending row's
                                    ' number, placed at the field's template X.
                                    If Not strFieldArray.Contains(objPanel1.ArrFieldDwpCode(IntFieldNumber)) Then
                                        ByRefObjPanel = objPanel1.AddPanelRow(CInt(objPage.arrRENVIVANReference(i).FaxRowNumber))
                                        ObjRENVIVANRefApp = Nothing
                                        If LCase(objMissingField.Name) = LCase("UCTextBox") Or LCase(objMissingField.Name) = LCase("UCDTP") Then
                                            TBobj = Me.AddTextBox(ObjRENVIVANRefApp, objMissingField, objPanel1.Name)
                                            TBobj.FaxRowNumber = CInt(objPage.arrRENVIVANReference(i).FaxRowNumber)
                                            objPanel1.AddPanelRowRecord(TBobj, objMissingField.PositionX, ByRefObjPanel)
                                            IntCount += 1

                                        ElseIf LCase(objMissingField.Name) = LCase("UCComboBox") Then
                                            objDropDown = Me.AddDropDown(ObjRENVIVANRefApp, objMissingField, objPanel1.Name)
                                            objDropDown.FaxRowNumber = CInt(objPage.arrRENVIVANReference(i).FaxRowNumber)
                                            objPanel1.AddPanelRowRecord(objDropDown, objMissingField.PositionX, ByRefObjPanel)
                                            IntCount += 1

                                        ElseIf LCase(objMissingField.Name) = LCase("UCCheckBox") Then
                                            objCheckBox = Me.AddCheckBox(ObjRENVIVANRefApp, objMissingField, objPanel1.Name)
                                            objCheckBox.FaxRowNumber = CInt(objPage.arrRENVIVANReference(i).FaxRowNumber)
                                            objPanel1.AddPanelRowRecord(objCheckBox, objMissingField.PositionX, ByRefObjPanel)
                                            IntCount += 1
                                        End If

                                        If ArrRowCollection.Contains(i) = False Then
                                            ArrRowCollection.Add(i)
                                        End If
                                        ' Leaving after the first missing column means one row end
                                        ' adds at most one filler cell. The first-row comparison
                                        ' pass below adds further columns to rows that have fewer
                                        ' cells than the first row.
                                        Exit For
                                    End If
                                Next
                            End If
                        End If

                    Next
                End If
                objPage = Nothing
                ' Stores the row number of the last reference placed for this panel, or 0 when
                ' none was placed. The blank-entry step numbers its new row as this value plus
                ' one.
                HtMaxRowNumber(objPanel1.Name) = intFaxCount
            Next

            'Add the fields of the first row that are missing in the other rows of the panel
            For intPanelLoop As Integer = 0 To ArrColStackPanel.Count - 1
                Dim objRowPanel As UCSPVCollapsePanel = CType(ArrColStackPanel(intPanelLoop), UCSPVCollapsePanel)
                ' Controls(1) of a collapse panel is used throughout as the container of its row
                ' panels, with Controls(0) as the first row and each row's children as its cells.
                ' The row count is read once, so cells added here do not change the loop.
                For intRow As Integer = 0 To objRowPanel.Controls(1).Controls.Count - 1
                    ' With a single row there is nothing to compare against.
                    If objRowPanel.Controls(1).Controls.Count = 1 Then
                        Exit For
                    End If

                    ' Only rows with fewer cells than the first row are checked. Example: a first
                    ' row with 4 fields and a row with 2 fields; each of the 4 first-row codes is
                    ' looked up in the shorter row, and any code not found is cloned into it.
                    If objRowPanel.Controls(1).Controls(0).Controls.Count > objRowPanel.Controls(1).Controls(intRow).Controls.Count Then
                        For intFirstCol As Integer = 0 To objRowPanel.Controls(1).Controls(0).Controls.Count - 1
                            objFirstRowControl = objRowPanel.Controls(1).Controls(0).Controls(intFirstCol)
                            For intRowCol As Integer = 0 To objRowPanel.Controls(1).Controls(intRow).Controls.Count - 1
                                objRowControl = objRowPanel.Controls(1).Controls(intRow).Controls(intRowCol)
                                ' Labels carry no template field, so they are skipped on both
                                ' sides of the comparison.
                                If LCase(objRowControl.GetType.Name) = LCase("label") Then
                                    Continue For
                                End If
                                If LCase(objFirstRowControl.GetType.Name) = LCase("label") Then
                                    Continue For
                                End If
                                ' objRowControl and objFirstRowControl are declared As Object, so
                                ' objTemplateField and faxrownumber are resolved at run time. A
                                ' cell type without those members raises, and the outer handler
                                ' reports it.
                                If objRowControl.objTemplateField.FaxDWPCode = objFirstRowControl.objTemplateField.FaxDWPCode Then
                                    blnFieldFound = True
                                    Exit For
                                End If
                                ' Records the row number of each compared cell that does not
                                ' match; a clone placed in this row takes the number of the last
                                ' one seen.
                                IntFaxRowNumberLast = CInt(objRowControl.faxrownumber)
                                blnFieldFound = False
                            Next

                            ' The clone is an unbound copy of the first-row field. Its panel is
                            ' looked up in HtPanels by the source's ParentName, it is placed at
                            ' that field's template X, and it is registered again as a column of
                            ' the panel.
                            If Not blnFieldFound Then
                                If LCase(objFirstRowControl.GetType.Name) = LCase("UCSPVTextBox") Then
                                    objSourceTextBox = CType(objRowPanel.Controls(1).Controls(0).Controls(intFirstCol), UCSPVTextBox)
                                    Dim objTxtPanel As UCSPVCollapsePanel = CType(HtPanels(objSourceTextBox.ParentName), UCSPVCollapsePanel)
                                    ObjRENVIVANRefApp = Nothing
                                    TBobj = AddTextBox(ObjRENVIVANRefApp, objSourceTextBox.objTemplateField, objTxtPanel.Name)
                                    TBobj.FaxRowNumber = IntFaxRowNumberLast
                                    ByRefObjPanel = CType(objRowPanel.Controls(1).Controls(intRow), Panel)
                                    If Not IsNothing(objTxtPanel) Then
                                        objTxtPanel.AddPanelRowRecord(TBobj, objSourceTextBox.objTemplateField.PositionX, ByRefObjPanel)
                                        objTxtPanel.ArrFieldDwpCode.Add(objSourceTextBox.objTemplateField.FaxDWPCode)
                                        objTxtPanel.StartFaxRowNumber = IntFaxRowNumberLast
                                        objTxtPanel.HtTemplateFieldType(objSourceTextBox.objTemplateField.FaxDWPCode) = objSourceTextBox.objTemplateField
                                        TBobj.BringToFront()
                                    End If
                                    TBobj.TabIndex = objSourceTextBox.objTemplateField.TabIndex

                                ElseIf LCase(objFirstRowControl.GetType.Name) = LCase("UCSPVDropDown") Then
                                    objSourceDropDown = CType(objRowPanel.Controls(1).Controls(0).Controls(intFirstCol), UCSPVDropDown)
                                    Dim objDropPanel As UCSPVCollapsePanel = CType(HtPanels(objSourceDropDown.ParentName), UCSPVCollapsePanel)
                                    ObjRENVIVANRefApp = Nothing
                                    objNewDropDown = AddDropDown(ObjRENVIVANRefApp, objSourceDropDown.objTemplateField, objDropPanel.Name)
                                    objNewDropDown.FaxRowNumber = IntFaxRowNumberLast
                                    ByRefObjPanel = CType(objRowPanel.Controls(1).Controls(intRow), Panel)
                                    If Not IsNothing(objDropPanel) Then
                                        objDropPanel.AddPanelRowRecord(objNewDropDown, objSourceDropDown.objTemplateField.PositionX, ByRefObjPanel)
                                        objDropPanel.ArrFieldDwpCode.Add(objSourceDropDown.objTemplateField.FaxDWPCode)
                                        objDropPanel.StartFaxRowNumber = IntFaxRowNumberLast
                                        objDropPanel.HtTemplateFieldType(objSourceDropDown.objTemplateField.FaxDWPCode) = objSourceDropDown.objTemplateField
                                        objNewDropDown.BringToFront()
                                    End If
                                    objNewDropDown.TabIndex = objSourceDropDown.objTemplateField.TabIndex

                                ElseIf LCase(objFirstRowControl.GetType.Name) = LCase("UCSPVCheckBox") Then
                                    objSourceCheckBox = CType(objRowPanel.Controls(1).Controls(0).Controls(intFirstCol), UCSPVCheckBox)
                                    Dim objCheckPanel As UCSPVCollapsePanel = CType(HtPanels(objSourceCheckBox.ParentName), UCSPVCollapsePanel)
                                    ObjRENVIVANRefApp = Nothing
                                    objCheckBox = AddCheckBox(ObjRENVIVANRefApp, objSourceCheckBox.objTemplateField, objCheckPanel.Name)
                                    objCheckBox.FaxRowNumber = IntFaxRowNumberLast
                                    ByRefObjPanel = CType(objRowPanel.Controls(1).Controls(intRow), Panel)
                                    If Not IsNothing(objCheckPanel) Then
                                        objCheckPanel.AddPanelRowRecord(objCheckBox, objSourceCheckBox.objTemplateField.PositionX, ByRefObjPanel)
                                        objCheckPanel.ArrFieldDwpCode.Add(objSourceCheckBox.objTemplateField.FaxDWPCode)
                                        objCheckPanel.StartFaxRowNumber = IntFaxRowNumberLast
                                        objCheckPanel.HtTemplateFieldType(objSourceCheckBox.objTemplateField.FaxDWPCode) = objSourceCheckBox.objTemplateField
                                        objCheckBox.BringToFront()
                                    End If
                                    objCheckBox.TabIndex = objSourceCheckBox.objTemplateField.TabIndex
                                End If
                            End If
                        Next
                    End If
                Next
            Next

            'This code is used to remove empty panels
            For pnlctr As Integer = 0 To ArrColStackPanel.Count - 1
                Dim objColPanel As UCSPVCollapsePanel = ArrColStackPanel(pnlctr)

                ' The row panel named "0" is treated as the placeholder row; the three Add helpers
                ' give row number 0 to controls built without a reference. It is removed only when
                ' other rows exist and none of its controls has a Tag. The first "0" row found
                ' ends the search, so RemoveAt does not disturb the loop index.
                If objColPanel.Controls(1).Controls.Count > 1 Then
                    For fndemptypnl As Integer = 0 To objColPanel.Controls(1).Controls.Count - 1
                        If objColPanel.Controls(1).Controls(fndemptypnl).Name = ("0") Then
                            Dim blnEmptyPanel As Boolean = False
                            For FindRowCtrl As Integer = 0 To objColPanel.Controls(1).Controls(fndemptypnl).Controls.Count - 1
                                ' A non-Nothing Tag is what the code treats as bound data; the
                                ' same Tag is read as a RENVIVANReference when highlighting.
                                ' blnEmptyPanel turns True when such a Tag is found, and the row
                                ' is removed only while it stays False.
                                If Not objColPanel.Controls(1).Controls(fndemptypnl).Controls(FindRowCtrl).Tag Is Nothing Then
                                    blnEmptyPanel = True
                                    Exit For
                                End If
                            Next

                            If blnEmptyPanel = False Then
                                objColPanel.Controls(1).Controls.RemoveAt(fndemptypnl)
                            End If
                            Exit For
                        End If
                    Next
                End If

                ' Restacks the remaining rows without gaps: the first at Top 0, and each next one
                ' at the previous Top plus Height. Example: three rows of height 25 get Tops 0, 25
                ' and 50, closing the space a removed row left.
                For fndemp2 As Integer = 0 To objColPanel.Controls(1).Controls.Count - 1
                    If fndemp2 > 0 Then
                        objColPanel.Controls(1).Controls(fndemp2).Top = objColPanel.Controls(1).Controls(fndemp2 - 1).Top + objColPanel.Controls(1).Controls(fndemp2 - 1).Height
                    Else
                        objColPanel.Controls(1).Controls(fndemp2).Top = 0
                    End If
                Next

            Next

            ' Layout suspended before the template pass resumes here; PictureBox1 stays hidden
            ' until the end of the draw.
            PictureBox1.ResumeLayout()

            'This code is to append a blank layer of fields to the collapse panel
            Try
                ' With the empty handler around this loop, an exception while adding blank rows
                ' skips the blank rows of the remaining panels. The draw still goes on to the
                ' field-pair rules and the freeze formatting.
                For pnlctr As Integer = 0 To ArrColStackPanel.Count - 1

                    Dim objColPanel As UCSPVCollapsePanel = ArrColStackPanel(pnlctr)

                    ' With several rows, a new entry row numbered HtMaxRowNumber + 1 is added and
                    ' the stored value is raised by one. Example: a last placed reference on row 3
                    ' gives a new row 4.
                    If (objColPanel.Controls(1).Controls.Count > 1) Then
                        objColPanel.BlnCollapse = False
                        objColPanel.BlnIsLoaded = False
                        strPanName = objColPanel.Name
                        strCountRow = CStr(HtMaxRowNumber(objColPanel.Name))
                        Dim VarRow As Panel = objColPanel.AddPanelRow(CInt(HtMaxRowNumber(objColPanel.Name)) + 1)
                        HtMaxRowNumber(objColPanel.Name) += 1
                        strCountRow = CStr(HtMaxRowNumber(objColPanel.Name))
                        ' After AddPanelRow the new row is last, so Count - 2 is the last data
                        ' row, and its cells are the models for the blank ones. The column count
                        ' comes from the first row, so the model row is expected to have as many
                        ' cells, which the padding pass aims for.
                        Dim IntCountCol2 As Integer = objColPanel.Controls(1).Controls.Count - 2

                        For intCountCol As Integer = 0 To objColPanel.Controls(1).Controls(0).Controls.Count - 1

                            If LCase(objColPanel.Controls(1).Controls(IntCountCol2).Controls(intCountCol).GetType.ToString) = LCase("WELLETIX.UCSPVTextBox") Or LCase(objColPanel.Controls(1).Controls(0).Controls(intCountCol).GetType.ToString) = LCase("WELLETIX.UCDTP") Then

                                Dim OctxtboxCtr As UCSPVTextBox = DirectCast(objColPanel.Controls(1).Controls(IntCountCol2).Controls(intCountCol), UCSPVTextBox)

                                Dim Text1campo As New UCSPVTextBox(Nothing, OctxtboxCtr.Controls(0).Width, OctxtboxCtr.Height, OctxtboxCtr.BlnMulti, OctxtboxCtr.DataType, Nothing)

                                Text1campo.Left = OctxtboxCtr.objTemplateField.PositionX
                                Text1campo.objTemplateField = OctxtboxCtr.objTemplateField
                                ' Each blank cell is unbound, since it is built with a Nothing
                                ' reference. It uses the model's inner control width and template
                                ' X, and takes the model's row number plus one, for example 3 + 1
                                ' = 4 for a model on row 3.
                                Text1campo.FaxRowNumber = OctxtboxCtr.FaxRowNumber + 1
                                Text1campo.ParentName = strPanName
                                objColPanel.AddPanelRowRecord(Text1campo, Text1campo.Left, VarRow)
                            End If

                            If LCase(objColPanel.Controls(1).Controls(IntCountCol2).Controls(intCountCol).GetType.ToString) = LCase("WELLETIX.UCSPVDropDown") Then

                                Dim objDrop As UCSPVDropDown = DirectCast(objColPanel.Controls(1).Controls(IntCountCol2).Controls(intCountCol), UCSPVDropDown)

                                Dim objDropField As New UCSPVDropDown(Nothing, objDrop.Controls(0).Width, objDrop.Height, False, objDrop.objTemplateField.DataType, objDrop.objTemplateField)

                                objDropField.Left = objDrop.objTemplateField.PositionX
                                objDropField.objTemplateField = objDrop.objTemplateField
                                objDropField.FaxRowNumber = objDrop.FaxRowNumber + 1
                                objDropField.ParentName = strPanName
                                objColPanel.AddPanelRowRecord(objDropField, objDropField.Left, VarRow)

                            End If

                            If LCase(objColPanel.Controls(1).Controls(IntCountCol2).Controls(intCountCol).GetType.ToString) = LCase("WELLETIX.UCSPVCheckbox") Then

                                Dim ObjCheck As UCSPVCheckBox = DirectCast(objColPanel.Controls(1).Controls(IntCountCol2).Controls(intCountCol), UCSPVCheckBox)

                                Dim EntCheckField As New UCSPVCheckBox(Nothing, ObjCheck.Controls(0).Width, ObjCheck.objTemplateField.DataType, ObjCheck.objTemplateField)

                                EntCheckField.Left = ObjCheck.objTemplateField.PositionX
                                EntCheckField.objTemplateField = ObjCheck.objTemplateField
                                EntCheckField.FaxRowNumber = ObjCheck.FaxRowNumber + 1
                                EntCheckField.ParentName = strPanName
                                objColPanel.AddPanelRowRecord(EntCheckField, EntCheckField.Left, VarRow)
                            End If

                        Next

                    ElseIf (objColPanel.Controls(1).Controls.Count = 1) Then

                        ' A panel with a single row gets a blank entry row only when that row
                        ' holds at least one tagged control; a row of unbound placeholders already
                        ' serves for entry.
                        Dim BlHaveRow As Boolean = False

                        For intdtlrw As Integer = 0 To objColPanel.Controls(1).Controls(0).Controls.Count - 1
                            If Not objColPanel.Controls(1).Controls(0).Controls(intdtlrw).Tag Is Nothing Then
                                BlHaveRow = True
                                Exit For
                            End If
                        Next

                        If BlHaveRow = True Then
                            BlHaveRow = False
                            objColPanel.BlnCollapse = False
                            objColPanel.BlnIsLoaded = False
                            strPanName = objColPanel.Name
                            strCountRow = CStr(HtMaxRowNumber(objColPanel.Name))

                            Dim VarRow1 As Panel = objColPanel.AddPanelRow(CInt(HtMaxRowNumber(objColPanel.Name)) + 1)

                            HtMaxRowNumber(objColPanel.Name) += 1

                            strCountRow = CStr(HtMaxRowNumber(objColPanel.Name))

                            For intCountCol As Integer = 0 To objColPanel.Controls(1).Controls(0).Controls.Count - 1
                                If LCase(objColPanel.Controls(1).Controls(0).Controls(intCountCol).GetType.ToString) = LCase("WELLETIX.UCSPVTextBox") Or LCase(objColPanel.Controls(1).Controls(0).Controls(intCountCol).GetType.ToString) = LCase("WELLETIX.UCDTP") Then

                                    Dim OctxtboxCtr As UCSPVTextBox = DirectCast(objColPanel.Controls(1).Controls(0).Controls(intCountCol), UCSPVTextBox)

                                    Dim Text1campo As New UCSPVTextBox(Nothing, OctxtboxCtr.Controls(0).Width, OctxtboxCtr.Height, OctxtboxCtr.BlnMulti, OctxtboxCtr.DataType, Nothing)

                                    Text1campo.Left = OctxtboxCtr.objTemplateField.PositionX
                                    Text1campo.objTemplateField = OctxtboxCtr.objTemplateField
                                    Text1campo.FaxRowNumber = OctxtboxCtr.FaxRowNumber + 1
                                    Text1campo.ParentName = strPanName
                                    objColPanel.AddPanelRowRecord(Text1campo, Text1campo.Left, VarRow1)
                                End If
                                If LCase(objColPanel.Controls(1).Controls(0).Controls(intCountCol).GetType.ToString) = LCase("WELLETIX.UCSPVDropDown") Then

                                    Dim objDrop As UCSPVDropDown = DirectCast(objColPanel.Controls(1).Controls(0).Controls(intCountCol), UCSPVDropDown)

                                    Dim objDropField As New UCSPVDropDown(Nothing, objDrop.Controls(0).Width, objDrop.Height, False, objDrop.objTemplateField.DataType, objDrop.objTemplateField)

                                    objDropField.Left = objDrop.objTemplateField.PositionX
                                    objDropField.objTemplateField = objDrop.objTemplateField
                                    objDropField.FaxRowNumber = objDrop.FaxRowNumber + 1
                                    objDropField.ParentName = strPanName
                                    objColPanel.AddPanelRowRecord(objDropField, objDropField.Left, VarRow1)

                                End If

                                If LCase(objColPanel.Controls(1).Controls(0).Controls(intCountCol).GetType.ToString) = LCase("WELLETIX.UCSPVCheckbox") Then

                                    Dim ObjCheck As UCSPVCheckBox = DirectCast(objColPanel.Controls(1).Controls(0).Controls(intCountCol), UCSPVCheckBox)

                                    Dim EntCheckField As New UCSPVCheckBox(Nothing, ObjCheck.Controls(0).Width, ObjCheck.objTemplateField.DataType, ObjCheck.objTemplateField)

                                    EntCheckField.Left = ObjCheck.objTemplateField.PositionX
                                    EntCheckField.objTemplateField = ObjCheck.objTemplateField
                                    EntCheckField.FaxRowNumber = ObjCheck.FaxRowNumber + 1
                                    EntCheckField.ParentName = strPanName
                                    HtMaxRowNumber(objColPanel.Name) = CInt(strCountRow)
                                    objColPanel.AddPanelRowRecord(EntCheckField, EntCheckField.Left, VarRow1)

                                End If

                            Next

                        End If

                    End If

                    ' Both branches clear BlnCollapse for the panels they extend, so LabelClick
                    ' runs here for panels whose flag is still set, such as those that received no
                    ' blank row.
                    If objColPanel.BlnCollapse = True Then
                        objColPanel.LabelClick()
                    End If
                Next
            Catch exp As Exception

            End Try

            ' Field-pair rule, applied to the first row of each panel. If that row holds a bound
            ' fax.k20.036 or fax.k65.063 reference, its VerifiedValue decides how the partner
            ' field FAX.K65.064 or fax.k20.037 is shown. Codes are compared case-insensitively.
            For intDRow As Integer = 0 To ArrColStackPanel.Count - 1
                Dim objColPanel3 As UCSPVCollapsePanel = DirectCast(ArrColStackPanel(intDRow), UCSPVCollapsePanel)
                Dim BlchkPanel1 As Boolean = False
                Dim blnPanel2 As Boolean = False
                ' Only the first row is searched, and the first matching code decides; panels
                ' without rows are left unchanged.
                If objColPanel3.Controls(1).Controls.Count > 0 Then

                    For intPanetlContrrol1 As Integer = 0 To objColPanel3.Controls(1).Controls(0).Controls.Count - 1
                        objrefSPvret = objColPanel3.Controls(1).Controls(0).Controls(intPanetlContrrol1).Tag

                        If Not objrefSPvret Is Nothing Then
                            If LCase(objrefSPvret.FaxDWPCode) = LCase("fax.k20.036") Or LCase(objrefSPvret.FaxDWPCode) = LCase("fax.k65.063") Then
                                BlchkPanel1 = True
                                If objrefSPvret.VerifiedValue = "A" Then
                                    blnPanel2 = True
                                Else
                                    blnPanel2 = False
                                End If
                                Exit For

                            End If
                        End If
                    Next

                End If

                If BlchkPanel1 = True Then
                    If blnPanel2 = True Then
                        ' When the controlling value is "A", a bound partner drop-down is replaced
                        ' by a right-aligned text box 20 px narrower. A bound partner text box is
                        ' instead replaced by a drop-down 20 px narrower. Each replacement keeps
                        ' the Tag, row number, left position and FaxDwpCode, is appended at the
                        ' end of the row, and stops the loop.
                        For inttext As Integer = 0 To objColPanel3.Controls(1).Controls(0).Controls.Count - 1
                            objrefSPvret = objColPanel3.Controls(1).Controls(0).Controls(inttext).Tag

                            If Not objrefSPvret Is Nothing Then
                                If LCase(objrefSPvret.FaxDWPCode) = LCase("FAX.K65.064") Or LCase(objrefSPvret.FaxDWPCode) = LCase("fax.k20.037") Then
                                    If LCase(objColPanel3.Controls(1).Controls(0).Controls(inttext).GetType.Name) = LCase("UCSPVDropDown") Then

                                        Dim objdrop2 As UCSPVDropDown = DirectCast(objColPanel3.Controls(1).Controls(0).Controls(inttext), UCSPVDropDown)

                                        Dim VarTextcamp As New UCSPVTextBox(objdrop2.Tag, objdrop2.Width - 20, objdrop2.Height, False, objdrop2.objTemplateField.DataType, Nothing)
                                        VarTextcamp.FaxRowNumber = objdrop2.FaxRowNumber
                                        objColPanel3.Controls(1).Controls(0).Controls.Remove(objColPanel3.Controls(1).Controls(0).Controls(inttext))
                                        objColPanel3.Controls(1).Controls(0).Controls.Add(VarTextcamp)
                                        VarTextcamp.Left = objdrop2.Left
                                        VarTextcamp.ObjTextBox.TextAlign = HorizontalAlignment.Right
                                        VarTextcamp.FaxDwpCode = objdrop2.FaxDwpCode
                                        TemplateFieldObj = VarTextcamp.objTemplateField
                                        Exit For

                                    ElseIf LCase(objColPanel3.Controls(1).Controls(0).Controls(inttext).GetType.Name) = LCase("UCSPVTextBox") Then

                                        Dim OctxtboxCtr As UCSPVTextBox = DirectCast(objColPanel3.Controls(1).Controls(0).Controls(inttext), UCSPVTextBox)

                                        Dim objdrop2 As New UCSPVDropDown(OctxtboxCtr.Tag, OctxtboxCtr.Width - 20, OctxtboxCtr.Height, False, OctxtboxCtr.objTemplateField.DataType, OctxtboxCtr.objTemplateField)
                                        objdrop2.FaxRowNumber = OctxtboxCtr.FaxRowNumber
                                        objColPanel3.Controls(1).Controls(0).Controls.Remove(objColPanel3.Controls(1).Controls(0).Controls(inttext))
                                        objColPanel3.Controls(1).Controls(0).Controls.Add(objdrop2)
                                        objdrop2.Left = OctxtboxCtr.Left
                                        objdrop2.FaxDwpCode = OctxtboxCtr.FaxDwpCode
                                        TemplateFieldObj = objdrop2.objTemplateField
                                        Exit For

                                    End If
                                End If

                            Else

                                ' For an untagged cell, a text box is swapped for a drop-down when
                                ' the cell before it has a Tag whose VerifiedValue is "A". The
                                ' check compares the control's ToString text with the full type
                                ' name. Removing and re-adding keeps the count, so the loop bounds
                                ' still hold, but the new drop-down moves to the end of the row.
                                If objColPanel3.Controls(1).Controls(0).Controls(inttext).ToString = "WELLETIX.UCSPVTextBox" Then

                                    If objColPanel3.Controls(1).Controls(0).Controls(inttext - 1).Tag.VerifiedValue = "A" Then
                                        Dim objTxt As UCSPVTextBox = DirectCast(objColPanel3.Controls(1).Controls(0).Controls(inttext), UCSPVTextBox)
                                        Dim objDrop1 As New UCSPVDropDown(objTxt.Tag, objTxt.Width - 20, objTxt.Height, False, objTxt.objTemplateField.DataType, objTxt.objTemplateField)

                                        objDrop1.FaxRowNumber = objTxt.FaxRowNumber
                                        objColPanel3.Controls(1).Controls(0).Controls.Remove(objColPanel3.Controls(1).Controls(0).Controls(inttext))
                                        objColPanel3.Controls(1).Controls(0).Controls.Add(objDrop1)
                                        objDrop1.Left = objTxt.Left
                                        objDrop1.FaxDwpCode = objTxt.FaxDwpCode
                                        TemplateFieldObj = objDrop1.objTemplateField

                                    End If

                                End If

                            End If

                        Next
                    Else

                        ' When the controlling value is not "A", the partner keeps its type; if it
                        ' is a text box, only its text is right-aligned.
                        For inttext As Integer = 0 To objColPanel3.Controls(1).Controls(0).Controls.Count - 1
                            objrefSPvret = objColPanel3.Controls(1).Controls(0).Controls(inttext).Tag
                            If Not objrefSPvret Is Nothing Then
                                If LCase(objrefSPvret.FaxDWPCode) = LCase("FAX.K65.064") Or LCase(objrefSPvret.FaxDWPCode) = LCase("fax.k20.037") Then
                                    If LCase(objColPanel3.Controls(1).Controls(0).Controls(inttext).GetType.Name) = LCase("UCSPVTextBox") Then
                                        Dim objtext1 As UCSPVTextBox = DirectCast(objColPanel3.Controls(1).Controls(0).Controls(inttext), UCSPVTextBox)
                                        objtext1.ObjTextBox.TextAlign = HorizontalAlignment.Right
                                        Exit For
                                    End If

                                End If
                            End If
                        Next
                    End If
                End If

            Next

            For panelcol123 As Integer = 0 To ArrColStackPanel.Count - 1

                Dim objCollapsePanel As UCSPVCollapsePanel = DirectCast(ArrColStackPanel(panelcol123), UCSPVCollapsePanel)

                ' Panels left with exactly one row get fixed row numbers by panel name: the LTDTL
                ' row becomes 101 and the OTHDTL row 201. The number is written both to the row's
                ' Name and to every field's FaxRowNumber, so the two agree. StrErrMsg holds the
                ' lowercased panel name, and errors for each panel are dropped by the empty
                ' handler.
                If objCollapsePanel.Controls(1).Controls.Count() = 1 Then
                    Try
                        Dim StrErrMsg As String = LCase(objCollapsePanel.Name)

                        If StrErrMsg = LCase("LTDTL") Then
                            ' For LTDTL the renumbering runs only when the row is a plain Panel.
                            ' OTHDTL casts without that check, so a row of another type raises
                            ' into the empty handler.
                            If LCase(objCollapsePanel.Controls(1).Controls(0).GetType.ToString) = LCase("System.Windows.Forms.Panel") Then
                                Dim ObjPan As Panel = CType(objCollapsePanel.Controls(1).Controls(0), Panel)
                                ObjPan.Name = "101"

                                For clctrs2 As Integer = 0 To objCollapsePanel.Controls(1).Controls(0).Controls.Count - 1

                                    If LCase(objCollapsePanel.Controls(1).Controls(0).Controls(clctrs2).GetType.ToString) = LCase("WELLETIX.UCSPVTextBox") Or LCase(objCollapsePanel.Controls(1).Controls(0).Controls(clctrs2).GetType.ToString) = LCase("WELLETIX.UCDTP") Then
                                        Dim objRowTextBox As UCSPVTextBox = DirectCast(objCollapsePanel.Controls(1).Controls(0).Controls(clctrs2), UCSPVTextBox)
                                        objRowTextBox.FaxRowNumber = CInt("101")
                                    ElseIf LCase(objCollapsePanel.Controls(1).Controls(0).Controls(clctrs2).GetType.ToString) = LCase("WELLETIX.UCSPVDropDown") Then
                                        Dim objRowDropDown As UCSPVDropDown = DirectCast(objCollapsePanel.Controls(1).Controls(0).Controls(clctrs2), UCSPVDropDown)
                                        objRowDropDown.FaxRowNumber = CInt("101")
                                    ElseIf LCase(objCollapsePanel.Controls(1).Controls(0).Controls(clctrs2).GetType.ToString) = LCase("WELLETIX.UCSPVCheckbox") Then
                                        Dim objRowCheckBox As UCSPVCheckBox = DirectCast(objCollapsePanel.Controls(1).Controls(0).Controls(clctrs2), UCSPVCheckBox)
                                        objRowCheckBox.FaxRowNumber = CInt("101")
                                    End If
                                Next

                            End If

                        ElseIf StrErrMsg = LCase("OTHDTL") Then

                            Dim ObjPan As Panel = CType(objCollapsePanel.Controls(1).Controls(0), Panel)
                            ObjPan.Name = "201"

                            For clctrs As Integer = 0 To objCollapsePanel.Controls(1).Controls(0).Controls.Count - 1

                                If LCase(objCollapsePanel.Controls(1).Controls(0).Controls(clctrs).GetType.ToString) = LCase("WELLETIX.UCSPVTextBox") Or LCase(objCollapsePanel.Controls(1).Controls(0).Controls(clctrs).GetType.ToString) = LCase("WELLETIX.UCDTP") Then
                                    Dim objRowTextBox As UCSPVTextBox = DirectCast(objCollapsePanel.Controls(1).Controls(0).Controls(clctrs), UCSPVTextBox)
                                    objRowTextBox.FaxRowNumber = CInt("201")
                                ElseIf LCase(objCollapsePanel.Controls(1).Controls(0).Controls(clctrs).GetType.ToString) = LCase("WELLETIX.UCSPVDropDown") Then
                                    Dim objRowDropDown As UCSPVDropDown = DirectCast(objCollapsePanel.Controls(1).Controls(0).Controls(clctrs), UCSPVDropDown)
                                    objRowDropDown.FaxRowNumber = CInt("201")
                                ElseIf LCase(objCollapsePanel.Controls(1).Controls(0).Controls(clctrs).GetType.ToString) = LCase("WELLETIX.UCSPVCheckbox") Then
                                    Dim objRowCheckBox As UCSPVCheckBox = DirectCast(objCollapsePanel.Controls(1).Controls(0).Controls(clctrs), UCSPVCheckBox)
                                    objRowCheckBox.FaxRowNumber = CInt("201")
                                End If
                            Next
                        End If

                    Catch exp As Exception

                    End Try

                End If

            Next

            ' Sizes the frozen area and the splitter from the frozen controls before the scrolling
            ' area is shown.
            FormatControlsForFreezeData()
            PictureBox1.Show()

            TBobj = Nothing
            objLbl = Nothing
            objGrpPanel = Nothing
            ObjRENVIVANRefApp = Nothing
            objCheckBox = Nothing
            objSourceTextBox = Nothing
            objSourceDropDown = Nothing
            objNewDropDown = Nothing
            objSourceCheckBox = Nothing
        Catch ex As Exception
            ' Any exception not handled inside is shown with its full text, including the stack
            ' trace, under StrEMsgTitle.
            MessageBox.Show(ex.ToString, StrEMsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Builds an unplaced text box for a panel cell. Size, multiline flag, data type, tab order, X
    ''' position and FaxDwpCode come from the template field, and ParentName comes from the caller.
    ''' The row number is the reference's FaxRowNumber, or 0 without a reference, which puts unbound
    ''' cells on row 0. Top is left to the caller's AddPanelRowRecord.
    ''' </summary>
    Private Function AddTextBox(ByVal ObjRef As RENVIVANReference, ByVal arrRENVIVANTemplateFields As RENVIVANTemplateField, ByVal ParentName As String) As UCSPVTextBox
        Dim TBobj As UCSPVTextBox

        TBobj = New UCSPVTextBox(ObjRef, arrRENVIVANTemplateFields.Width, arrRENVIVANTemplateFields.Height, IIf(arrRENVIVANTemplateFields.Multiline = "Y", True, False), arrRENVIVANTemplateFields.DataType, Nothing)
        TBobj.ParentName = ParentName
        TBobj.objTemplateField = arrRENVIVANTemplateFields
        TBobj.Left = arrRENVIVANTemplateFields.PositionX
        TBobj.TabIndex = arrRENVIVANTemplateFields.TabIndex
        TBobj.FaxDwpCode = arrRENVIVANTemplateFields.FaxDWPCode
        If Not ObjRef Is Nothing Then
            TBobj.FaxRowNumber = ObjRef.FaxRowNumber
        Else
            TBobj.FaxRowNumber = 0
        End If

        Return TBobj
    End Function

    ''' <summary>
    ''' Drop-down counterpart of AddTextBox. Left is not set here and FaxDwpCode is not copied;
    ''' callers pass the template X to AddPanelRowRecord instead. The template goes to the
    ''' constructor and is also assigned to objTemplateField.
    ''' </summary>
    Private Function AddDropDown(ByVal ObjRef As RENVIVANReference, ByVal arrRENVIVANTemplateFields As RENVIVANTemplateField, ByVal ParentName As String) As UCSPVDropDown
        Dim objDDobj As UCSPVDropDown
        objDDobj = New UCSPVDropDown(ObjRef, arrRENVIVANTemplateFields.Width, arrRENVIVANTemplateFields.Height, IIf(arrRENVIVANTemplateFields.Multiline = "Y", True, False), arrRENVIVANTemplateFields.DataType, arrRENVIVANTemplateFields)
        objDDobj.ParentName = ParentName
        objDDobj.objTemplateField = arrRENVIVANTemplateFields
        objDDobj.TabIndex = arrRENVIVANTemplateFields.TabIndex
        If Not ObjRef Is Nothing Then
            objDDobj.FaxRowNumber = ObjRef.FaxRowNumber
        Else
            objDDobj.FaxRowNumber = 0
        End If

        Return objDDobj
    End Function

    ''' <summary>
    ''' Check-box counterpart. It takes a width but no height from the template and, like
    ''' AddDropDown, leaves Left to AddPanelRowRecord.
    ''' </summary>
    Private Function AddCheckBox(ByVal ObjRef As RENVIVANReference, ByVal arrRENVIVANTemplateFields As RENVIVANTemplateField, ByVal ParentName As String) As UCSPVCheckBox
        Dim objCBobj As UCSPVCheckBox
        objCBobj = New UCSPVCheckBox(ObjRef, arrRENVIVANTemplateFields.Width, arrRENVIVANTemplateFields.DataType, arrRENVIVANTemplateFields)

        objCBobj.ParentName = ParentName
        objCBobj.objTemplateField = arrRENVIVANTemplateFields

        objCBobj.TabIndex = arrRENVIVANTemplateFields.TabIndex

        If Not ObjRef Is Nothing Then
            objCBobj.FaxRowNumber = ObjRef.FaxRowNumber
        Else
            objCBobj.FaxRowNumber = 0
        End If

        Return objCBobj
    End Function

    ''' <summary>
    ''' Returns the first non-deleted reference on the selected page whose FaxDWPCode and
    ''' FaxRowNumber both match, scanning from index 1, so index 0 is never checked. Returns Nothing
    ''' when no page is selected or nothing matches. DoSortNew runs on every call before the scan.
    ''' </summary>
    Private Function GetReference(ByVal strFaxDWPCode As String, ByVal intFaxRowNumber As Integer) As Object
        Dim objReference As RENVIVANReference
        Dim objPage As RENVIVANPage
        If objRENVIVAN.SelectedPageIndex > 0 Then
            'then get the page from the engagement index and get the reference 
            objPage = objRENVIVAN.objEngagement.arrRENVIVANPage(objRENVIVAN.SelectedPageIndex)
            DoSortNew(objPage.arrRENVIVANReference)
            For i As Integer = 1 To UBound(objPage.arrRENVIVANReference)
                If objPage.arrRENVIVANReference(i).FaxDWPCode = strFaxDWPCode And objPage.arrRENVIVANReference(i).FaxRowNumber = intFaxRowNumber And objPage.arrRENVIVANReference(i).Operation <> RENVIVANReference.OperationEnum.Deleted Then
                    objReference = objPage.arrRENVIVANReference(i)
                    Exit For
                End If
            Next
        End If
        objPage = Nothing
        Return objReference
    End Function

    ''' <summary>
    ''' Panel version of GetReference with the same match rule, except the scan starts at
    ''' IntFaxRowNumberCurrentIndex + IntLoopCount, so consecutive calls move forward. Example:
    ''' after a match at index 5 the next search begins at 6, and a reference at index 3 is not
    ''' found, leaving that field unbound. On a match it stores the index and row number in the
    ''' shared fields and sets ByRefObjPanel from ObjP.AddPanelRow, so ObjP must not be Nothing
    ''' then.
    ''' </summary>
    Private Function GetReferencePanel(ByVal strFaxDWPCode As String, ByVal intFaxRowNumber As Integer, ByVal ObjP As UCSPVCollapsePanel) As Object
        Dim objReference As RENVIVANReference
        Dim objPage As RENVIVANPage
        If objRENVIVAN.SelectedPageIndex > 0 Then
            'then get the page from the engagement index and get the reference 
            objPage = objRENVIVAN.objEngagement.arrRENVIVANPage(objRENVIVAN.SelectedPageIndex)
            DoSortNew(objPage.arrRENVIVANReference)
            For i As Integer = IntFaxRowNumberCurrentIndex + IntLoopCount To UBound(objPage.arrRENVIVANReference)
                If objPage.arrRENVIVANReference(i).FaxDWPCode = strFaxDWPCode And objPage.arrRENVIVANReference(i).FaxRowNumber = intFaxRowNumber And objPage.arrRENVIVANReference(i).Operation <> RENVIVANReference.OperationEnum.Deleted Then
                    objReference = objPage.arrRENVIVANReference(i)
                    IntFaxRowNumberCurrent = CInt(objPage.arrRENVIVANReference(i).FaxRowNumber)
                    IntFaxRowNumberCurrentIndex = i
                    IntLoopCount = 1
                    ByRefObjPanel = ObjP.AddPanelRow(CInt(objPage.arrRENVIVANReference(i).FaxRowNumber))
                    Exit For
                End If
            Next
        End If
        objPage = Nothing
        Return objReference
    End Function

    ''' <summary>
    ''' Finds the drawn control whose Tag reference has ID intRefID and calls its
    ''' HighlightReference; blnRemoveUncertain is passed to text boxes and drop-downs only. Nothing
    ''' happens while objRENVIVAN is populating values or after a validation failure. Loose controls
    ''' and every row of each collapse panel in PictureBox1 are searched first, then FreezePanel.
    ''' </summary>
    Public Sub HightlightReference(ByVal intRefID As Integer, Optional ByVal blnRemoveUncertain As Boolean = False)
        Dim objRef As RENVIVANReference
        If objRENVIVAN.blnPopulatevalue Then
            Exit Sub
        ElseIf objRENVIVAN.blnIsAnyValidationFailed Then
            Exit Sub
        End If

        ' objRef is always Nothing at this point, so the scrolling area is always searched.
        If objRef Is Nothing Then
            For i As Integer = 0 To PictureBox1.Controls.Count - 1
                ' Tag is converted late-bound into a RENVIVANReference variable, so Tags are
                ' expected to hold references or Nothing.
                objRef = PictureBox1.Controls(i).Tag

                ' Collapse panels are recognised by type name and searched row by row; any other
                ' control is matched directly on its own Tag.
                If LCase(PictureBox1.Controls(i).GetType.Name) = LCase("UCSPVCollapsePanel") Then
                    Dim objP As UCSPVCollapsePanel = CType(PictureBox1.Controls(i), UCSPVCollapsePanel)

                    If Not objP Is Nothing Then
                        For j As Integer = 0 To objP.Controls(1).Controls.Count - 1
                            Dim objPane As Panel = CType(objP.Controls(1).Controls(j), Panel)
                            If Not objPane Is Nothing Then
                                ' Exit For here leaves only the cell loop. The row and panel loops
                                ' continue, so objRef ends on the Tag of the last control visited
                                ' in PictureBox1, and that value decides whether FreezePanel is
                                ' searched.
                                For K As Integer = 0 To objPane.Controls.Count - 1
                                    objRef = CType(objPane.Controls(K).Tag, RENVIVANReference)
                                    If Not objRef Is Nothing Then
                                        If objRef.ID = intRefID Then
                                            Dim strCtrlName As String

                                            strCtrlName = objPane.Controls(K).GetType.Name

                                            ' Dispatch is by exact type name; controls of other
                                            ' types with a matching Tag are passed over.
                                            If strCtrlName = "UCSPVTextBox" Then
                                                DirectCast(objPane.Controls(K), UCSPVTextBox).HighlightReference(blnRemoveUncertain)
                                                Exit For
                                            ElseIf strCtrlName = "UCSPVCheckBox" Then
                                                DirectCast(objPane.Controls(K), UCSPVCheckBox).HighlightReference()
                                                Exit For
                                            ElseIf strCtrlName = "UCSPVDropDown" Then
                                                DirectCast(objPane.Controls(K), UCSPVDropDown).HighlightReference(blnRemoveUncertain)
                                                Exit For
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    End If
                Else
                    If Not objRef Is Nothing Then
                        If objRef.ID = intRefID Then
                            Dim strCtrlName As String
                            strCtrlName = PictureBox1.Controls(i).GetType.Name

                            If strCtrlName = "UCSPVTextBox" Then
                                DirectCast(PictureBox1.Controls(i), UCSPVTextBox).HighlightReference(blnRemoveUncertain)
                                Exit For
                            ElseIf strCtrlName = "UCSPVCheckBox" Then
                                DirectCast(PictureBox1.Controls(i), UCSPVCheckBox).HighlightReference()
                                Exit For
                            ElseIf strCtrlName = "UCSPVDropDown" Then
                                DirectCast(PictureBox1.Controls(i), UCSPVDropDown).HighlightReference(blnRemoveUncertain)
                                Exit For
                            End If
                        End If
                    End If

                End If
            Next
        End If

        If objRef Is Nothing OrElse objRef.ID <> intRefID Then
            ' The frozen area is searched only when the first search did not end on the
            ' requested reference.
            For i As Integer = 0 To FreezePanel.Controls.Count - 1
                objRef = FreezePanel.Controls(i).Tag

                If Not objRef Is Nothing Then
                    If objRef.ID = intRefID Then
                        Dim strCtrlName As String
                        strCtrlName = FreezePanel.Controls(i).GetType.Name

                        If strCtrlName = "UCSPVTextBox" Then
                            DirectCast(FreezePanel.Controls(i), UCSPVTextBox).HighlightReference(blnRemoveUncertain)
                            Exit For
                        ElseIf strCtrlName = "UCSPVCheckBox" Then
                            DirectCast(FreezePanel.Controls(i), UCSPVCheckBox).HighlightReference()
                            Exit For
                        ElseIf strCtrlName = "UCSPVDropDown" Then
                            DirectCast(FreezePanel.Controls(i), UCSPVDropDown).HighlightReference(blnRemoveUncertain)
                            Exit For
                        End If
                    End If
                End If
            Next
        End If
    End Sub

    Public Sub HighlightNextUnceratinField(ByVal intRefID As Integer)
    End Sub

    ''' <summary>
    ''' Returning the current AutoScrollPosition keeps the view where it is when a child control
    ''' gains focus, instead of the default scroll that brings the focused control into view.
    ''' </summary>
    Protected Overrides Function ScrollToControl(ByVal activeControl As System.Windows.Forms.Control) As System.Drawing.Point
        Return AutoScrollPosition
    End Function

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PictureBox1.Focus()
    End Sub

    ''' <summary>
    ''' Shows FreezePanel only when it has controls, and picks the one with the greatest Top (ties
    ''' go to the later index because the test is &gt;=). That control's bottom edge becomes
    ''' SplitterHeight, and that value plus 10 px becomes the FreezePanel height. Example: frozen
    ''' controls at Top 0 and Top 30, both 20 high, give SplitterHeight 50 and a panel height of 60.
    ''' The splitter is unlocked only while its distance is set, then locked again. An exception in
    ''' these steps is ignored, and the steps after it are skipped.
    ''' </summary>
    Public Sub FormatControlsForFreezeData()
        Try
            Dim ind As Integer
            If FreezePanel.Controls.Count > 0 Then
                FreezePanel.Visible = True
                For i As Integer = 0 To FreezePanel.Controls.Count - 1
                    If FreezePanel.Controls(i).Top >= FreezePanel.Controls(ind).Top Then
                        ind = i
                    End If
                Next
                SplitterHeight = FreezePanel.Controls(ind).Top + FreezePanel.Controls(ind).Height
                FreezePanel.Height = FreezePanel.Controls(ind).Top + FreezePanel.Controls(ind).Height + 10
            Else
                SplitterHeight = 0
                FreezePanel.Visible = False
            End If
            SplitContainer1.IsSplitterFixed = False
            SplitContainer1.SplitterDistance = SplitterHeight
            SplitContainer1.IsSplitterFixed = True
            PictureBox1.AutoScroll = True
        Catch exp As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Moves FreezePanel into the non-scrolling Panel1 and PictureBox1 into the auto-scrolling
    ''' Panel2, both docked to fill, so frozen fields stay in place while the rest scrolls. Each
    ''' half is cleared first so only its host remains in it. The fixed splitter's distance is set
    ''' later by FormatControlsForFreezeData.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()

        SplitContainer1.Panel1.Controls.Clear()
        SplitContainer1.Panel1.AutoScroll = False
        FreezePanel.Dock = DockStyle.Fill
        SplitContainer1.Panel1.Controls.Add(FreezePanel)

        SplitContainer1.Panel2.Controls.Clear()
        SplitContainer1.Panel2.AutoScroll = True
        PictureBox1.Dock = DockStyle.Fill
        SplitContainer1.Panel2.Controls.Add(PictureBox1)
        SplitContainer1.IsSplitterFixed = True
        SplitContainer1.Dock = DockStyle.Fill
        SplitContainer1.BringToFront()
    End Sub
    Private Sub UCSPVInputForm_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Try
            ' Resizing can move the splitter, so the height from the last freeze formatting is
            ' restored when it differs. With SplitterHeight 0, meaning nothing is frozen, the
            ' current distance is left as it is.
            If SplitterHeight <> 0 Then
                If SplitContainer1.SplitterDistance <> SplitterHeight Then
                    SplitContainer1.IsSplitterFixed = False
                    SplitContainer1.SplitterDistance = SplitterHeight
                    SplitContainer1.IsSplitterFixed = True
                End If
            End If

        Catch exp As Exception

        End Try


    End Sub

    ''' <summary>
    ''' This class will override the Label object and its Property and method so as to satisfy the condition of visibility. 
    ''' </summary>
    ''' <remarks></remarks>
    Public Class MyLabel
        Inherits Label
        ''' <summary>
        ''' Angle in degrees; only values above 0 switch painting to the rotated path.
        ''' </summary>
        Private intRotationAngle As Integer

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Set to True by DrawControls for labels placed in FreezePanel.
        ''' </summary>
        Private _freeze As Boolean
        Public Property Freeze() As Boolean
            Get
                Return _freeze
            End Get
            Set(ByVal value As Boolean)
                _freeze = value
            End Set
        End Property

        Public Property RotationAngle() As Integer
            Get
                Return intRotationAngle
            End Get
            Set(ByVal value As Integer)
                intRotationAngle = value
            End Set
        End Property

        ''' <summary>
        ''' For a positive angle the text is drawn by hand, rotated and centered in the client area.
        ''' Base painting, which honours TextAlign, is used only for 0 or negative angles. The
        ''' background is still painted by OnPaintBackground in both cases.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            If intRotationAngle > 0 Then
                Dim txtW As Double = e.Graphics.MeasureString(Me.Text, Me.Font).Width
                Dim txtH As Double = e.Graphics.MeasureString(Me.Text, Me.Font).Height
                ' Mod 360 keeps the trigonometry within one turn. RotateTransform gets the raw
                ' angle, which gives the same rotation.
                Dim angleInRadians As Double = (intRotationAngle Mod 360) / 180 * Math.PI
                Dim labelBrush As Brush = New SolidBrush(Me.ForeColor)
                ' The translation puts the text origin where the rotated text box ends up
                ' centered. Example at 90 degrees (sin 1, cos 0): the origin moves to ((W + h) /
                ' 2, (H - w) / 2). The clockwise turn makes the text run downward and extend h to
                ' the left, so it spans (W - h)/2 to (W + h)/2 across and (H - w)/2 to (H + w)/2
                ' down.
                e.Graphics.TranslateTransform(CInt((Me.ClientRectangle.Width + txtH * Math.Sin(angleInRadians) - txtW * Math.Cos(angleInRadians)) / 2), CInt((Me.ClientRectangle.Height - txtH * Math.Cos(angleInRadians) - txtW * Math.Sin(angleInRadians)) / 2))
                e.Graphics.RotateTransform(intRotationAngle)
                e.Graphics.DrawString(Me.Text, Me.Font, labelBrush, 0, 0)
                ' The brush is disposed and the transform is reset after drawing, so the Graphics
                ' object is left as it was received.
                labelBrush.Dispose()
                e.Graphics.ResetTransform()
            Else : MyBase.OnPaint(e)
            End If
        End Sub

    End Class

End Class
