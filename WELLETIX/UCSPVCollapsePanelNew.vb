' Shows a bordered, collapsible Windows Forms panel that lists record rows ten to a page. Each row
' is a set of text box, drop-down and check box fields under one row number. Fields arrive through
' AddFieldToPanelFaxRow and are grouped into PanelFaxRow objects, held in a hashtable by row
' number, while ObjFaxRowArr keeps the row order that paging follows. Row 0 carries the idle,
' blank field set that every new row shares, and PopulateRowPanel rebuilds the current page from
' these objects and then appends an entry row built from row 0. Row check boxes feed Select All,
' Delete and Move To, which hands checked rows to another panel of this type found in
' objRENVIVAN.objIF.ObjHtColPnl, and panels with certain names also get header controls for
' marking and calculating state taxability.
Imports PVPLibrary
''' <summary>
''' The lookups by index throughout assume this layout: Controls(0) is the collapse label and
''' Controls(1) is the outer panel. In the outer panel, Controls(0) is the header strip holding the
''' buttons, Select All and page links, and Controls(1) is the scrolling body with one sub-panel per
''' drawn row. These positions come only from the order in which PopulateDefaultGUIFormat adds the
''' controls, so adding any control to the user control or the outer panel ahead of them shifts
''' every lookup.
''' </summary>
<System.Serializable()> Public Class UCSPVCollapsePanelNew

    ''' <summary>
    ''' Text shown for this panel as a target in the Move Items tree of another panel; a panel whose
    ''' display name is empty gets no node there, so rows cannot be moved into it.
    ''' </summary>
    Dim _PanelDisplayName As String
    ''' <summary>
    ''' Comma-separated names of the panels that rows may be moved into, fixed by the constructor.
    ''' When it is empty no Move To button is created and the target tree stays empty; each name is
    ''' trimmed before it is looked up.
    ''' </summary>
    ReadOnly Property PanelMoveTo() As String
        Get
            Return _PanelMoveTo
        End Get
    End Property
    Public Property PanelDisplayName() As String
        Get
            Return _PanelDisplayName
        End Get
        Set(ByVal value As String)
            _PanelDisplayName = value
        End Set
    End Property
    ''' <summary>
    ''' Name given at construction. New rows copy it as ParentName, a tree node for this panel
    ''' carries it as Tag, OkButtonClick uses that Tag as the key into ObjHtColPnl, and
    ''' PopulateRowPanel compares it with several fixed names to choose special handling.
    ''' </summary>
    ReadOnly Property PanelName() As String
        Get
            Return _PanelName
        End Get
    End Property
    ''' <summary>
    ''' Map from row number to PanelFaxRow. The setter swaps in a whole new map but leaves
    ''' ObjFaxRowArr untouched, so a caller replacing it has to keep the order list consistent with
    ''' the new keys.
    ''' </summary>
    Property ObjHtFaxRow() As Hashtable
        Get
            Return _ObjHtFaxRow
        End Get
        Set(ByVal value As Hashtable)
            _ObjHtFaxRow = value
        End Set
    End Property
    ''' <summary>
    ''' To check whether the panel collapsible or not
    ''' </summary>
    ''' <remarks></remarks>
    Property BlnCollapse() As Boolean
        Get
            ' PopulateDefaultGUIFormat shows label image 1 when this is True and image 0
            ' otherwise, and ObjLbl_Click treats image 1 as the expanded state. OkButtonClick sets
            ' it False on a target panel before redrawing it.
            Return _BlnCollapse
        End Get
        Set(ByVal value As Boolean)
            _BlnCollapse = value
        End Set
    End Property
    ''' <summary>
    ''' When True, collapsing or expanding moves every control in the parent panel whose Top is
    ''' below this panel's Top by the height change, so the controls below close up or open out with
    ''' it.
    ''' </summary>
    Property ShiftControls() As Boolean
        Get
            Return _ShiftControls
        End Get
        Set(ByVal value As Boolean)
            _ShiftControls = value
        End Set
    End Property
    Property BlnIsLoaded() As Boolean
        Get
            Return _BlnIsLoaded
        End Get
        Set(ByVal value As Boolean)
            _BlnIsLoaded = value
        End Set
    End Property
    ''' <summary>
    ''' Highest row number known to the panel. GetFaxRowPanel raises it when it creates a larger
    ''' number, PopulateRowPanel resets it to the last entry of ObjFaxRowArr, and
    ''' AddDefualtRowInPanel adds one for the entry row. OkButtonClick reads it on the target panel
    ''' to number a moved row.
    ''' </summary>
    ReadOnly Property MaxFaxRowNumber() As Integer
        Get
            Return _MaxFaxRowNumber
        End Get
    End Property
    ''' <summary>
    ''' Tracks whether the panel is currently collapsed. Label clicks set it either way, and
    ''' GetControl clears it after expanding the panel to show a found control.
    ''' </summary>
    Property BlnIsCollapse() As Boolean
        Get
            Return _BlnIsCollapse
        End Get
        Set(ByVal value As Boolean)
            _BlnIsCollapse = value
        End Set
    End Property

    Property CheckedFaxRowNo() As Boolean
        Get
            Return _CheckedFaxRowNo
        End Get
        Set(ByVal value As Boolean)
            _CheckedFaxRowNo = value
        End Set
    End Property

#Region "Declaration"
    Dim _BlnIsLoaded As Boolean
    Dim _BlnCollapse As Boolean ' This Variable will decide the panel is collapsible or not
    Dim _ShiftControls As Boolean
    Dim _ObjHtFaxRow As Hashtable 'Holds the Faxrownumber as key against that FaxRow
    Dim _PanelName As String
    Dim ObjPnlFaxRow As PanelFaxRow 'Holds the Panelrow So  as to generate field against it.
    ''' <summary>
    ''' Outer panel of the layout; PopulateDefaultGUIFormat replaces this instance with a new one
    ''' each time it runs.
    ''' </summary>
    Dim ObjPanel As New Panel
    ''' <summary>
    ''' The header buttons and Select All are created once with the control, and every layout build
    ''' reuses them instead of making new ones.
    ''' </summary>
    Dim BtnDelete As New Button
    Dim ChkSelectAll As New CheckBox
    ''' <summary>
    ''' True while a row check box is driving Select All. When Select All is cleared with this set,
    ''' ChkSelectAllCheckedChange leaves the other rows alone, so unticking one row only unticks the
    ''' header box.
    ''' </summary>
    Dim IsFromChkBx As Boolean = False
    Dim _MaxFaxRowNumber As Integer
    ''' <summary>
    ''' Page numbers on which Select All is ticked. PopulateRowPanel ticks Select All again for such
    ''' a page only in the panel whose name is in StrPanelMoveFr.
    ''' </summary>
    Dim ArrCheckedAll As New ArrayList
    Dim IsDeleteChkBxChecked As Boolean = False
    Dim _PanelMoveTo As String
    ''' <summary>
    ''' Name of the target panel chosen in the Move Items tree, read from the selected node's Tag.
    ''' Nothing resets it after a move, so it keeps the last choice between dialogs.
    ''' </summary>
    Dim PanelMoveToSelected As String = ""
    Public BtnMoveTo As New Button
    Dim ObjCancelBtn As New Button
    Dim ObjOkBtn As New Button
    ''' <summary>
    ''' Template field for the panel as a whole. Its PositionX is subtracted from each field's
    ''' PositionX to place controls inside a row, and its Height is the expanded height used by
    ''' CollapseAll. When it is Nothing, an offset of 0 and the current height are used.
    ''' </summary>
    Public ObjTmplFld As RENVIVANTemplateField
    ''' <summary>
    ''' Row numbers in display order. After UpdatePageNo runs, index 0 holds a 0 standing for the
    ''' entry row, so PopulateRowPanel draws page p from index (p-1)*10+1. Handlers that first strip
    ''' every 0 start page p at index (p-1)*10 instead. Example: with entries 0, 4, 6 on page 1,
    ''' PopulateRowPanel draws 4 and 6 from indexes 1 and 2, while a handler that removed the 0
    ''' finds the same rows at indexes 0 and 1.
    ''' </summary>
    Public ObjFaxRowArr As ArrayList
    ''' <summary>
    ''' Current page, counted from 1 with ten rows per page. Several handlers turn values of 0 or
    ''' below into 1 before using it as an offset.
    ''' </summary>
    Public IntSelectedPageNo As Integer = 1
    ''' <summary>
    ''' Set when a checked row has at least one field with a reference. Move To is enabled only
    ''' then, because a row without references has nothing to hand over.
    ''' </summary>
    Dim BlnRefExists As Boolean = False
    ''' <summary>
    ''' Name of the panel whose rows were last selected all at once or moved out. After a redraw it
    ''' is compared with PanelName to decide whether Select All is restored.
    ''' </summary>
    Dim StrPanelMoveFr As String = ""
    Dim _BlnIsCollapse As Boolean
    Dim _CheckedFaxRowNo As Integer
#End Region
    ''' <summary>
    '''Constructor Initialize the control properties by setting with its default value
    ''' </summary>
    ''' <param name="PanelName"></param>
    ''' <param name="IntWidth"></param>
    ''' <param name="IntHeight"></param>
    ''' <param name="IntLeft"></param>
    ''' <param name="_ObjTmplFld"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal PanelName As String, ByVal IntWidth As Integer, ByVal IntHeight As Integer, ByVal IntLeft As Integer, ByVal blnIsCollapsible As Boolean, ByVal _ObjTmplFld As RENVIVANTemplateField, ByVal PnlMTo As String)
        '
        'Call to Initialize Instances of Controls
        '
        InitializeComponent()
        _PanelName = PanelName
        _PanelMoveTo = PnlMTo
        ' A fresh map and order list mean a new panel starts with no rows. Row 0 must be added
        ' before any other row, because GetFaxRowPanel reads row 0's idle lists for every row it
        ' creates.
        _ObjHtFaxRow = New Hashtable 'Initialing the Hash table  
        ObjFaxRowArr = New ArrayList
        Me.BorderStyle = BorderStyle.FixedSingle
        '
        'Initializaing the width,height,left position of control depending upon the template field
        '
        Me.Width = IntWidth
        Me.Height = IntHeight
        Me.Left = IntLeft
        ' Only the flag is stored here; the label image and any collapsing happen later in
        ' PopulateDefaultGUIFormat and CollapseAll.
        If blnIsCollapsible Then
            Me.BlnCollapse = True
        Else
            Me.BlnCollapse = False
        End If
        ObjTmplFld = _ObjTmplFld
        ' The panel's own template is kept for positioning and the expanded height; it may be
        ' Nothing, which the methods using it allow for.
        IsDeleteChkBxChecked = False
    End Sub
    ''' <summary>
    ''' This function received the template field,reference and its control details and adds the into Collection
    ''' taking Faxrownumber as the base
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AddFieldToPanelFaxRow(ByVal IntFaxRowNumber As Integer, ByVal _ObjTemplateField As RENVIVANTemplateField, ByVal _ObjCtrlRef As RENVIVANReference, ByVal _ObjCtrl As Control, ByVal _IsIdle As Boolean)

        Try
            ' Idle fields keep the row number they arrive with, normally 0, and make up the blank
            ' template row. A non-idle field numbered 0 is placed in row 1 so that data never
            ' lands in the template row. For example, a field arriving with number 0 and _IsIdle
            ' False is stored in row 1.
            If _IsIdle = True Then

            Else
                If IntFaxRowNumber = 0 Then 'Setting existing and non-idle Faxrownumber of 0 to 1
                    IntFaxRowNumber = 1
                End If
            End If

            'Checking wheter the Faxrownumber exists if exists then return the existing panel row else 
            'create a new one and add it into the collection
            ObjPnlFaxRow = GetFaxRowPanel(IntFaxRowNumber)

            ' ObjPnlFaxRow is a field, so after this call it names the row that took the field.
            ' OkButtonClick reads it on a target panel to reach that panel's idle field lists.
            If ObjPnlFaxRow IsNot Nothing Then
                ObjPnlFaxRow.AddFieldToPanelFaxRow(_ObjTemplateField, _ObjCtrlRef, _ObjCtrl, _IsIdle)
                If _ObjCtrlRef IsNot Nothing Then
                    If _ObjCtrlRef.Operation = RENVIVANReference.OperationEnum.Unaffected Then
                    Else
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Get Panel Fax Row Object Based on FaxRowNumber
    ''' if RENVIVANFaxRow Object doesn't exists then create new one
    ''' </summary>
    ''' <returns>Panel Fax Row Object for given RENVIVAN Fax Row Number</returns>
    ''' <remarks></remarks>
    Private Function GetFaxRowPanel(ByVal IntFaxRowNumber As Integer) As PanelFaxRow
        Try
            ' A row is created and registered the first time its number is asked for. Any lookup
            ' through this function, including GetControlCollection and SetRowNumberToAllField,
            ' therefore also appends an unknown number to ObjFaxRowArr.
            If ObjHtFaxRow(IntFaxRowNumber) Is Nothing Then

                ' Keeps _MaxFaxRowNumber at the largest number created: a new row 7 after rows up
                ' to 5 sets it to 7, while a new row 3 leaves it at 5.
                If _MaxFaxRowNumber < IntFaxRowNumber Then
                    _MaxFaxRowNumber = IntFaxRowNumber
                ElseIf IntFaxRowNumber > _MaxFaxRowNumber Then
                    _MaxFaxRowNumber = IntFaxRowNumber
                End If

                ObjPnlFaxRow = New PanelFaxRow 'Create a new faxrow
                ObjHtFaxRow(IntFaxRowNumber) = ObjPnlFaxRow 'add it into the collection with the FaxrowNumber as key
                ObjPnlFaxRow.FaxRowNumber = IntFaxRowNumber
                ObjPnlFaxRow.ParentName = PanelName 'Assining the parent Name so as to seek parent Properties
                Dim oPanelRowFirst As PanelFaxRow
                ' Row 0 must already exist, or be the row just created, because its idle lists are
                ' read without a check. The assignments share the same ArrayList objects instead
                ' of copying them, so every row sees idle fields that are added to row 0 later.
                oPanelRowFirst = ObjHtFaxRow(0)

                'Purpose : To set the idle field property at the time of row creation
                ObjPnlFaxRow.ObjArrIdleCtrlPrp = oPanelRowFirst.ObjArrIdleCtrlPrp
                ObjPnlFaxRow.ObjArrIdleFaxDwpCode = oPanelRowFirst.ObjArrIdleFaxDwpCode
                ' Appending keeps creation order, and that is the order in which rows are paged
                ' and drawn.
                ObjFaxRowArr.Add(IntFaxRowNumber)
            End If
            Return ObjHtFaxRow(IntFaxRowNumber)
        Catch ex As Exception

            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns Control Collection of the given RENVIVAN Fax Row Number
    ''' </summary>
    ''' <param name="IntFaxRowNumber">RENVIVAN Fax Row Number from GUI Input Form</param>
    ''' <returns>Collection of controls of the given fax row</returns>
    ''' <remarks></remarks>
    Public Function GetControlCollection(ByVal IntFaxRowNumber As Integer) As ArrayList

        Try
            ' The controls are returned in the row's field order, with null entries skipped.
            Dim ArrReturn As ArrayList = New ArrayList

            ' Going through GetFaxRowPanel means an unknown number yields an empty list but also
            ' leaves a new, empty row in the map and the order list.
            Dim objFaxRow As PanelFaxRow = GetFaxRowPanel(IntFaxRowNumber)

            If objFaxRow IsNot Nothing Then
                For Each objElement As ControlProperties In objFaxRow.GetControlPrp
                    If objElement IsNot Nothing Then
                        ' Each control's Tag is pointed at its reference, so later code can reach
                        ' the reference from the control alone.
                        objElement.objCtrl.Tag = objElement.ObjCtrlRef
                        'Purpose : To set the fact dwp code property of control.
                        If LCase(objElement.objCtrl.GetType.Name) = LCase("UCSPVTextBox") Then
                            CType(objElement.objCtrl, UCSPVTextBox).FaxDwpCode = objElement.ObjTemplateField.FaxDWPCode
                        ElseIf LCase(objElement.objCtrl.GetType.Name) = LCase("UCSPVDropDown") Then
                            CType(objElement.objCtrl, UCSPVDropDown).FaxDwpCode = objElement.ObjTemplateField.FaxDWPCode
                        ElseIf LCase(objElement.objCtrl.GetType.Name) = LCase("UCSPVCheckbox") Then
                            CType(objElement.objCtrl, UCSPVCheckBox).FaxDwpCode = objElement.ObjTemplateField.FaxDWPCode
                        End If

                        ArrReturn.Add(objElement.objCtrl)
                    End If
                Next
            End If

            Return ArrReturn

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Populates the standard GUI format means adding label,panel and its collapse event  
    ''' by setting its height,width and other related properites .
    ''' </summary>
    ''' <remarks></remarks>
    Sub PopulateDefaultGUIFormat()
        Dim ObjLbl As New Label
        Dim ObjLbl1 As New Label
        Dim ObjPnlTop As New Panel
        Dim ObjPnlBdy As New Panel
        Try
            'Instantiate the panel object
            ObjPanel = New Panel()
            ObjPanel.BorderStyle = BorderStyle.None
            ObjPanel.Width = Me.Width
            ObjPanel.Height = Me.Height
            ObjPanel.Left = 0
            'Creating the Setting the properites of the Label
            ObjLbl.ImageList = ObjImgLst
            ' Image 1 is shown when BlnCollapse is True and 0 otherwise, and ObjLbl_Click reads
            ' this index to decide which way to toggle.
            ObjLbl.ImageIndex = IIf(BlnCollapse = True, 1, 0)
            ObjLbl.Width = 10
            ObjLbl.Height = 10
            AddHandler ObjLbl.Click, AddressOf ObjLbl_Click 'Associating the click event to the label
            ' Some header values are set twice and the later ones win, so the strip ends at top 0
            ' and left 12, 32 high and 13 narrower than the control.
            ObjPnlTop.Top = 0
            ObjPnlTop.Left = 0
            ObjPnlTop.Height = 35
            ObjPnlTop.Left = 12
            ObjPnlTop.Width = Me.Width - 13
            ObjPnlTop.Height = 32
            ObjPanel.Controls.Add(ObjPnlTop)
            ObjPnlTop.AutoScroll = False
            ' The body starts 35 down, below the header, and takes the rest of the height,
            ' scrolling when rows overflow; on a 300-high control it is 265 high.
            ObjPnlBdy.Top = 35
            ObjPnlBdy.Width = Me.Width
            ObjPnlBdy.Height = Me.Height - 35
            ObjPnlBdy.AutoScroll = True
            ObjPanel.Controls.Add(ObjPnlBdy)
            'Adding these controls to the Usercontrol i.e panel
            Me.Controls.Add(ObjLbl)
            Me.Controls.Add(ObjPanel)
            ObjPanel.AutoScroll = False
            Me.AutoScroll = False
            BtnDelete.Name = "Delete"
            BtnDelete.Text = "Delete"
            BtnDelete.Left = 100
            BtnDelete.Height = 24
            BtnDelete.Width = 70
            BtnDelete.Top = 5
            ' Delete starts disabled; the row and Select All handlers enable it once something is
            ' checked and objRENVIVAN._ShowMoveToButton allows it.
            BtnDelete.Enabled = False
            BtnDelete.BackColor = Color.Gray
            BtnDelete.FlatStyle = FlatStyle.Flat
            BtnDelete.ForeColor = Color.White
            BtnDelete.Font = New Font(BtnDelete.Font.FontFamily, BtnDelete.Font.Size, FontStyle.Bold)
            AddHandler BtnDelete.Click, AddressOf BtnDelete_Click
            ChkSelectAll.Left = 5
            ChkSelectAll.Width = 100
            ChkSelectAll.Top = 5
            ChkSelectAll.Text = "Select All"
            ChkSelectAll.TextImageRelation = TextImageRelation.ImageBeforeText
            ' Select All answers both CheckedChanged and Click, and ChkSelectAll_Click clears
            ' IsFromChkBx before running the same logic again.
            AddHandler ChkSelectAll.CheckedChanged, AddressOf ChkSelectAll_CheckedChange
            AddHandler ChkSelectAll.Click, AddressOf ChkSelectAll_Click
            ' Move To is created only when the panel has move targets and
            ' objRENVIVAN._ShowMoveToButton is set. And does not short-circuit, so objRENVIVAN is
            ' read even when PanelMoveTo is empty.
            If PanelMoveTo.Length > 0 And objRENVIVAN._ShowMoveToButton Then
                BtnMoveTo.Left = 200
                BtnMoveTo.Width = 70
                BtnMoveTo.Top = 5
                BtnMoveTo.Height = 24
                BtnMoveTo.Text = "Move To"
                BtnMoveTo.Enabled = False
                BtnMoveTo.BackColor = Color.Gray
                BtnMoveTo.FlatStyle = FlatStyle.Flat
                BtnMoveTo.ForeColor = Color.White
                BtnMoveTo.Font = New Font(BtnMoveTo.Font.FontFamily, BtnMoveTo.Font.Size, FontStyle.Bold)
                AddHandler BtnMoveTo.Click, AddressOf MovePanelRowsToOtherPanel
                ' The buttons go into the header strip, the first child of the outer panel, where
                ' CollapseAll finds the header by looking for a Button.
                Me.Controls(1).Controls(0).Controls.Add(BtnMoveTo)
            End If
            Me.Controls(1).Controls(0).Controls.Add(BtnDelete)
            Me.Controls(1).Controls(0).Controls.Add(ChkSelectAll)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Dim chkAllTaxExempt As New CheckBox

    Dim arrchkAllTaxExempt As New ArrayList

    Dim btnApplyMuni As New Button

    ''' <summary>
    ''' Adds a header box for marking state taxability, placed 12 pixels left of intLeft over the
    ''' column of row check boxes. When the tax-exempt option calls for it, an apply button and a
    ''' help picture are added beside it. PopulateRowPanel passes the Left of the last custom check
    ''' box it built.
    ''' </summary>
    Public Sub AddTaxExemptandMuniBondControls(ByVal intLeft As Integer)
        Dim ObjTextToolTip As New ToolTip
        chkAllTaxExempt.Left = intLeft - 12
        chkAllTaxExempt.Width = 15
        chkAllTaxExempt.Top = 5
        chkAllTaxExempt.Text = ""
        chkAllTaxExempt.TextImageRelation = TextImageRelation.ImageBeforeText
        ObjTextToolTip.SetToolTip(chkAllTaxExempt, "Select all to mark as State Taxable")
        ' Both events run the same handler, so one user click runs it twice. The second pass sets
        ' the row boxes to the same value, so the result does not change.
        AddHandler chkAllTaxExempt.CheckedChanged, AddressOf chkAllTaxExempt_CheckedChange
        AddHandler chkAllTaxExempt.Click, AddressOf chkAllTaxExempt_CheckedChange
        Me.Controls(1).Controls(0).Controls.Add(chkAllTaxExempt)

        ' The apply button is offered only when a second table exists and the TaxexemptOption of
        ' its first row is 4 or 5; Rows(0) is read without checking the row count.
        If Not objRENVIVAN.dsTaxExemptCodes Is Nothing AndAlso objRENVIVAN.dsTaxExemptCodes.Tables.Count > 1 Then
            If objRENVIVAN.dsTaxExemptCodes.Tables(1).Rows(0).Item("TaxexemptOption") = 4 Or objRENVIVAN.dsTaxExemptCodes.Tables(1).Rows(0).Item("TaxexemptOption") = 5 Then

                ' The images come from resources embedded in the assembly under the names given.
                ' The button is sized to its image and lined up with Delete, and the help picture
                ' sits 10 pixels to its right.
                btnApplyMuni.Image = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("WELLETIX.MuniBondApply.gif"))
                btnApplyMuni.Width = btnApplyMuni.Image.Width
                btnApplyMuni.Left = chkAllTaxExempt.Left + 25
                btnApplyMuni.Top = BtnDelete.Top
                ObjTextToolTip.SetToolTip(btnApplyMuni, "Calculate State Taxability")

                AddHandler btnApplyMuni.Click, AddressOf btnApplyMuni_Click
                Me.Controls(1).Controls(0).Controls.Add(btnApplyMuni)

                Dim objpicturehelp As New PictureBox
                objpicturehelp.Image = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("WELLETIX.Help2.gif"))
                objpicturehelp.Width = objpicturehelp.Image.Width
                objpicturehelp.Left = btnApplyMuni.Right + 10
                objpicturehelp.Top = BtnDelete.Top + 3
                AddHandler objpicturehelp.Click, AddressOf MuniHelpClick
                Me.Controls(1).Controls(0).Controls.Add(objpicturehelp)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts an external browser process on a help page; nothing waits for it or checks the
    ''' result.
    ''' </summary>
    Private Sub MuniHelpClick(ByVal Sender As Object, ByVal e As EventArgs)
        System.Diagnostics.Process.Start("IExplore.exe", "https://www.sylanex.com/Login/HelpEM/!SSL!/FlashHlp/Review_Process_RW_Step-2.htm#Auto-calculation")
    End Sub

    ''' <summary>
    ''' Runs the state-taxability calculation for each row on the current page that has all three
    ''' fields it needs, then works out the header box again.
    ''' </summary>
    Private Sub btnApplyMuni_Click(ByVal Sender As Object, ByVal e As EventArgs)
        Dim ObjPanel As PanelFaxRow
        Dim strHomeState As String
        Dim i As Integer = 0
        Dim dsView As DataView
        Dim objCtrlTemp As ControlProperties
        Dim objctrlTaxState As ControlProperties
        Dim ObjCtrlChkTaxExempt As ControlProperties
        Dim ObjCtrlTxtMuniHoldings As ControlProperties

        If IntSelectedPageNo <= 0 Then
            IntSelectedPageNo = 1
        End If
        ' The page is marked first; ChangeStateOf_chkAllTaxExempt at the end removes the mark
        ' again if any row box on the page is still clear.
        If Not arrchkAllTaxExempt.Contains(IntSelectedPageNo) Then
            arrchkAllTaxExempt.Add(IntSelectedPageNo)
        End If

        ' The arrow cursor is restored in Finally, which also runs on the early Exit Sub when no
        ' home state is set.
        Me.Cursor = Cursors.WaitCursor
        Try
            ' Removing every 0 makes index (page-1)*10 the first row of the page, so for page 2
            ' the loop starts at index 10.
            Do While ObjFaxRowArr.Contains(0)
                ObjFaxRowArr.Remove(0)
            Loop

            ' Appending an empty string turns a DBNull home state into an empty string, and that
            ' ends the handler with nothing changed.
            strHomeState = objRENVIVAN.dsTaxExemptCodes.Tables(1).Rows(0).Item("HomeState") & ""
            If strHomeState = String.Empty Then
                Exit Sub
            End If

            dsView = objRENVIVAN.dsTaxExemptCodes.Tables(0).DefaultView

            If Not ObjFaxRowArr Is Nothing Then

                ' i counts the indexes visited, so at most ten rows are processed however long the
                ' list is.
                For intCounterVar As Integer = ((IntSelectedPageNo - 1) * 10) To ObjFaxRowArr.Count - 1
                    If i > 9 Then
                        Exit For
                    Else
                        ObjPanel = CType(ObjHtFaxRow(ObjFaxRowArr(intCounterVar)), PanelFaxRow)
                        ObjCtrlTxtMuniHoldings = Nothing
                        ObjCtrlChkTaxExempt = Nothing
                        objctrlTaxState = Nothing
                        If Not ObjPanel Is Nothing Then
                            For Each objCtrlTemp In ObjPanel.ObjArrCtrlPrp
                                ' Fields are told apart by the control's Name and the template's
                                ' HasReference flag. An unreferenced text box is the holdings
                                ' field, an unreferenced custom check box is the taxable flag, and
                                ' any other field whose code appears in table 0 is the state
                                ' field. If several fields match a role, the last one in the row
                                ' wins.
                                If objCtrlTemp.objCtrl.Name = "UCSPVTextBox" And objCtrlTemp.ObjTemplateField.HasReference = "N" Then
                                    ObjCtrlTxtMuniHoldings = objCtrlTemp

                                ElseIf objCtrlTemp.objCtrl.Name = "UCSPVCheckBox" And objCtrlTemp.ObjTemplateField.HasReference = "N" Then
                                    ObjCtrlChkTaxExempt = objCtrlTemp
                                Else
                                    ' Single quotes are doubled so the code stays a single string
                                    ' literal in the filter; a code A'B becomes 'A''B'.
                                    dsView.RowFilter = "FaxDWPcodeDesc= '" & Replace(objCtrlTemp.ObjTemplateField.FaxDWPCode, "'", "''") & "'"
                                    If dsView.Count > 0 Then
                                        objctrlTaxState = objCtrlTemp
                                    End If
                                End If
                            Next
                        End If
                        ' All three fields must be found. The state text box must also still have
                        ' the default Window background and a reference in Tag before the
                        ' calculation is tried.
                        If ObjCtrlTxtMuniHoldings IsNot Nothing AndAlso ObjCtrlChkTaxExempt IsNot Nothing AndAlso objctrlTaxState IsNot Nothing Then
                            If CType(objctrlTaxState.objCtrl, UCSPVTextBox).ObjTextBox.BackColor = System.Drawing.SystemColors.Window AndAlso CType(objctrlTaxState.objCtrl, UCSPVTextBox).Tag IsNot Nothing Then
                                ' A row whose reference already records MuniBondApplied above zero
                                ' is skipped, so pressing the button again does not apply the
                                ' calculation to it twice.
                                If objctrlTaxState.ObjCtrlRef.MuniBondApplied <= 0 Then 'Added for multiple application of Muni Bond
                                    CType(objctrlTaxState.objCtrl, UCSPVTextBox).CalulateMuniBond(objctrlTaxState.ObjCtrlRef, ObjCtrlTxtMuniHoldings, ObjCtrlChkTaxExempt)
                                End If
                            End If
                        End If
                    End If
                    i = i + 1
                Next
                ChangeStateOf_chkAllTaxExempt()
            End If

        Catch ex As Exception
            ' Errors go to FuncWebServiceErrorCheck instead of leaving the event handler.
            FuncWebServiceErrorCheck(ex)
        Finally
            Me.Cursor = Cursors.Arrow
        End Try
    End Sub


    ''' <summary>
    ''' The header box marks or clears the state-taxable box of every row on the current page.
    ''' </summary>
    Private Sub chkAllTaxExempt_CheckedChange(ByVal Sender As Object, ByVal e As EventArgs)
        Dim i As Integer = 0
        Try
            If IntSelectedPageNo <= 0 Then
                IntSelectedPageNo = 1
            End If
            Do While ObjFaxRowArr.Contains(0)
                ObjFaxRowArr.Remove(0)
            Loop
            For intCounterVar As Integer = ((IntSelectedPageNo - 1) * 10) To ObjFaxRowArr.Count - 1
                If i > 9 Then Exit For
                Dim ObjPanel As PanelFaxRow = CType(ObjHtFaxRow(ObjFaxRowArr(intCounterVar)), PanelFaxRow)
                If Not ObjPanel Is Nothing Then
                    For Each objCtrlTemp As ControlProperties In ObjPanel.ObjArrCtrlPrp
                        ' Only custom check boxes whose template has HasReference N are driven;
                        ' these are the same boxes that btnApplyMuni_Click treats as the taxable
                        ' flag.
                        If objCtrlTemp.objCtrl.Name = "UCSPVCheckBox" And objCtrlTemp.ObjTemplateField.HasReference = "N" Then
                            CType(objCtrlTemp.objCtrl, UCSPVCheckBox).ObjCheckBox.Checked = chkAllTaxExempt.Checked
                        End If
                    Next
                End If
                i = i + 1
            Next
            ' The page list records which pages have the header box ticked; unticking the box
            ' removes the page.
            If chkAllTaxExempt.Checked Then
                If Not arrchkAllTaxExempt.Contains(IntSelectedPageNo) Then arrchkAllTaxExempt.Add(IntSelectedPageNo)
            Else
                arrchkAllTaxExempt.Remove(IntSelectedPageNo)
            End If
        Catch ex As Exception
            FuncWebServiceErrorCheck(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works out the header box from the rows. It ends ticked only if every unreferenced custom
    ''' check box on the current page is ticked, and a page with no such boxes counts as all ticked.
    ''' </summary>
    Public Sub ChangeStateOf_chkAllTaxExempt()
        Dim objCtrlTemp As ControlProperties
        Dim i As Integer = 0
        Dim checked As Boolean = True
        Dim ObjPanel As PanelFaxRow
        Try

            If IntSelectedPageNo <= 0 Then
                IntSelectedPageNo = 1
            End If
            ' The page is marked first and unmarked further down if a clear box is found, so the
            ' list ends up matching the header box.
            If Not arrchkAllTaxExempt.Contains(IntSelectedPageNo) Then
                arrchkAllTaxExempt.Add(IntSelectedPageNo)
            End If

            Do While ObjFaxRowArr.Contains(0)
                ObjFaxRowArr.Remove(0)
            Loop

            If Not ObjFaxRowArr Is Nothing Then

                For intCounterVar As Integer = ((IntSelectedPageNo - 1) * 10) To ObjFaxRowArr.Count - 1
                    If i > 9 Then
                        Exit For
                    Else
                        ObjPanel = CType(ObjHtFaxRow(ObjFaxRowArr(intCounterVar)), PanelFaxRow)
                        If Not ObjPanel Is Nothing Then
                            For Each objCtrlTemp In ObjPanel.ObjArrCtrlPrp

                                If objCtrlTemp.objCtrl.Name = "UCSPVCheckBox" And objCtrlTemp.ObjTemplateField.HasReference = "N" Then
                                    If Not CType(objCtrlTemp.objCtrl, UCSPVCheckBox).ObjCheckBox.Checked Then
                                        checked = False
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                        ' The first clear box ends both loops.
                        If Not checked Then
                            Exit For
                        End If
                    End If
                    i = i + 1
                Next
                ' Both handlers are detached while Checked is set. Otherwise the change would run
                ' chkAllTaxExempt_CheckedChange and copy the header value back onto every row.
                RemoveHandler chkAllTaxExempt.CheckedChanged, AddressOf chkAllTaxExempt_CheckedChange

                RemoveHandler chkAllTaxExempt.Click, AddressOf chkAllTaxExempt_CheckedChange
                chkAllTaxExempt.Checked = checked
                AddHandler chkAllTaxExempt.CheckedChanged, AddressOf chkAllTaxExempt_CheckedChange
                AddHandler chkAllTaxExempt.Click, AddressOf chkAllTaxExempt_CheckedChange

                If Not checked Then
                    arrchkAllTaxExempt.Remove(IntSelectedPageNo)
                End If

            End If


        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Opens a modal Move Items dialog that lists this panel's move targets; the move itself
    ''' happens in OkButtonClick.
    ''' </summary>
    Private Sub MovePanelRowsToOtherPanel(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim StrPanelMoveTo() As String
            Dim ObjControlProperties As ControlProperties
            Dim ArrPanelMove As New ArrayList
            Dim BlnIsModified As Boolean = False
            Dim ObjPnlLbl As New Label
            Dim ObjFaxRow As PanelFaxRow
            ' Only a checked row with a non-zero number counts, so the entry row never qualifies,
            ' and rows on any page are considered. With none checked the user is told and no
            ' dialog opens.
            For intCounterVar As Integer = 0 To ObjFaxRowArr.Count - 1

                ObjFaxRow = CType(ObjHtFaxRow(ObjFaxRowArr(intCounterVar)), PanelFaxRow)
                Dim tempArr As New ArrayList
                If Not CBool(ObjFaxRowArr(intCounterVar) = 0) Then
                    If Not ObjFaxRow Is Nothing Then
                        If ObjFaxRow.IsChecked Then
                            BlnIsModified = True
                        End If
                    End If
                End If
            Next
            If Not BlnIsModified Then
                MessageBox.Show("Please select atleast one row to Move", StrEMsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim objFrm As New Form
            Dim ObjTreeView As New TreeView
            objFrm.Width = 380
            objFrm.Height = 340
            objFrm.StartPosition = FormStartPosition.CenterScreen
            objFrm.AutoSize = False
            objFrm.Text = "Move Items"
            objFrm.Icon = Nothing

            objFrm.FormBorderStyle = FormBorderStyle.FixedToolWindow

            ' New OK and Cancel buttons are stored in the fields each time, so TreeViewSelected
            ' enables the OK button of the dialog now showing. OK stays disabled until a node is
            ' selected.
            ObjOkBtn = New Button
            ObjOkBtn.Text = "&Ok"
            ObjOkBtn.Left = 280
            ObjOkBtn.Top = 50
            ObjOkBtn.Width = 70
            ObjOkBtn.Enabled = False
            objFrm.Controls.Add(ObjOkBtn)
            RemoveHandler ObjOkBtn.Click, AddressOf OkButtonClick
            AddHandler ObjOkBtn.Click, AddressOf OkButtonClick

            ObjCancelBtn = New Button
            ObjCancelBtn.Text = "&Cancel"
            ObjCancelBtn.Left = 280
            ObjCancelBtn.Top = 90
            ObjCancelBtn.Width = 70

            objFrm.Controls.Add(ObjCancelBtn)
            RemoveHandler ObjCancelBtn.Click, AddressOf CancelButtonClick
            AddHandler ObjCancelBtn.Click, AddressOf CancelButtonClick

            ObjPnlLbl.Name = "PanelMove"
            ObjPnlLbl.Top = 10
            ObjPnlLbl.Left = 10
            ObjPnlLbl.Font = New Drawing.Font(ObjPnlLbl.Font.FontFamily, 9, FontStyle.Bold)
            ObjPnlLbl.Text = "Move the selected Items to the Section:"
            ObjPnlLbl.Width = 500
            objFrm.Controls.Add(ObjPnlLbl)


            ObjTreeView = New TreeView
            ObjTreeView.Width = 250
            ObjTreeView.Height = 260

            ObjTreeView.FullRowSelect = True
            ObjTreeView.ImageList = ObjImgLst
            ObjTreeView.ImageIndex = 2
            ObjTreeView.SelectedImageIndex = 2
            ObjTreeView.Scrollable = True
            objFrm.Controls.Add(ObjTreeView)
            objFrm.MaximizeBox = False
            RemoveHandler ObjTreeView.AfterSelect, AddressOf TreeViewSelected
            AddHandler ObjTreeView.AfterSelect, AddressOf TreeViewSelected
            ' Each comma-separated target name is trimmed and looked up in
            ' objRENVIVAN.objIF.ObjHtColPnl. Names that are missing, map to Nothing or have an
            ' empty display name get no node. A node's key and text are the display name, and its
            ' Tag is the panel name that OkButtonClick uses as the key.
            If PanelMoveTo.Length > 0 Then
                StrPanelMoveTo = PanelMoveTo.Split(",")
                For intCounterVar As Integer = 0 To UBound(StrPanelMoveTo)
                    If Not objRENVIVAN.objIF.ObjHtColPnl Is Nothing Then
                        If objRENVIVAN.objIF.ObjHtColPnl.ContainsKey(StrPanelMoveTo(intCounterVar).Trim) Then
                            If Not objRENVIVAN.objIF.ObjHtColPnl(StrPanelMoveTo(intCounterVar).Trim) Is Nothing Then
                                If CType(objRENVIVAN.objIF.ObjHtColPnl(StrPanelMoveTo(intCounterVar).Trim), UCSPVCollapsePanelNew).PanelDisplayName <> "" Then
                                    ObjTreeView.Nodes.Add(CType(objRENVIVAN.objIF.ObjHtColPnl(StrPanelMoveTo(intCounterVar).Trim), UCSPVCollapsePanelNew).PanelDisplayName, CType(objRENVIVAN.objIF.ObjHtColPnl(StrPanelMoveTo(intCounterVar).Trim), UCSPVCollapsePanelNew).PanelDisplayName, 2)
                                    ObjTreeView.Nodes(CType(objRENVIVAN.objIF.ObjHtColPnl(StrPanelMoveTo(intCounterVar).Trim), UCSPVCollapsePanelNew).PanelDisplayName).Tag = CType(objRENVIVAN.objIF.ObjHtColPnl(StrPanelMoveTo(intCounterVar).Trim), UCSPVCollapsePanelNew).PanelName
                                End If
                            End If
                        End If

                    End If

                Next
            End If
            ObjTreeView.Left = 10
            ObjTreeView.Top = 35
            ' ShowDialog blocks until OK or Cancel closes the form, and the form is disposed right
            ' after.
            objFrm.ShowDialog()
            objFrm.Dispose()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub TreeViewSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
        Try
            ' Any selection enables OK; the chosen node is read only when OK is clicked.
            ObjOkBtn.Enabled = True
        Catch ex As Exception
            FuncWebServiceErrorCheck(ex)
        End Try
    End Sub

    Private Sub CancelButtonClick(ByVal Sender As Object, ByVal e As EventArgs)
        ' Closes the dialog, then clears every row box on the drawn page, so nothing stays
        ' selected for a later move.
        Try
            Dim objBtn As Button
            objBtn = CType(Sender, Button)
            If Not objBtn.Parent Is Nothing Then
                CType(objBtn.Parent, Form).Close()
            End If
            UnCheckOnCancel()
        Catch ex As Exception
            FuncWebServiceErrorCheck(ex)
        End Try
    End Sub

    Private Sub OkButtonClick(ByVal Sender As Object, ByVal e As EventArgs)
        Try
            Dim ArrFaxRowNo As New ArrayList
            Dim ObjBtn As Button
            Dim StrTempArr() As String
            Dim TreeViewObj As TreeView
            Dim ObjPnlFaxRow As PanelFaxRow
            Dim ObjControlProperties As ControlProperties
            Dim ObjDelControlProperites As ControlProperties


            ' The sender's parent is the dialog form. Its tree view is found by type name, and the
            ' selected node's Tag becomes the target panel name. With no selection, the earlier
            ' PanelMoveToSelected is kept.
            ObjBtn = CType(Sender, Button)
            If ObjBtn Is Nothing Then Exit Sub
            If ObjBtn.Parent Is Nothing Then Exit Sub
            'Purpose : Determine the Next Guided Panel in which data to be moved.
            For intCounterVar As Integer = 0 To ObjBtn.Parent.Controls.Count - 1
                If Not ObjBtn.Parent.Controls(intCounterVar) Is Nothing Then
                    If ObjBtn.Parent.Controls(intCounterVar).GetType.ToString.Contains("TreeView") Then
                        TreeViewObj = CType(ObjBtn.Parent.Controls(intCounterVar), TreeView)
                        If Not TreeViewObj Is Nothing Then
                            If Not TreeViewObj.SelectedNode Is Nothing Then
                                PanelMoveToSelected = CStr(TreeViewObj.SelectedNode.Tag)
                                Exit For
                            End If
                        End If
                    End If
                End If
            Next

            ' Nothing moves when no target name is known, but the page's row boxes are still
            ' cleared at the end.
            If PanelMoveToSelected <> "" Then

                ' Answering No returns at once and leaves both the rows and the check boxes as
                ' they are.
                If MessageBox.Show("Are you sure you want to move the transactions?", StrEMsgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                    Exit Sub
                End If
                ' Every row is walked, not just the current page, so checked rows on other pages
                ' move too.
                For intCounterVar As Integer = 0 To ObjFaxRowArr.Count - 1

                    ObjPnlFaxRow = CType(ObjHtFaxRow(ObjFaxRowArr(intCounterVar)), PanelFaxRow)
                    Dim tempArr As New ArrayList
                    Dim blfirstsearch As Boolean = True
                    If Not CBool(ObjFaxRowArr(intCounterVar) = 0) Then
                        If Not ObjPnlFaxRow Is Nothing Then
                            If ObjPnlFaxRow.IsChecked Then
                                tempArr = ObjPnlFaxRow.ObjArrCtrlPrp
                                If Not tempArr Is Nothing Then
                                    For intArrVar As Integer = 0 To tempArr.Count - 1
                                        ObjControlProperties = CType(tempArr(intArrVar), ControlProperties)
                                        If Not ObjControlProperties Is Nothing Then
                                            If Not ObjControlProperties.ObjTemplateField Is Nothing Then
                                                ' Only fields whose template lists
                                                ' ProbableMoveToCodes can follow the row. The first
                                                ' code in that comma-separated list that the
                                                ' target's idle fields know decides which target
                                                ' field is used.
                                                If ObjControlProperties.ObjTemplateField.ProbableMoveToCodes.Length > 0 Then

                                                    StrTempArr = ObjControlProperties.ObjTemplateField.ProbableMoveToCodes.Split(",")
                                                    If StrTempArr.Length > 0 Then


                                                        Dim ObjPanelColl As UCSPVCollapsePanelNew
                                                        ObjPanelColl = CType(objRENVIVAN.objIF.ObjHtColPnl(PanelMoveToSelected), UCSPVCollapsePanelNew)
                                                        If Not ObjPanelColl Is Nothing Then
                                                            Dim i As Boolean = False
                                                            For intstr As Integer = 0 To UBound(StrTempArr)
                                                                ' The target's ObjPnlFaxRow is the last row it
                                                                ' handled, and its idle lists are those shared from
                                                                ' its row 0. The matching idle ControlProperties
                                                                ' supplies the target field's code and form field
                                                                ' id.
                                                                If ObjPanelColl.ObjPnlFaxRow.ObjArrIdleFaxDwpCode.Contains(StrTempArr(intstr)) Then
                                                                    For Each ObjIdleControlProperties As ControlProperties In ObjPanelColl.ObjPnlFaxRow.ObjArrIdleCtrlPrp
                                                                        If Not ObjIdleControlProperties Is Nothing Then
                                                                            If Not ObjIdleControlProperties.ObjTemplateField Is Nothing Then
                                                                                If ObjIdleControlProperties.ObjTemplateField.FaxDWPCode = StrTempArr(intstr) Then
                                                                                    ObjDelControlProperites = ObjIdleControlProperties
                                                                                    Exit For
                                                                                End If

                                                                            End If
                                                                        End If
                                                                    Next

                                                                    i = True

                                                                    Exit For

                                                                End If

                                                            Next
                                                            ' The first field moved from a row opens a new row
                                                            ' numbered one past the target's maximum, and
                                                            ' GetFaxRowPanel then raises that maximum. Later
                                                            ' fields of the same row therefore use
                                                            ' MaxFaxRowNumber and land in that same row.
                                                            ' Example: with a target maximum of 12, the first
                                                            ' field goes to row 13 and the rest of that row
                                                            ' follow into 13.
                                                            If i Then
                                                                If blfirstsearch Then
                                                                    If Not ObjControlProperties.ObjCtrlRef Is Nothing Then
                                                                        ' The reference is rewritten to the target field's
                                                                        ' code, form field id and new row number, and its
                                                                        ' Operation is set to Modified.
                                                                        ObjControlProperties.ObjCtrlRef.FaxDWPCode = ObjDelControlProperites.ObjTemplateField.FaxDWPCode
                                                                        ObjControlProperties.ObjCtrlRef.FaxFormFieldID = ObjDelControlProperites.ObjTemplateField.FaxFormFieldID
                                                                        ObjControlProperties.ObjCtrlRef.Operation = RENVIVANReference.OperationEnum.Modified
                                                                        ObjControlProperties.ObjCtrlRef.FaxRowNumber = ObjPanelColl.MaxFaxRowNumber + 1
                                                                    End If

                                                                    ' The control travels with the reference, and the
                                                                    ' template is the target's idle template when one
                                                                    ' was found.
                                                                    ObjPanelColl.AddFieldToPanelFaxRow(ObjPanelColl.MaxFaxRowNumber + 1, IIf(ObjDelControlProperites Is Nothing, ObjControlProperties.ObjTemplateField, ObjDelControlProperites.ObjTemplateField), ObjControlProperties.ObjCtrlRef, ObjControlProperties.ObjCtrl, False)
                                                                    blfirstsearch = False
                                                                Else
                                                                    If Not ObjControlProperties.ObjCtrlRef Is Nothing Then
                                                                        ObjControlProperties.ObjCtrlRef.FaxDWPCode = ObjDelControlProperites.ObjTemplateField.FaxDWPCode
                                                                        ObjControlProperties.ObjCtrlRef.FaxFormFieldID = ObjDelControlProperites.ObjTemplateField.FaxFormFieldID
                                                                        ObjControlProperties.ObjCtrlRef.Operation = RENVIVANReference.OperationEnum.Modified
                                                                        ObjControlProperties.ObjCtrlRef.FaxRowNumber = ObjPanelColl.MaxFaxRowNumber

                                                                    End If

                                                                    ObjPanelColl.AddFieldToPanelFaxRow(ObjPanelColl.MaxFaxRowNumber, IIf(ObjDelControlProperites Is Nothing, ObjControlProperties.ObjTemplateField, ObjDelControlProperites.ObjTemplateField), ObjControlProperties.ObjCtrlRef, ObjControlProperties.ObjCtrl, False)
                                                                End If

                                                            End If
                                                        End If
                                                    End If

                                                End If

                                            End If
                                        End If
                                    Next
                                End If


                                ' A checked row is collected for removal even if none of its
                                ' fields had a matching code. Removal waits until after the loop,
                                ' because removing from ObjFaxRowArr inside it would shift the
                                ' indexes being walked.
                                ArrFaxRowNo.Add(ObjFaxRowArr(intCounterVar))


                            End If
                        End If
                    End If
                Next
                If Not ArrFaxRowNo Is Nothing Then
                    For intDelCounter As Integer = 0 To ArrFaxRowNo.Count - 1
                        ObjHtFaxRow.Remove(ArrFaxRowNo(intDelCounter))
                        ObjFaxRowArr.Remove(ArrFaxRowNo(intDelCounter))
                    Next
                End If
                ' The local ObjPnlFaxRow still holds the last row visited, so StrPanelMoveFr takes
                ' that row's parent name, which is this panel's name.
                StrPanelMoveFr = ObjPnlFaxRow.ParentName
                ' This panel is redrawn without rebuilding its frame, which drops the moved rows
                ' from view.
                PopulateRowPanel(Me, True)
                Dim ObjPanelMoveColl As UCSPVCollapsePanelNew
                If Not objRENVIVAN.objIF.ObjHtColPnl(PanelMoveToSelected) Is Nothing Then
                    ObjPanelMoveColl = CType(objRENVIVAN.objIF.ObjHtColPnl(PanelMoveToSelected), UCSPVCollapsePanelNew)

                End If

                ' Every row of the target gets blank entries for the idle fields it lacks, so the
                ' moved rows show all columns.
                For intCounterVar As Integer = 0 To ObjPanelMoveColl.ObjFaxRowArr.Count - 1
                    ObjPnlFaxRow = CType(ObjPanelMoveColl.ObjHtFaxRow(ObjPanelMoveColl.ObjFaxRowArr(intCounterVar)), PanelFaxRow)
                    If Not ObjPnlFaxRow Is Nothing Then
                        ObjPnlFaxRow.GenerateBlankFields()

                    End If
                Next
                ' The target is expanded and redrawn in both cases. When its BlnCollapse was True,
                ' CollapseAll(False) also restores its height and moves its siblings.
                If ObjPanelMoveColl.BlnCollapse Then
                    ObjPanelMoveColl.BlnCollapse = False
                    ObjPanelMoveColl.PopulateRowPanel(ObjPanelMoveColl, True)
                    ObjPanelMoveColl.CollapseAll(False)

                Else
                    ObjPanelMoveColl.BlnCollapse = False
                    ObjPanelMoveColl.PopulateRowPanel(ObjPanelMoveColl, True)
                End If

                ' Places the target's body strip 35 below its top, just under the header.
                ObjPanelMoveColl.Controls(1).Controls(1).Top = 35
                ChkSelectAll.Checked = False
                IsFromChkBx = False

                ' The dialog is hidden and closed only when the OK button's parent is a plain
                ' Form, which is how MovePanelRowsToOtherPanel builds it.
                If LCase(CType(Sender, Button).Parent.GetType.ToString) = LCase("System.Windows.Forms.Form") Then
                    If Not CType(Sender, Button).Parent Is Nothing Then
                        CType(Sender, Button).Parent.Hide()
                        CType(CType(Sender, Button).Parent, Form).Close()
                    End If
                End If

            End If
            ' Clears the remaining row boxes on this panel's page whether or not anything moved.
            UnCheckOnCancel()
        Catch ex As Exception
            FuncWebServiceErrorCheck(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the numbered page links in the header: one link for every ten entries of
    ''' ObjFaxRowArr, plus one for a partial page, with the selected page shown in red.
    ''' </summary>
    Public Sub AddRemovePageNoLabel()
        Dim ObjPnlLbl As LinkLabel

        Dim PageNo As Integer
        Dim IntCtrlCount As Integer = 0
        Try

            Dim arr As New ArrayList

            ' Indexes are gathered first and removed afterwards. Each removal shifts later
            ' children down by one, so the number already removed is subtracted: links at 3, 4 and
            ' 5 are all removed at index 3.
            For PgNo As Integer = 0 To Me.Controls(1).Controls(0).Controls.Count - 1
                If Me.Controls(1).Controls(0).Controls(PgNo).GetType.Name = "LinkLabel" Then
                    arr.Add(PgNo)

                End If

            Next

            For intpgno As Integer = 0 To arr.Count - 1
                Me.Controls(1).Controls(0).Controls.RemoveAt(arr(intpgno) - IntCtrlCount)
                IntCtrlCount = IntCtrlCount + 1
            Next

            ' Fewer than 11 entries, or a map of 11 rows with no key 11, means one page: a single
            ' red link 1 is shown and page 1 is selected.
            If ObjFaxRowArr.Count < 11 Or (ObjHtFaxRow.Count = 11 And ObjHtFaxRow(ObjHtFaxRow.Count) Is Nothing) Then
                ObjPnlLbl = New LinkLabel
                ObjPnlLbl.Text = "1"
                ObjPnlLbl.Name = "1"
                ObjPnlLbl.LinkColor = Color.Red
                ObjPnlLbl.Top = 5

                ObjPnlLbl.Height = 20
                ObjPnlLbl.Width = 20
                ObjPnlLbl.Left = Me.Width / 2

                IntSelectedPageNo = 1
                AddHandler ObjPnlLbl.Click, AddressOf ObjLinkLabel_Click
                Me.Controls(1).Controls(0).Controls.Add(ObjPnlLbl)
            Else


                Dim x As Integer
                Dim y As Integer = 0

                ' A link is added at every tenth entry, numbered by the entries so far divided by
                ' ten. The first sits at the middle of the control and each later one 5 pixels
                ' right of the last header child. x counts the full pages, and y the entries after
                ' the last full page.
                For PageNo = 0 To ObjFaxRowArr.Count - 1

                    If (PageNo + 1) Mod 10 = 0 Then
                        ObjPnlLbl = New LinkLabel
                        ObjPnlLbl.Text = (PageNo + 1) / 10
                        ObjPnlLbl.Name = (PageNo + 1) / 10

                        ObjPnlLbl.Top = 5

                        ObjPnlLbl.Height = 20
                        ObjPnlLbl.Width = 20
                        y = 0
                        x = x + 1
                        If PageNo < 10 Then
                            ObjPnlLbl.Left = Me.Width / 2
                        Else
                            ObjPnlLbl.Left = Me.Controls(1).Controls(0).Controls(Me.Controls(1).Controls(0).Controls.Count - 1).Left + Me.Controls(1).Controls(0).Controls(Me.Controls(1).Controls(0).Controls.Count - 1).Width + 5
                        End If

                        ' The link's Name holds its page number as text, and the comparison
                        ' converts it, so the selected page's link turns red.
                        If IntSelectedPageNo = ObjPnlLbl.Name Then
                            ObjPnlLbl.LinkColor = Color.Red
                        End If


                        AddHandler ObjPnlLbl.Click, AddressOf ObjLinkLabel_Click

                        Me.Controls(1).Controls(0).Controls.Add(ObjPnlLbl)

                    Else
                        y = y + 1

                    End If
                Next

                ' A trailing partial page gets a link when more than one entry is left over, or
                ' exactly one entry is left and the list holds no 0. Example: 23 entries including
                ' the 0 give links 1 and 2 with y at 3, so link 3 is added. 21 entries including
                ' the 0 leave y at 1, and since the 0 makes the count one more than the real rows,
                ' no third link appears.
                If y > 1 Or (y = 1 And Not ObjFaxRowArr.Contains(0)) Then

                    ObjPnlLbl = New LinkLabel
                    ObjPnlLbl.Text = x + 1
                    ObjPnlLbl.Name = x + 1
                    ObjPnlLbl.Top = 5

                    ObjPnlLbl.Height = 20
                    ObjPnlLbl.Width = 20
                    ObjPnlLbl.Left = Me.Controls(1).Controls(0).Controls(Me.Controls(1).Controls(0).Controls.Count - 1).Left + Me.Controls(1).Controls(0).Controls(Me.Controls(1).Controls(0).Controls.Count - 1).Width + 5
                    If IntSelectedPageNo = ObjPnlLbl.Name Then
                        ObjPnlLbl.LinkColor = Color.Red
                    End If

                    AddHandler ObjPnlLbl.Click, AddressOf ObjLinkLabel_Click

                    Me.Controls(1).Controls(0).Controls.Add(ObjPnlLbl)
                    y = 0
                Else
                    ' With no partial-page link the selection is adjusted: a page of 0 becomes 1,
                    ' or y if entries were left over, and a page beyond Count/10 drops by one, so
                    ' 20 entries with page 3 selected move to page 2.
                    If IntSelectedPageNo = 0 Then
                        IntSelectedPageNo = IIf(y = 0, 1, y)
                    ElseIf ObjFaxRowArr.Count / 10 < IntSelectedPageNo Then
                        IntSelectedPageNo = IntSelectedPageNo - 1
                    End If
                End If
            End If
            Me.Controls(1).Controls(0).Top = 0
        Catch ex As Exception
            Throw ex
        End Try


    End Sub

    ''' <summary>
    ''' Switches to the clicked page: every link turns blue, the clicked one red, and the rows are
    ''' redrawn for that page. Clicking the page already selected only colours its link red.
    ''' </summary>
    Public Sub ObjLinkLabel_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim objtemp As LinkLabel
            objtemp = CType(sender, LinkLabel)

            If Not objtemp Is Nothing Then

                If IntSelectedPageNo = (objtemp.Name.Trim) Then
                    objtemp.LinkColor = Color.Red
                Else

                    For intCounterVar As Integer = 0 To Me.Controls(1).Controls(0).Controls.Count - 1
                        If Me.Controls(1).Controls(0).Controls(intCounterVar).GetType.ToString.Contains("LinkLabel") Then
                            CType(Me.Controls(1).Controls(0).Controls(intCounterVar), LinkLabel).LinkColor = Color.Blue
                        End If
                    Next
                    objtemp.LinkColor = Color.Red

                    ' The link's Name holds the page number as text.
                    IntSelectedPageNo = CInt(objtemp.Name.Trim)
                    PopulateRowPanel(Me, True)

                End If

            End If
        Catch ex As Exception
            FuncWebServiceErrorCheck(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Add All rows belongs to its fax rows collection in to subpanel 
    ''' </summary>
    ''' <param name="ObjColPnlSub"></param>
    ''' <remarks></remarks>
    Public Sub PopulateRowPanel(ByVal ObjColPnlSub As UCSPVCollapsePanelNew, Optional ByVal IsFromSourceDoc As Boolean = False)
        Dim ObjChkBx As System.Windows.Forms.CheckBox
        Dim ObjUCSPVCheckBox As UCSPVCheckBox
        Dim ObjCollection As ArrayList
        Dim ObjDropDown As UCSPVDropDown
        Dim ObjSubPnl As Panel
        Dim ObjPnlFaxRow As PanelFaxRow
        Dim ObjTextBox As UCSPVTextBox
        Dim ObjControl As System.Windows.Forms.UserControl
        Dim ObjPanel As Panel
        Dim intPrevFaxRowNo As Integer
        Dim ObjControlRef As ControlProperties
        Dim IntRowCount As Integer
        ' BlnRefExists is worked out again from the checked rows drawn below.
        BlnRefExists = False
        Try
            ' A full build, with IsFromSourceDoc False, lays out the frame and then the page
            ' links; a redraw only rebuilds the links.
            If Not ObjColPnlSub Is Nothing And IsFromSourceDoc = False Then
                ObjColPnlSub.PopulateDefaultGUIFormat()
                AddRemovePageNoLabel()
            ElseIf Not ObjColPnlSub Is Nothing Then
                If ObjColPnlSub._ObjHtFaxRow.Count >= 11 Then
                    AddRemovePageNoLabel()

                Else
                    AddRemovePageNoLabel()
                End If
            End If
            ' UpdatePageNo puts the 0 back at index 0 and stamps page numbers, and the loop offset
            ' below depends on both.
            UpdatePageNo()
            ObjColPnlSub.BringToFront()
            ObjColPnlSub.Controls(1).Top = 0


            intPrevFaxRowNo = 0

            Try

                ' The old row sub-panels are disposed. Disposing a control removes it from its
                ' parent, so intk minus the number already disposed is always 0, and each pass
                ' disposes whatever is now first. First each sub-panel's children go, then the
                ' sub-panels themselves.
                For inta As Integer = 0 To ObjColPnlSub.Controls(1).Controls(1).Controls.Count - 1
                    intPrevFaxRowNo = 0
                    For intk As Integer = 0 To ObjColPnlSub.Controls(1).Controls(1).Controls(inta).Controls.Count - 1

                        ObjColPnlSub.Controls(1).Controls(1).Controls(inta).Controls(intk - intPrevFaxRowNo).Dispose()
                        intPrevFaxRowNo = intPrevFaxRowNo + 1
                    Next
                Next


                intPrevFaxRowNo = 0

                For intk As Integer = 0 To ObjColPnlSub.Controls(1).Controls(1).Controls.Count - 1

                    ObjColPnlSub.Controls(1).Controls(1).Controls(intk - intPrevFaxRowNo).Dispose()
                    intPrevFaxRowNo = intPrevFaxRowNo + 1
                Next


            Catch ex As Exception
            End Try


            Try
                ' A full garbage collection, with pending finalizers run, follows the disposal of
                ' the old row controls.
                GC.Collect()
                GC.WaitForPendingFinalizers()
            Catch ex As Exception
            End Try



            Dim TotalCount As Integer = 0

            ObjPanel = Nothing
            ' Delete and Move To start disabled and are enabled again only if a drawn row is
            ' checked.
            If Not BtnDelete Is Nothing Then
                BtnDelete.Enabled = False
            End If
            If Not BtnMoveTo Is Nothing Then
                BtnMoveTo.Enabled = False
            End If
            ' The maximum is taken from the last entry of the order list, which is the newest row
            ' number when rows were added in rising order. If that entry is 0, panels named LTDTL
            ' and OTHDTL start from 100 and 200.
            _MaxFaxRowNumber = CInt(ObjColPnlSub.ObjFaxRowArr(ObjColPnlSub.ObjFaxRowArr.Count - 1))

            If _MaxFaxRowNumber = 0 And Not ObjColPnlSub Is Nothing Then
                If LCase(ObjColPnlSub.PanelName) = LCase("LTDTL") Then
                    _MaxFaxRowNumber = 100
                ElseIf LCase(ObjColPnlSub.PanelName) = LCase("OTHDTL") Then
                    _MaxFaxRowNumber = 200
                End If
            End If
            ' The page number is capped at the maximum row number.
            If IntSelectedPageNo > _MaxFaxRowNumber Then
                IntSelectedPageNo = _MaxFaxRowNumber
            End If
            ' Index 0 holds the entry-row 0, so page p starts at index (p-1)*10+1, and page 2
            ' starts at index 11. A page of 0 is read as 1, and at most ten rows are drawn.
            For intFaxRowNumber As Integer = ((IIf(IntSelectedPageNo = 0, 1, IntSelectedPageNo) - 1) * 10) + 1 To ObjColPnlSub.ObjFaxRowArr.Count - 1
                If IntRowCount > 9 Then
                    Exit For
                ElseIf Not (ObjColPnlSub.ObjFaxRowArr(intFaxRowNumber).ToString = "0") Or TotalCount = 1 Then
                    ObjPnlFaxRow = CType(ObjColPnlSub.ObjHtFaxRow(ObjColPnlSub.ObjFaxRowArr(intFaxRowNumber)), PanelFaxRow)
                    ' GetControlCollection also sets each control's FaxDwpCode, which
                    ' GetRefOfControl needs below to find the field.
                    ObjCollection = ObjColPnlSub.GetControlCollection(ObjColPnlSub.ObjFaxRowArr(intFaxRowNumber).ToString) 'Block Starts here

                    ' A row is drawn only if at least one of its text box, drop-down or check box
                    ' fields has a reference that is not deleted. Otherwise it is
                    ' flagged IsDeleted and skipped, and nothing here clears that flag.
                    Dim IsSome As Boolean = False


                    For Each ObjControl In ObjCollection
                        If Not ObjControl Is Nothing Then
                            If LCase(ObjControl.GetType.Name) = LCase("UCSPVTextBox") Then

                                ObjControlRef = ObjPnlFaxRow.GetRefOfControl(CType(ObjControl, UCSPVTextBox).FaxDwpCode)
                                If Not ObjControlRef Is Nothing Then
                                    If Not ObjControlRef.ObjCtrlRef Is Nothing Then
                                        If Not ObjControlRef.ObjCtrlRef.Operation = RENVIVANReference.OperationEnum.Deleted Then
                                            IsSome = True
                                        End If
                                    End If
                                End If
                            ElseIf LCase(ObjControl.GetType.Name) = LCase("UCSPVDropDown") Then
                                ObjControlRef = ObjPnlFaxRow.GetRefOfControl(CType(ObjControl, UCSPVDropDown).FaxDwpCode)
                                If Not ObjControlRef Is Nothing Then
                                    If Not ObjControlRef.ObjCtrlRef Is Nothing Then
                                        If Not ObjControlRef.ObjCtrlRef.Operation = RENVIVANReference.OperationEnum.Deleted Then
                                            IsSome = True
                                        End If
                                    End If
                                End If
                            ElseIf LCase(ObjControl.GetType.Name) = LCase("UCSPVCheckbox") Then
                                ObjControlRef = ObjPnlFaxRow.GetRefOfControl(CType(ObjControl, UCSPVCheckBox).FaxDwpCode)
                                If Not ObjControlRef Is Nothing Then
                                    If Not ObjControlRef.ObjCtrlRef Is Nothing Then
                                        If Not ObjControlRef.ObjCtrlRef.Operation = RENVIVANReference.OperationEnum.Deleted Then
                                            IsSome = True
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next

                    If Not IsSome Then
                        ObjPnlFaxRow.IsDeleted = True
                    End If 'Block Ends here

                    If Not ObjPnlFaxRow.IsDeleted Then
                        ObjCollection = ObjColPnlSub.GetControlCollection(ObjColPnlSub.ObjFaxRowArr(intFaxRowNumber).ToString)

                        ObjSubPnl = New Panel
                        ObjChkBx = New System.Windows.Forms.CheckBox
                        ' The row box is named by list index but tagged with the row number, and
                        ' ChkBx_CheckedChange uses that tag to find the row.
                        ObjChkBx.Name = intFaxRowNumber

                        ' A row checked earlier stays checked after a redraw. It enables Delete
                        ' again when _ShowMoveToButton is set, and Move To when any of its fields
                        ' has a reference.
                        If ObjPnlFaxRow.IsChecked Then
                            ObjChkBx.Checked = True
                            If Not BtnDelete Is Nothing And objRENVIVAN._ShowMoveToButton Then
                                BtnDelete.Enabled = True
                            End If
                            If Not BtnMoveTo Is Nothing Then
                                For i As Integer = 0 To ObjPnlFaxRow.ObjArrCtrlPrp.Count - 1
                                    If Not ObjPnlFaxRow.ObjArrCtrlPrp(i).objctrlref Is Nothing Then
                                        BlnRefExists = True
                                        Exit For
                                    End If
                                Next
                                If BlnRefExists Then
                                    BtnMoveTo.Enabled = True
                                End If
                            End If
                        End If


                        ' The first row goes at the outer panel's Top, which was set to 0 above,
                        ' and each later row sits just below the one before it.
                        If ObjPanel Is Nothing Then
                            If ObjColPnlSub.Controls(1).Controls.Count > 0 Then
                                ObjSubPnl.Top = ObjColPnlSub.Controls(1).Top

                            End If

                        Else
                            ObjSubPnl.Top = ObjPanel.Top + ObjPanel.Height
                        End If
                        For Each ObjControl In ObjCollection

                            If Not ObjControl Is Nothing Then

                                If LCase(ObjControl.GetType.Name) = LCase("UCSPVTextBox") Then
                                    ObjControlRef = ObjPnlFaxRow.GetRefOfControl(CType(ObjControl, UCSPVTextBox).FaxDwpCode)
                                    If Not ObjControlRef Is Nothing Then
                                        ' A new control is built from the stored reference and
                                        ' template on every redraw, and ObjCtrl is pointed at it.
                                        ' After this runs, the stored control of each drawn row is
                                        ' the one on screen.
                                        ObjTextBox = New UCSPVTextBox(ObjControlRef.ObjCtrlRef, ObjControlRef.ObjTemplateField.Width, ObjControlRef.ObjTemplateField.Height, CType(ObjControl, UCSPVTextBox).BlnMulti, CInt(ObjControlRef.ObjTemplateField.DataType), ObjControlRef.ObjTemplateField)
                                        ObjTextBox.objTemplateField = ObjControlRef.ObjTemplateField
                                        ObjControlRef.ObjCtrl = ObjTextBox
                                        ' Left is the field's PositionX relative to the panel
                                        ' template's PositionX: a field at 340 in a panel template
                                        ' at 40 sits 300 in.
                                        ObjTextBox.Left = CInt(ObjControlRef.ObjTemplateField.PositionX - (IIf(IsNothing(ObjTmplFld), 0, ObjTmplFld.PositionX)))
                                        ObjPnlFaxRow.MaxFaxRowNumber = _MaxFaxRowNumber
                                        ObjPnlFaxRow.ParentPanel = ObjColPnlSub
                                        ObjTextBox.PanelRow = ObjPnlFaxRow

                                        ObjTextBox.ControlPrpts = ObjControlRef
                                        ObjTextBox.Tag = ObjControlRef.ObjCtrlRef
                                        ' FaxRowNumber comes from the row number stored in the
                                        ' list, not from the list index.
                                        ObjTextBox.FaxRowNumber = CInt(ObjColPnlSub.ObjFaxRowArr(intFaxRowNumber))
                                        ObjSubPnl.Controls.Add(ObjTextBox)

                                        ' If the clean-up above disposed the collection's control,
                                        ' the loop variable is swapped for the new control.
                                        If ObjControl.IsDisposed Then
                                            ObjControl = ObjTextBox
                                        End If

                                    End If
                                ElseIf LCase(ObjControl.GetType.Name) = LCase("UCSPVDropDown") Then
                                    ObjControlRef = ObjPnlFaxRow.GetRefOfControl(CType(ObjControl, UCSPVDropDown).FaxDwpCode)
                                    If Not ObjControlRef Is Nothing Then
                                        ObjDropDown = New UCSPVDropDown(ObjControlRef.ObjCtrlRef, ObjControlRef.ObjTemplateField.Width, ObjControlRef.ObjTemplateField.Height, CType(ObjControl, UCSPVDropDown).BlnMulti, CInt(ObjControlRef.ObjTemplateField.DataType), ObjControlRef.ObjTemplateField)
                                        ObjControlRef.ObjCtrl = ObjDropDown
                                        ObjDropDown.Left = CInt(ObjControlRef.ObjTemplateField.PositionX - (IIf(IsNothing(ObjTmplFld), 0, ObjTmplFld.PositionX)))

                                        ObjPnlFaxRow.MaxFaxRowNumber = _MaxFaxRowNumber
                                        ObjPnlFaxRow.ParentPanel = ObjColPnlSub
                                        ObjDropDown.PanelRow = ObjPnlFaxRow
                                        ObjDropDown.ControlPrpts = ObjControlRef
                                        ObjDropDown.Tag = ObjControlRef.ObjCtrlRef
                                        ObjDropDown.FaxRowNumber = CInt(ObjColPnlSub.ObjFaxRowArr(intFaxRowNumber))
                                        ObjSubPnl.Controls.Add(ObjDropDown)

                                        If ObjControl.IsDisposed Then
                                            ObjControl = ObjDropDown
                                        End If
                                    End If
                                ElseIf LCase(ObjControl.GetType.Name) = LCase("UCSPVCheckbox") Then
                                    ObjControlRef = ObjPnlFaxRow.GetRefOfControl(CType(ObjControl, UCSPVCheckBox).FaxDwpCode)
                                    If Not ObjControlRef Is Nothing Then
                                        ObjUCSPVCheckBox = New UCSPVCheckBox(ObjControlRef.ObjCtrlRef, ObjControlRef.ObjTemplateField.Width, CInt(ObjControlRef.ObjTemplateField.DataType), ObjControlRef.ObjTemplateField)
                                        ObjControlRef.ObjCtrl = ObjUCSPVCheckBox
                                        ObjUCSPVCheckBox.Left = CInt(ObjControlRef.ObjTemplateField.PositionX - (IIf(IsNothing(ObjTmplFld), 0, ObjTmplFld.PositionX)))

                                        ObjPnlFaxRow.MaxFaxRowNumber = _MaxFaxRowNumber
                                        ObjPnlFaxRow.ParentPanel = ObjColPnlSub
                                        ObjUCSPVCheckBox.PanelRow = ObjPnlFaxRow
                                        ObjUCSPVCheckBox.ControlPrpts = ObjControlRef
                                        ObjUCSPVCheckBox.Tag = ObjControlRef.ObjCtrlRef
                                        ObjUCSPVCheckBox.FaxRowNumber = CInt(ObjColPnlSub.ObjFaxRowArr(intFaxRowNumber))
                                        ObjSubPnl.Controls.Add(ObjUCSPVCheckBox)
                                        If ObjControl.IsDisposed Then
                                            ObjControl = ObjUCSPVCheckBox
                                        End If

                                    End If
                                End If
                                AddHandler ObjChkBx.CheckStateChanged, AddressOf ChkBx_CheckedChange
                                ObjChkBx.Left = 17
                                ' The sub-panel's Tag is the row object, which Select All and the
                                ' clearing loops read to leave out the entry row.
                                ObjSubPnl.Tag = ObjPnlFaxRow
                                ObjChkBx.Tag = ObjColPnlSub.ObjFaxRowArr(intFaxRowNumber).ToString
                            End If

                        Next
                        ObjSubPnl.Controls.Add(ObjChkBx)
                        ' Each row is 25 high and 17 narrower than the body.
                        ObjSubPnl.Width = ObjColPnlSub.Controls(1).Controls(1).Width - 17
                        ObjSubPnl.Height = 25
                        IntRowCount = IntRowCount + 1
                        ObjColPnlSub.Controls(1).Controls(1).Top = 35
                        ObjColPnlSub.Controls(1).Controls(1).Controls.Add(ObjSubPnl)
                        ObjPanel = ObjSubPnl
                        ' A drawn 0 entry ends the page.
                        If TotalCount = 1 And ObjColPnlSub.ObjFaxRowArr(intFaxRowNumber).ToString = "0" Then
                            TotalCount = TotalCount + 1
                            Exit For
                        End If
                    End If

                Else
                    TotalCount = TotalCount + 1
                End If
            Next
            ObjColPnlSub.Controls(1).Top = 0


            ObjColPnlSub.Controls(0).Top = 0

            ' The entry row built from row 0 is added after the page's rows; it is always built on
            ' Me, not on ObjColPnlSub.
            If Not ObjColPnlSub Is Nothing Then
                AddDefualtRowInPanel(Me)
            End If


            ObjColPnlSub.Controls(1).Top = 0
            ObjColPnlSub.Controls(0).Top = 0

            ' Select All is ticked again only when this page was fully selected and this panel is
            ' the one named in StrPanelMoveFr. Otherwise it is cleared, along with IsFromChkBx.
            If ArrCheckedAll.Contains(IntSelectedPageNo) And StrPanelMoveFr <> "" And ObjColPnlSub._PanelName = StrPanelMoveFr Then

                ChkSelectAll.Checked = True
            Else
                If ObjColPnlSub._PanelName <> StrPanelMoveFr Or StrPanelMoveFr = "" Then
                    ChkSelectAll.Checked = False
                    IsFromChkBx = False
                Else
                    IsFromChkBx = False
                    ChkSelectAll.Checked = False
                End If

            End If
            ' For the listed panel names, a full build adds the tax-exempt header controls, lined
            ' up with the last custom check box created on this page, and every build updates the
            ' header box. If no custom check box was drawn, the controls are not added.
            Select Case PanelName.ToUpper
                Case "INTDTL", "INTMULTI", "TAXEXMPTINT", "EXPTINTDTL", "SPLPVTBONDINT", "TAXEXMPTOID"
                    If Not ObjColPnlSub Is Nothing And IsFromSourceDoc = False Then
                        If Not ObjUCSPVCheckBox Is Nothing Then
                            ObjColPnlSub.AddTaxExemptandMuniBondControls(ObjUCSPVCheckBox.Left)
                        End If
                    End If
                    ChangeStateOf_chkAllTaxExempt()

            End Select
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    '''Sets the Fax row number in each control,in case of Change in the respective field depending upon the
    ''' the reference Object.FaxRowNumber
    ''' </summary>
    ''' <param name="PrevIntFaxRowNo"></param>
    ''' <param name="ObjRef"></param>
    ''' <remarks></remarks>
    Public Sub SetRowNumberToAllField(ByVal PrevIntFaxRowNo As Integer, ByVal ObjRef As RENVIVANReference)
        Try
            Dim NewIntFaxRowNo As Integer
            Dim ObjCollection As ArrayList
            Dim ObjControl As Control
            ' Moves a field to the row number now held in its reference. The row for that number
            ' is fetched or created and stamped with that number as both its number and maximum.
            ' It is then given the field, with template and control looked up among the idle
            ' fields by the reference's code, and padded with blank idle fields. The previous row
            ' is only tested for existence.
            NewIntFaxRowNo = CInt(ObjRef.FaxRowNumber)
            If Not ObjHtFaxRow(PrevIntFaxRowNo) Is Nothing Then
                Dim ObjNewFaxRow As PanelFaxRow
                ObjNewFaxRow = Me.GetFaxRowPanel(NewIntFaxRowNo)
                ObjNewFaxRow.FaxRowNumber = NewIntFaxRowNo
                ObjNewFaxRow.MaxFaxRowNumber = NewIntFaxRowNo
                AddFieldToPanelFaxRow(CInt(ObjRef.FaxRowNumber), ObjNewFaxRow.GetTemplateField(ObjRef.FaxDWPCode), ObjRef, ObjNewFaxRow.GetControl(ObjRef.FaxDWPCode), False)

                Dim ObjFaxRow As PanelFaxRow
                ObjFaxRow = CType(ObjHtFaxRow(NewIntFaxRowNo), PanelFaxRow)
                If Not ObjFaxRow Is Nothing Then
                    ObjFaxRow.GenerateBlankFields()
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Private Sub ChkBx_CheckedChange(ByVal Sender As Object, ByVal e As EventArgs)
        Try

            Dim objchkbox As CheckBox
            Dim BlnFlag As Boolean = True
            Dim FaxRowCount As Integer = 0
            Dim ObjFaxRow As PanelFaxRow
            ' The box's Tag is the row number as text. The entry row's box is forced back to
            ' unchecked; that raises the event once more, which stops at the same test without a
            ' further change.
            objchkbox = CType(Sender, CheckBox)
            BlnRefExists = False
            ObjFaxRow = CType(ObjHtFaxRow(CInt(objchkbox.Tag)), PanelFaxRow)
            If objchkbox.Tag = "0" Then
                objchkbox.Checked = False
                Exit Sub
            End If
            If Not ObjFaxRow Is Nothing Then
                ' The row object keeps the state, so it survives redraws and page changes.
                ObjFaxRow.IsChecked = CBool(IIf(objchkbox.Checked = True, True, False))
            End If
            ' Marks the Select All changes below as coming from a row, so clearing Select All does
            ' not clear the other rows.
            IsFromChkBx = True
            If IntSelectedPageNo <= 0 Then
                IntSelectedPageNo = 1
            End If

            ' Checking a row: if every non-zero row on the page is now checked, Select All is
            ' ticked, which runs its handler to mark the page. Delete is enabled when
            ' _ShowMoveToButton is set, and Move To only when this row has a reference.
            If objchkbox.Checked Then

                ' The loop starts at (page-1)*10 on the list as it stands, which may still hold
                ' the 0 at index 0; that row is passed over by its number.
                For intCounterVar As Integer = ((IntSelectedPageNo - 1) * 10) To ObjFaxRowArr.Count - 1
                    If FaxRowCount > 9 Then
                        Exit For
                    Else
                        ObjFaxRow = CType(ObjHtFaxRow(ObjFaxRowArr(intCounterVar)), PanelFaxRow)
                        If Not ObjFaxRow Is Nothing Then
                            If Not ObjFaxRow.FaxRowNumber = 0 Then
                                If Not ObjFaxRow.IsChecked Then
                                    BlnFlag = False
                                    Exit For
                                Else
                                    FaxRowCount = FaxRowCount + 1
                                End If
                            End If

                        End If
                    End If

                Next
                If BlnFlag Then
                    ChkSelectAll.Checked = True

                End If
                If objRENVIVAN._ShowMoveToButton Then
                    BtnDelete.Enabled = True
                End If
                If Not ObjFaxRow Is Nothing Then
                    ObjFaxRow = CType(ObjHtFaxRow(CInt(objchkbox.Tag)), PanelFaxRow)
                    For i As Integer = 0 To ObjFaxRow.ObjArrCtrlPrp.Count - 1
                        If Not ObjFaxRow.ObjArrCtrlPrp(i).objctrlref Is Nothing Then
                            BlnRefExists = True
                            Exit For
                        End If
                    Next
                    If CBool(BlnRefExists And objchkbox.Tag = ObjFaxRow.FaxRowNumber) Then
                        BtnMoveTo.Enabled = True
                    Else
                        BtnMoveTo.Enabled = False
                    End If
                End If
            Else

                ' Unchecking a row: the page is scanned for a row that is still checked. If one is
                ' found, Delete and Move To stay available when _ShowMoveToButton is set;
                ' otherwise both are disabled. Select All is cleared in every case.
                For intCounterVar As Integer = ((IntSelectedPageNo - 1) * 10) To ObjFaxRowArr.Count - 1

                    If FaxRowCount > 9 Then
                        Exit For
                    Else
                        ObjFaxRow = CType(ObjHtFaxRow(ObjFaxRowArr(intCounterVar)), PanelFaxRow)
                        If Not ObjFaxRow Is Nothing Then
                            For i As Integer = 0 To ObjFaxRow.ObjArrCtrlPrp.Count - 1
                                If Not ObjFaxRow.ObjArrCtrlPrp(i).objctrlref Is Nothing Then
                                    BlnRefExists = True
                                    Exit For
                                End If
                            Next
                            If Not ObjFaxRow.FaxRowNumber = 0 Then
                                If ObjFaxRow.IsChecked Then
                                    BlnFlag = False
                                    Exit For
                                Else
                                    FaxRowCount = FaxRowCount + 1
                                End If
                            End If


                        End If
                    End If

                Next

                ChkSelectAll.Checked = False
                If Not BlnFlag And objRENVIVAN._ShowMoveToButton Then
                    BtnDelete.Enabled = True
                    If BlnRefExists Then
                        BtnMoveTo.Enabled = True
                    End If
                Else
                    BtnDelete.Enabled = False
                    BtnMoveTo.Enabled = False
                End If
            End If
        Catch ex As Exception
            FuncWebServiceErrorCheck(ex)
        End Try
    End Sub

    Private Sub ChkSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' A user click toggles Checked, raising CheckedChanged before Click, so the first pass
            ' may run with IsFromChkBx left True by a row box. Clearing the flag and running again
            ' makes the click apply to every row.
            IsFromChkBx = False
            ChkSelectAll_CheckedChange(sender, e)
        Catch ex As Exception
            FuncWebServiceErrorCheck(ex)
        End Try
    End Sub
    Private Sub ChkSelectAllCheckedChange()
        Dim FaxRowCount As Integer = 0
        Dim ObjFaxRow As PanelFaxRow
        Dim BlnFlag As Boolean
        Try
            BlnRefExists = False
            ' When ticked, the page is recorded and the first ten rows from the page offset are
            ' marked checked. Every drawn row box except the entry row's is then ticked, which
            ' runs ChkBx_CheckedChange for each. If no such box exists, Select All is cleared
            ' again.
            If ChkSelectAll.Checked Then
                If IntSelectedPageNo <= 0 Then
                    IntSelectedPageNo = 1
                End If
                If Not ArrCheckedAll.Contains(IntSelectedPageNo) Then
                    ArrCheckedAll.Add(IntSelectedPageNo)
                End If

                Do While ObjFaxRowArr.Contains(0)
                    ObjFaxRowArr.Remove(0)
                Loop

                If Not ObjFaxRowArr Is Nothing Then
                    For intCounterVar As Integer = ((IntSelectedPageNo - 1) * 10) To ObjFaxRowArr.Count - 1
                        If FaxRowCount > 9 Then
                            Exit For
                        Else
                            ObjFaxRow = CType(ObjHtFaxRow(ObjFaxRowArr(intCounterVar)), PanelFaxRow)
                            ' Each marked row sets StrPanelMoveFr to its parent name, so it ends
                            ' up as this panel's name.
                            StrPanelMoveFr = ObjFaxRow.ParentName
                            If Not ObjFaxRow Is Nothing Then
                                For i As Integer = 0 To ObjFaxRow.ObjArrCtrlPrp.Count - 1
                                    If Not ObjFaxRow.ObjArrCtrlPrp(i).objctrlref Is Nothing Then
                                        BlnRefExists = True
                                        Exit For
                                    End If
                                Next
                                ObjFaxRow.IsChecked = True
                            End If
                            FaxRowCount = FaxRowCount + 1
                        End If
                    Next
                End If

                BlnFlag = False

                For intCounterOne As Integer = 0 To Me.Controls(1).Controls(1).Controls.Count - 1
                    For intCounterTwo As Integer = 0 To Me.Controls(1).Controls(1).Controls(intCounterOne).Controls.Count - 1
                        ' A sub-panel's Tag is its row object; the entry row has number 0 and is
                        ' left alone.
                        If LCase(Me.Controls(1).Controls(1).Controls(intCounterOne).Controls(intCounterTwo).GetType.Name) = LCase("CheckBox") And Not CType(Me.Controls(1).Controls(1).Controls(intCounterOne).Tag, PanelFaxRow).FaxRowNumber = 0 Then
                            CType(Me.Controls(1).Controls(1).Controls(intCounterOne).Controls(intCounterTwo), CheckBox).Checked = True
                            If objRENVIVAN._ShowMoveToButton Then
                                BtnDelete.Enabled = True

                                If BlnRefExists Then
                                    BtnMoveTo.Enabled = True
                                End If

                            End If
                            BlnFlag = True
                        End If
                    Next
                Next
                If Not BlnFlag Then
                    ChkSelectAll.Checked = False
                    StrPanelMoveFr = ""
                End If
            Else
                If IntSelectedPageNo <= 0 Then
                    IntSelectedPageNo = 1
                End If
                ' When the user unticks it, the page is unrecorded, its rows are unmarked and
                ' their boxes cleared, and Delete and Move To are disabled. When a row box unticks
                ' it, with IsFromChkBx True, nothing else changes.
                If Not IsFromChkBx Then
                    ArrCheckedAll.Remove(IntSelectedPageNo)

                    If Not ObjFaxRowArr Is Nothing Then

                        For intCounterVar As Integer = ((IIf(IntSelectedPageNo = 0, 1, IntSelectedPageNo) - 1) * 10) To ObjFaxRowArr.Count - 1
                            If FaxRowCount > 9 Then
                                Exit For
                            Else
                                ObjFaxRow = CType(ObjHtFaxRow(ObjFaxRowArr(intCounterVar)), PanelFaxRow)
                                If Not ObjFaxRow Is Nothing Then
                                    For i As Integer = 0 To ObjFaxRow.ObjArrCtrlPrp.Count - 1
                                        If Not ObjFaxRow.ObjArrCtrlPrp(i).objctrlref Is Nothing Then
                                            BlnRefExists = True
                                            Exit For
                                        End If
                                    Next
                                    ObjFaxRow.IsChecked = False
                                End If
                                FaxRowCount = FaxRowCount + 1
                            End If
                        Next
                    End If
                    BlnFlag = False
                    For intCounterOne As Integer = 0 To Me.Controls(1).Controls(1).Controls.Count - 1
                        For intCounterTwo As Integer = 0 To Me.Controls(1).Controls(1).Controls(intCounterOne).Controls.Count - 1
                            If LCase(Me.Controls(1).Controls(1).Controls(intCounterOne).Controls(intCounterTwo).GetType.Name) = LCase("CheckBox") And Not CType(Me.Controls(1).Controls(1).Controls(intCounterOne).Tag, PanelFaxRow).FaxRowNumber = 0 Then
                                CType(Me.Controls(1).Controls(1).Controls(intCounterOne).Controls(intCounterTwo), CheckBox).Checked = False
                                BtnDelete.Enabled = False

                                BtnMoveTo.Enabled = False

                            End If
                        Next
                    Next
                End If
            End If
        Catch ex As Exception
            FuncWebServiceErrorCheck(ex)
        End Try
    End Sub

    Private Sub ChkSelectAll_CheckedChange(ByVal Sender As Object, ByVal e As EventArgs)
        ChkSelectAllCheckedChange()

    End Sub
    Private Sub BtnDelete_Click(ByVal Sender As Object, ByVal e As EventArgs)
        Try
            Dim ArrFaxRowNo As New ArrayList
            Dim BlnFlag As Boolean = False
            Dim FaxRowCount As Integer = 0
            Dim ObjctrlPrp As ControlProperties
            Dim objPanelFaxRow As PanelFaxRow

            ' The first pass only checks that some non-zero row is checked; rows on every page
            ' count.
            For intCounterVar As Integer = 0 To ObjFaxRowArr.Count - 1

                objPanelFaxRow = CType(ObjHtFaxRow(ObjFaxRowArr(intCounterVar)), PanelFaxRow)
                Dim ArrApplCtrlProp As New ArrayList
                If Not CBool(ObjFaxRowArr(intCounterVar) = 0) Then
                    If Not objPanelFaxRow Is Nothing Then
                        If objPanelFaxRow.IsChecked Then
                            BlnFlag = True
                        End If
                    End If
                End If
            Next

            If Not BlnFlag Then

                MessageBox.Show("Please select atleast one transaction to delete", StrEMsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            ElseIf MessageBox.Show("Are you sure you want to delete the transactions?", StrEMsgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                UnCheckOnCancel()
                Exit Sub
            Else

                For intCounterVar As Integer = 0 To ObjFaxRowArr.Count - 1

                    objPanelFaxRow = CType(ObjHtFaxRow(ObjFaxRowArr(intCounterVar)), PanelFaxRow)
                    Dim ArrApplCtrlProp As New ArrayList
                    If Not CBool(ObjFaxRowArr(intCounterVar) = 0) Then
                        If Not objPanelFaxRow Is Nothing Then
                            If objPanelFaxRow.IsChecked Then

                                ' The row is flagged deleted before its references are released.
                                objPanelFaxRow.IsDeleted = True
                                ArrApplCtrlProp = objPanelFaxRow.ObjArrCtrlPrp
                                If Not ArrApplCtrlProp Is Nothing Then
                                    For intArrVar As Integer = 0 To ArrApplCtrlProp.Count - 1
                                        ObjctrlPrp = CType(ArrApplCtrlProp(intArrVar), ControlProperties)
                                        If Not ObjctrlPrp Is Nothing Then
                                            If Not ObjctrlPrp.ObjCtrlRef Is Nothing Then
                                                ' Each field reference is handed to
                                                ' objRENVIVAN.RemoveReference before the row leaves this
                                                ' panel.
                                                objRENVIVAN.RemoveReference(ObjctrlPrp.ObjCtrlRef)
                                            End If
                                        End If
                                    Next
                                End If


                                ' Removal waits until after the loop so the indexes being walked
                                ' are not shifted.
                                ArrFaxRowNo.Add(ObjFaxRowArr(intCounterVar))

                            End If
                        End If
                    End If
                Next
            End If

            If Not ArrFaxRowNo Is Nothing Then
                For intDelCounter As Integer = 0 To ArrFaxRowNo.Count - 1
                    ObjHtFaxRow.Remove(ArrFaxRowNo(intDelCounter))
                    ObjFaxRowArr.Remove(ArrFaxRowNo(intDelCounter))
                Next
            End If
            ' The page loses its Select All mark, the links are rebuilt for the shorter list, and
            ' the page is redrawn.
            ArrCheckedAll.Remove(IntSelectedPageNo)
            AddRemovePageNoLabel()
            PopulateRowPanel(Me, True)
            ChkSelectAll.Checked = False

        Catch ex As Exception
            FuncWebServiceErrorCheck(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Collapses the panel to a 27-pixel strip or expands it back to the template height. It hides
    ''' or shows the header and, when ShiftControls is on, moves later siblings in the parent panel
    ''' by the change in height.
    ''' </summary>
    Public Sub CollapseAll(ByVal BoolIsCollapse As Boolean, Optional ByVal BlnFromInputForm As Boolean = False, Optional ByVal BlnFromSourceDoc As Boolean = False)
        Dim intCollPosToDisplace As Integer
        Dim IntPanelBottom As Integer
        Dim IntPosition As Integer
        Try
            If BoolIsCollapse = True Then
                Dim ObjTmpPnl As Panel
                ' The collapsed height is 27. The shift for siblings is the template height less
                ' that, so a template height of 200 moves the controls below up by 173. Without
                ' ObjTmplFld the current height is used.
                If ObjTmplFld Is Nothing Then
                    intCollPosToDisplace = Me.Height - 27
                Else
                    intCollPosToDisplace = ObjTmplFld.Height - 27
                End If
                Me.Height = 27
                Dim BlnButtonFound As Boolean = False
                ' The child holding a Button is the header: it is hidden and moved up by its own
                ' bottom, so a header at 0 and 32 high ends at -32. Any other child, which is the
                ' body, goes to top 0.
                For intCounterTwo As Integer = 0 To Me.Controls(1).Controls.Count - 1
                    For intCounterThree As Integer = 0 To Me.Controls(1).Controls(intCounterTwo).Controls.Count - 1
                        If LCase(Me.Controls(1).Controls(intCounterTwo).Controls(intCounterThree).GetType.Name) = LCase("Button") Then
                            BlnButtonFound = True
                            IntPanelBottom = CInt(Me.Controls(1).Controls(intCounterTwo).Top + Me.Controls(1).Controls(intCounterTwo).Height)
                            Exit For
                        End If
                    Next
                    If BlnButtonFound Then
                        BlnButtonFound = False
                        Me.Controls(1).Controls(intCounterTwo).Visible = False
                        Me.Controls(1).Controls(intCounterTwo).Top = Me.Controls(1).Controls(intCounterTwo).Top - IntPanelBottom
                    Else
                        Me.Controls(1).Controls(intCounterTwo).Top = 0
                    End If
                Next
                ' The parent is expected to be a Panel; its children whose Top is below this
                ' panel's Top move up by the displacement.
                ObjTmpPnl = CType(Me.Parent, Panel)
                If Not ObjTmpPnl Is Nothing Then
                    If ShiftControls Then
                        For intCounter As Integer = 0 To ObjTmpPnl.Controls.Count - 1
                            If ObjTmpPnl.Controls(intCounter).Top > Me.Top Then
                                ObjTmpPnl.Controls(intCounter).Top = ObjTmpPnl.Controls(intCounter).Top - intCollPosToDisplace
                            End If
                        Next

                    End If
                End If
                ' Image 0 marks the collapsed state for ObjLbl_Click.
                If Not IsNothing(Me.Controls(0)) Then
                    Dim objLbl As Label
                    objLbl = CType(Me.Controls(0), Label)
                    objLbl.ImageIndex = 0
                End If
            Else
                If Not IsNothing(Me.Controls(0)) Then
                    Dim objLbl As Label
                    objLbl = CType(Me.Controls(0), Label)
                    objLbl.ImageIndex = 1
                End If
                ' Without ObjTmplFld the height and displacement stay as they are, so expanding
                ' moves no siblings.
                If Not ObjTmplFld Is Nothing Then
                    intCollPosToDisplace = ObjTmplFld.Height - Me.Height
                    Me.Height = ObjTmplFld.Height
                End If
                Dim BlnButtonFound As Boolean = False
                ' The header ends at top 0 after being moved to minus its height and back again.
                ' The body is then pushed down by the header's height, by 0 when BlnFromInputForm
                ' is set, and not at all when BlnFromSourceDoc is set. Example: a 32-high header
                ' moves a body at 0 down to 32.
                For intCounterOne As Integer = 0 To Me.Controls(1).Controls.Count - 1
                    For intCounterTwo As Integer = 0 To Me.Controls(1).Controls(intCounterOne).Controls.Count - 1
                        If LCase(Me.Controls(1).Controls(intCounterOne).Controls(intCounterTwo).GetType.Name) = LCase("Button") Then
                            BlnButtonFound = True
                            IntPosition = CInt(Me.Controls(1).Controls(intCounterOne).Height)
                            If BlnFromInputForm Then
                                IntPosition = IntPosition - IntPosition
                            End If
                            Me.Controls(1).Controls(intCounterOne).Top = -IntPosition
                            Exit For
                        End If
                    Next
                    If BlnButtonFound Then
                        BlnButtonFound = False
                        Me.Controls(1).Controls(intCounterOne).Visible = True
                        Me.Controls(1).Controls(intCounterOne).Top = Me.Controls(1).Controls(intCounterOne).Top + IntPosition
                    ElseIf Not BlnFromSourceDoc Then
                        Me.Controls(1).Controls(intCounterOne).Top = Me.Controls(1).Controls(intCounterOne).Top + IntPosition
                    End If

                Next

                Dim ObjTmpPnl As Panel
                ObjTmpPnl = CType(Me.Parent, Panel)
                If Not ObjTmpPnl Is Nothing Then
                    If ShiftControls Then
                        For intCounter As Integer = 0 To ObjTmpPnl.Controls.Count - 1
                            If ObjTmpPnl.Controls(intCounter).Top > Me.Top Then
                                ObjTmpPnl.Controls(intCounter).Top = ObjTmpPnl.Controls(intCounter).Top + intCollPosToDisplace
                            End If
                        Next
                    End If
                End If
            End If


        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub ObjLbl_Click(ByVal Sender As Object, ByVal e As EventArgs)
        Try
            Dim ObjLbl As Label
            ObjLbl = CType(Sender, Label)
            If Not ObjLbl Is Nothing Then
                ' Image 1 means expanded, so a click collapses; image 0 means collapsed, so a
                ' click expands. BlnIsCollapse is updated to match.
                If ObjLbl.ImageIndex = 1 Then
                    CollapseAll(True)
                    ObjLbl.ImageIndex = 0
                    BlnIsCollapse = True
                ElseIf ObjLbl.ImageIndex = 0 Then
                    CollapseAll(False)
                    ObjLbl.ImageIndex = 1
                    BlnIsCollapse = False
                End If

            End If
        Catch ex As Exception
            FuncWebServiceErrorCheck(ex)
        End Try
    End Sub

    Public Sub AddDefualtRowInPanel(ByVal ObjColPnlSub As UCSPVCollapsePanelNew)
        Dim ObjChkBx As System.Windows.Forms.CheckBox
        Dim ObjCollection As ArrayList
        Dim ObjUCSPVCheckBox As UCSPVCheckBox
        Dim ObjDropDown As UCSPVDropDown
        Dim ObjSubPnl As Panel
        Dim ObjPnlFaxRow As PanelFaxRow
        Dim ObjTextBox As UCSPVTextBox
        Dim ObjControl As System.Windows.Forms.UserControl
        Dim ObjPanel As Panel
        Dim ObjControlRef As ControlProperties

        ' Finds the list index holding 0, with index 0 as the default, and builds an entry row at
        ' the bottom of the body from that row's fields.
        Dim IntSpecialFaxRowNumber As Integer = 0
        Try

            If Not ObjColPnlSub Is Nothing Then
                If Not ObjColPnlSub.ObjFaxRowArr Is Nothing Then
                    For intCounterVar As Integer = 0 To ObjColPnlSub.ObjFaxRowArr.Count - 1
                        If ObjColPnlSub.ObjFaxRowArr(intCounterVar) = 0 Then
                            IntSpecialFaxRowNumber = intCounterVar
                            Exit For
                        End If
                    Next
                End If
                ObjPnlFaxRow = CType(ObjColPnlSub.ObjHtFaxRow(ObjColPnlSub.ObjFaxRowArr(IntSpecialFaxRowNumber)), PanelFaxRow)


                If Not ObjPnlFaxRow Is Nothing Then

                    ' PageNo is the last page by map size. / is floating division and the result
                    ' is rounded into the Integer, so 15 rows give 14/10+1 = 2.4, stored as 2.
                    ObjPnlFaxRow.PageNo = ((ObjColPnlSub.ObjHtFaxRow.Count - 1) / 10) + 1
                    ' The controls come from the row at index 0 of the list, which UpdatePageNo
                    ' keeps as 0.
                    ObjCollection = ObjColPnlSub.GetControlCollection(ObjColPnlSub.ObjFaxRowArr(0).ToString)

                    ObjSubPnl = New Panel
                    ObjChkBx = New System.Windows.Forms.CheckBox
                    ' ObjPanel is never set in this method, so the top is 0 on an empty body and
                    ' otherwise just under the last sub-panel.
                    If ObjPanel Is Nothing Then
                        If ObjColPnlSub.Controls(1).Controls(1).Controls.Count = 0 Then
                            ObjSubPnl.Top = 0
                        ElseIf ObjColPnlSub.Controls(1).Controls(1).Controls.Count > 0 Then
                            ObjSubPnl.Top = ObjColPnlSub.Controls(1).Controls(1).Controls(ObjColPnlSub.Controls(1).Controls(1).Controls.Count - 1).Height + ObjColPnlSub.Controls(1).Controls(1).Controls(ObjColPnlSub.Controls(1).Controls(1).Controls.Count - 1).Top
                        End If

                    Else
                        ObjSubPnl.Top = ObjPanel.Top + ObjPanel.Height
                    End If

                    'INCREMENT MAX ROW NUMBER WITH 1 ONLY TO SET ROW NUMBER OF NEW ROW
                    _MaxFaxRowNumber = _MaxFaxRowNumber + 1

                    ' Each new control reuses row 0's ControlProperties, which stores the raised
                    ' maximum. Unlike in PopulateRowPanel, ObjCtrl is not pointed at the new
                    ' control.
                    For Each ObjControl In ObjCollection
                        If Not ObjControl Is Nothing Then

                            If LCase(ObjControl.GetType.Name) = LCase("UCSPVTextBox") Then

                                ObjControlRef = ObjPnlFaxRow.GetRefOfControl(CType(ObjControl, UCSPVTextBox).FaxDwpCode)
                                If Not ObjControlRef Is Nothing Then
                                    ObjTextBox = New UCSPVTextBox(ObjControlRef.ObjCtrlRef, ObjControlRef.ObjTemplateField.Width, ObjControlRef.ObjTemplateField.Height, CType(ObjControl, UCSPVTextBox).BlnMulti, CInt(ObjControlRef.ObjTemplateField.DataType), ObjControlRef.ObjTemplateField)
                                    ObjTextBox.objTemplateField = ObjControlRef.ObjTemplateField
                                    ObjTextBox.Left = CInt(ObjControlRef.ObjTemplateField.PositionX - (IIf(IsNothing(ObjTmplFld), 0, ObjTmplFld.PositionX)))
                                    ObjPnlFaxRow.MaxFaxRowNumber = _MaxFaxRowNumber
                                    'To solve position issue in Interest Template
                                    ObjPnlFaxRow.FaxRowNumber = 0
                                    ObjPnlFaxRow.ParentPanel = ObjColPnlSub
                                    ObjTextBox.PanelRow = ObjPnlFaxRow
                                    ObjTextBox.ControlPrpts = ObjControlRef
                                    ObjTextBox.Tag = ObjControlRef.ObjCtrlRef
                                    ObjSubPnl.Controls.Add(ObjTextBox)

                                    If ObjControl.IsDisposed Then
                                        ObjControl = ObjTextBox
                                    End If
                                End If

                            ElseIf LCase(ObjControl.GetType.Name) = LCase("UCSPVDropDown") Then

                                ObjControlRef = ObjPnlFaxRow.GetRefOfControl(CType(ObjControl, UCSPVDropDown).FaxDwpCode)
                                If Not ObjControlRef Is Nothing Then
                                    ObjDropDown = New UCSPVDropDown(ObjControlRef.ObjCtrlRef, ObjControlRef.ObjTemplateField.Width, ObjControlRef.ObjTemplateField.Height, CType(ObjControl, UCSPVDropDown).BlnMulti, CInt(ObjControlRef.ObjTemplateField.DataType), ObjControlRef.ObjTemplateField)
                                    ObjDropDown.Left = CInt(ObjControlRef.ObjTemplateField.PositionX - (IIf(IsNothing(ObjTmplFld), 0, ObjTmplFld.PositionX)))
                                    ObjPnlFaxRow.MaxFaxRowNumber = _MaxFaxRowNumber
                                    'To solve position issue in Interest Template
                                    ObjPnlFaxRow.FaxRowNumber = 0
                                    ObjPnlFaxRow.ParentPanel = ObjColPnlSub
                                    ObjDropDown.PanelRow = ObjPnlFaxRow
                                    ObjDropDown.ControlPrpts = ObjControlRef
                                    ObjDropDown.Tag = ObjControlRef.ObjCtrlRef
                                    ObjSubPnl.Controls.Add(ObjDropDown)

                                    If ObjControl.IsDisposed Then
                                        ObjControl = ObjDropDown
                                    End If
                                End If
                            ElseIf LCase(ObjControl.GetType.Name) = LCase("UCSPVCheckBox") Then

                                ObjControlRef = ObjPnlFaxRow.GetRefOfControl(CType(ObjControl, UCSPVCheckBox).FaxDwpCode)
                                If Not ObjControlRef Is Nothing Then
                                    ObjUCSPVCheckBox = New UCSPVCheckBox(ObjControlRef.ObjCtrlRef, ObjControlRef.ObjTemplateField.Width, CInt(ObjControlRef.ObjTemplateField.DataType), ObjControlRef.ObjTemplateField)
                                    ObjUCSPVCheckBox.Left = CInt(ObjControlRef.ObjTemplateField.PositionX - (IIf(IsNothing(ObjTmplFld), 0, ObjTmplFld.PositionX)))
                                    ObjPnlFaxRow.MaxFaxRowNumber = _MaxFaxRowNumber
                                    'To solve position issue in Interest Template
                                    ObjPnlFaxRow.FaxRowNumber = 0
                                    ObjPnlFaxRow.ParentPanel = ObjColPnlSub
                                    ObjUCSPVCheckBox.PanelRow = ObjPnlFaxRow
                                    ObjUCSPVCheckBox.ControlPrpts = ObjControlRef
                                    ObjUCSPVCheckBox.Tag = ObjControlRef.ObjCtrlRef
                                    ObjSubPnl.Controls.Add(ObjUCSPVCheckBox)

                                    If ObjControl.IsDisposed Then
                                        ObjControl = ObjUCSPVCheckBox
                                    End If
                                End If
                            End If
                            AddHandler ObjChkBx.CheckStateChanged, AddressOf ChkBx_CheckedChange
                            ObjChkBx.Left = 17

                            ' The sub-panel is named by row 0's number, which is now 0. The
                            ' collection's own control is added as well, and if it had been
                            ' disposed, the new copy takes its place in that call.
                            ObjSubPnl.Name = CStr(ObjPnlFaxRow.FaxRowNumber)
                            ObjSubPnl.Controls.Add(ObjChkBx)
                            ObjSubPnl.Controls.Add(ObjControl)
                            ObjSubPnl.Tag = ObjPnlFaxRow
                            ' The box is tagged with the entry at index 0, which is 0, so
                            ' ChkBx_CheckedChange keeps it unchecked.
                            ObjChkBx.Tag = ObjColPnlSub.ObjFaxRowArr(0).ToString
                        End If
                    Next
                    ' The width here comes from the outer panel instead of the body; when built by
                    ' PopulateDefaultGUIFormat, both are the control's width.
                    ObjSubPnl.Width = ObjColPnlSub.Controls(1).Width - 17
                    ObjSubPnl.Height = 25
                    ObjColPnlSub.Controls(1).Controls(1).Controls.Add(ObjSubPnl)
                    ObjColPnlSub.Controls(1).Controls(1).Top = 35
                End If
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Searches all rows for a text box whose reference ID matches, redrawing the panel at each
    ''' tenth list index so the page in view follows the search. A match is looked up by the text of
    ''' the control's Tag. Returns Nothing when no text box matches, with the last visited page left
    ''' selected.
    ''' </summary>
    Public Function OldGetControl(ByVal IntRefId As Integer) As Object
        Try

            Dim objControl As Object

            Dim arr As ArrayList
            Dim ObjFaxRow As PanelFaxRow
            Dim ControlProperties As ControlProperties
            Dim objCtrl1 As System.Windows.Forms.UserControl

            For intFirstCounter As Integer = 0 To ObjFaxRowArr.Count - 1

                ObjFaxRow = CType(ObjHtFaxRow(ObjFaxRowArr(intFirstCounter)), PanelFaxRow)


                arr = GetControlCollection(CInt(ObjFaxRowArr(intFirstCounter).ToString))
                If intFirstCounter Mod 10 = 0 Then

                    ' Indexes 0 to 9 give page 1 and indexes 10 to 19 give page 2.
                    IntSelectedPageNo = CInt(intFirstCounter / 10)

                    IntSelectedPageNo = IntSelectedPageNo + 1

                    PopulateRowPanel(Me, True)
                End If
                For Each objCtrl1 In arr
                    If Not objCtrl1 Is Nothing Then

                        If LCase(objCtrl1.GetType.Name) = LCase("UCSPVTextBox") Then


                            ControlProperties = ObjFaxRow.GetRefOfControl(CType(objCtrl1, UCSPVTextBox).Tag.ToString.Trim)

                            If Not ControlProperties Is Nothing Then

                                If Not ControlProperties.ObjCtrlRef Is Nothing Then
                                    If ControlProperties.ObjCtrlRef.ID = IntRefId Then

                                        Return ControlProperties.ObjCtrl

                                    End If
                                End If
                            End If
                        End If
                    End If
                Next

            Next

            Return objControl

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Finds the field control whose reference ID equals IntRefId across all rows, checking text
    ''' boxes, drop-downs and custom check boxes by their FaxDwpCode. Before returning, it switches
    ''' to the row's page and redraws when needed, and expands a collapsed panel. Returns Nothing
    ''' when no reference matches.
    ''' </summary>
    Public Function GetControl(ByVal IntRefId As Integer) As Object
        Try

            Dim objControl As Object

            Dim arr As ArrayList
            Dim ObjFaxRow As PanelFaxRow
            Dim ControlProperties As ControlProperties
            Dim objCtrl1 As System.Windows.Forms.UserControl

            For intFirstCounter As Integer = 0 To ObjFaxRowArr.Count - 1

                ObjFaxRow = CType(ObjHtFaxRow(ObjFaxRowArr(intFirstCounter)), PanelFaxRow)


                ' GetControlCollection refreshes each control's FaxDwpCode, which the lookups
                ' below depend on.
                arr = GetControlCollection(CInt(ObjFaxRowArr(intFirstCounter).ToString))
                For Each objCtrl1 In arr
                    If Not objCtrl1 Is Nothing Then

                        If LCase(objCtrl1.GetType.Name) = LCase("UCSPVTextBox") Then


                            ControlProperties = ObjFaxRow.GetRefOfControl(CType(objCtrl1, UCSPVTextBox).FaxDwpCode)

                            If Not ControlProperties Is Nothing Then

                                If Not ControlProperties.ObjCtrlRef Is Nothing Then
                                    If ControlProperties.ObjCtrlRef.ID = IntRefId Then
                                        If Not IntSelectedPageNo = ObjFaxRow.PageNo Then
                                            ' For text boxes, a row with page 0, such as a row
                                            ' created since UpdatePageNo last ran, is shown on the
                                            ' last page.
                                            IntSelectedPageNo = IIf(ObjFaxRow.PageNo = 0, GetMaxPageNo(), ObjFaxRow.PageNo)
                                            PopulateRowPanel(Me, True)
                                            AddRemovePageNoLabel()
                                        End If
                                        If BlnIsCollapse Then
                                            CollapseAll(False)
                                            BlnIsCollapse = False
                                        End If
                                        ' After a redraw, ObjCtrl points at the control
                                        ' PopulateRowPanel drew for this row.
                                        Return ControlProperties.ObjCtrl

                                    End If
                                End If
                            End If

                        ElseIf LCase(objCtrl1.GetType.Name) = LCase("UCSPVDropDown") Then

                            ControlProperties = ObjFaxRow.GetRefOfControl(CType(objCtrl1, UCSPVDropDown).FaxDwpCode)

                            If Not ControlProperties Is Nothing Then

                                If Not ControlProperties.ObjCtrlRef Is Nothing Then
                                    If ControlProperties.ObjCtrlRef.ID = IntRefId Then

                                        If Not IntSelectedPageNo = ObjFaxRow.PageNo Then
                                            IntSelectedPageNo = ObjFaxRow.PageNo
                                            PopulateRowPanel(Me, True)
                                            AddRemovePageNoLabel()
                                        End If
                                        If BlnIsCollapse Then
                                            CollapseAll(False)
                                            BlnIsCollapse = False
                                        End If

                                        Return ControlProperties.ObjCtrl

                                    End If
                                End If
                            End If

                        ElseIf LCase(objCtrl1.GetType.Name) = LCase("UCSPVCheckBox") Then

                            ControlProperties = ObjFaxRow.GetRefOfControl(CType(objCtrl1, UCSPVCheckBox).FaxDwpCode)

                            If Not ControlProperties Is Nothing Then

                                If Not ControlProperties.ObjCtrlRef Is Nothing Then
                                    If ControlProperties.ObjCtrlRef.ID = IntRefId Then

                                        If Not IntSelectedPageNo = ObjFaxRow.PageNo Then
                                            IntSelectedPageNo = ObjFaxRow.PageNo
                                            PopulateRowPanel(Me, True)
                                            AddRemovePageNoLabel()
                                        End If
                                        If BlnIsCollapse Then
                                            CollapseAll(False)
                                            BlnIsCollapse = False
                                        End If


                                        Return ControlProperties.ObjCtrl

                                    End If
                                End If
                            End If

                        End If
                    End If
                Next

            Next

            Return objControl

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    Private Function GetMaxPageNo()
        Try
            ' Counts pages of ten over all list entries, the 0 included, plus one for any
            ' remainder: 23 entries give 2 full pages and 3 left over, so 3, while 20 entries give
            ' 2.
            Dim MaxPageNo As Integer
            Dim RowCount As Integer
            For intfaxRowNumber As Integer = 0 To ObjFaxRowArr.Count - 1
                If (intfaxRowNumber + 1) Mod 10 = 0 Then
                    MaxPageNo = MaxPageNo + 1
                    RowCount = 0
                Else
                    RowCount = RowCount + 1
                End If
            Next
            If RowCount > 0 Then
                MaxPageNo = MaxPageNo + 1
            End If

            Return MaxPageNo
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Private Sub UpdatePageNo()
        Dim IntOtherFaxRowCount As Integer
        Dim IntPageNo As Integer
        Dim ObjFaxRow As PanelFaxRow
        Try
            ' Drops the first 0 for the moment so that page numbers are counted over real rows. It
            ' stamps PageNo 1 on list indexes 0 to 9, 2 on 10 to 19 and so on, then puts a 0 back
            ' at index 0. With a single entry nothing is removed before the insert. Example: 0, 5,
            ' 7 becomes 5, 7, both stamped page 1, then 0, 5, 7 again.
            IntPageNo = 0
            If Not ObjFaxRowArr Is Nothing Then
                If ObjFaxRowArr.Count > 1 Then
                    ObjFaxRowArr.Remove(0)
                End If
                For intFaxRowNumber As Integer = 0 To ObjFaxRowArr.Count - 1
                    If intFaxRowNumber Mod 10 = 0 Then
                        IntPageNo = IntPageNo + 1
                        IntOtherFaxRowCount = 0
                    Else
                        IntOtherFaxRowCount = IntOtherFaxRowCount + 1
                    End If
                    ObjFaxRow = CType(ObjHtFaxRow(ObjFaxRowArr(intFaxRowNumber)), PanelFaxRow)
                    If Not ObjFaxRow Is Nothing Then
                        ObjFaxRow.PageNo = IntPageNo
                    End If
                Next
                ObjFaxRowArr.Insert(0, 0)

            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Private Sub UnCheckOnCancel()
        Try
            ' Clears every box on the drawn rows, which fires ChkBx_CheckedChange for each box
            ' that changes and unmarks those rows. Rows on other pages keep their IsChecked, and
            ' errors are swallowed.
            IsFromChkBx = False
            For intCounterOne As Integer = 0 To Me.Controls(1).Controls(1).Controls.Count - 1
                For intCounterTwo As Integer = 0 To Me.Controls(1).Controls(1).Controls(intCounterOne).Controls.Count - 1

                    If LCase(Me.Controls(1).Controls(1).Controls(intCounterOne).Controls(intCounterTwo).GetType.Name) = LCase("CheckBox") Then
                        CType(Me.Controls(1).Controls(1).Controls(intCounterOne).Controls(intCounterTwo), CheckBox).Checked = False
                        BtnDelete.Enabled = False
                        BtnMoveTo.Enabled = False
                    End If


                Next

            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Ties together a field's template, its stored reference and the control showing it. Rows hold
    ''' lists of these, and PopulateRowPanel replaces ObjCtrl whenever it redraws.
    ''' </summary>
    <Serializable()> Public Class ControlProperties

        Public ObjTemplateField As RENVIVANTemplateField
        Public ObjCtrlRef As RENVIVANReference
        Public ObjCtrl As Control

    End Class

    ''' <summary>
    ''' One row of fields. ObjArrCtrlPrp lists its fields, and once GetFaxRowPanel has run, the two
    ''' idle lists are the same list objects as row 0's, so lookups by code go through the panel's
    ''' shared idle set.
    ''' </summary>
    Public Class PanelFaxRow

        ''' <summary>
        ''' Working slot used while adding a field or padding blanks; AddFieldToPanelFaxRow sets it
        ''' back to Nothing when done.
        ''' </summary>
        Dim ObjCtrlPrp As ControlProperties
        ''' <summary>
        ''' Set by BtnDelete_Click, and by PopulateRowPanel when no field has a live reference; a
        ''' row flagged this way is skipped when drawing.
        ''' </summary>
        Public Property IsDeleted() As Boolean
            Get
                Return _IsDeleted
            End Get
            Set(ByVal value As Boolean)
                _IsDeleted = value
            End Set
        End Property
        Public Property ObjArrCtrlPrp() As ArrayList
            Get
                Return _ObjArrCtrlPrp
            End Get
            Set(ByVal value As ArrayList)
                _ObjArrCtrlPrp = value
            End Set
        End Property
        Property ObjArrIdleCtrlPrp() As ArrayList
            Get
                Return _ObjArrIdleCtrlPrp
            End Get
            Set(ByVal value As ArrayList)
                _ObjArrIdleCtrlPrp = value
            End Set
        End Property
        Dim ObjCtrlPrpBlank As ControlProperties
        Property ObjArrIdleFaxDwpCode() As ArrayList
            Get
                Return _ObjArrIdleFaxDwpCode
            End Get
            Set(ByVal value As ArrayList)
                _ObjArrIdleFaxDwpCode = value
            End Set
        End Property
        ''' <summary>
        ''' Selection state kept on the row so it survives redraws; Delete and Move act on every row
        ''' that has it set.
        ''' </summary>
        Public Property IsChecked() As Boolean

            Get
                Return _IsChecked
            End Get
            Set(ByVal value As Boolean)
                _IsChecked = value
            End Set
        End Property
        Public Property FaxRowNumber() As Integer
            Get
                Return _FaxRowNumber
            End Get
            Set(ByVal value As Integer)
                _FaxRowNumber = value
            End Set
        End Property
        Public Property ParentName() As String
            Get
                Return _ParentName
            End Get
            Set(ByVal value As String)
                _ParentName = value
            End Set
        End Property
        Public Property MaxFaxRowNumber() As Integer
            Get
                Return _MaxFaxRowNumber
            End Get
            Set(ByVal value As Integer)
                _MaxFaxRowNumber = value
            End Set
        End Property
        Public Property ParentPanel() As UCSPVCollapsePanelNew
            Get
                Return _ParentPanel
            End Get
            Set(ByVal value As UCSPVCollapsePanelNew)
                _ParentPanel = value
            End Set
        End Property
        ''' <summary>
        ''' Page stamped by UpdatePageNo, or by AddDefualtRowInPanel for row 0; GetControl uses it
        ''' to switch pages.
        ''' </summary>
        Public Property PageNo() As Integer
            Get
                Return _PageNo
            End Get
            Set(ByVal value As Integer)
                _PageNo = value
            End Set
        End Property

        Private _IsDeleted As Boolean
        Private _ObjArrCtrlPrp As ArrayList 'Holds the Properites of its child control
        Private _ObjArrIdleCtrlPrp As ArrayList 'Holds the Properties of blank controls by default
        Private _ObjArrIdleFaxDwpCode As ArrayList 'This Array list holds only the fax Dwpcode of an idle control methods like getfaxdwp has get from faxdwpcode
        Private _IsChecked As Boolean
        Private _FaxRowNumber As Integer
        Private _ParentName As String 'holds the name of the parent panel. this propterty is set in populate collection sub
        Private _MaxFaxRowNumber As Integer
        Private _ParentPanel As UCSPVCollapsePanelNew
        Private _PageNo As Integer


        ''' <summary>
        ''' All three lists start empty; GetFaxRowPanel then replaces the idle pair with row 0's
        ''' lists.
        ''' </summary>
        Public Sub New()
            ObjArrCtrlPrp = New ArrayList
            ObjArrIdleCtrlPrp = New ArrayList
            ObjArrIdleFaxDwpCode = New ArrayList
        End Sub

        Public Sub AddFieldToPanelFaxRow(ByVal ObjTemplateField As RENVIVANTemplateField, ByVal ObjCtrlRef As RENVIVANReference, ByVal ObjCtrl As Control, ByVal IsIdle As Boolean)
            Try
                'Initilaizing  contol properties object
                ObjCtrlPrp = New ControlProperties
                ObjCtrlPrp.ObjCtrlRef = ObjCtrlRef
                ObjCtrlPrp.ObjTemplateField = ObjTemplateField
                ObjCtrlPrp.ObjCtrl = ObjCtrl
                'adding the control properties object into the control collection of faxrow
                ObjArrCtrlPrp.Add(ObjCtrlPrp)
                ' An idle field is also recorded in the idle lists; in row 0 these are the lists
                ' that every later row shares.
                If IsIdle Then
                    ObjArrIdleCtrlPrp.Add(ObjCtrlPrp)
                    ObjArrIdleFaxDwpCode.Add(ObjTemplateField.FaxDWPCode)
                End If
                ObjCtrlPrp = Nothing
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Pads the row with one entry for each idle field whose code it lacks, copying the idle
        ''' entry's reference, template and control. Example: with idle codes A, B and C, a row
        ''' holding only B ends with B, A, C.
        ''' </summary>
        Public Sub GenerateBlankFields()
            Try
                Dim BlnFound As Boolean = False
                Dim ObjControlProp As ControlProperties
                If Not Me.ObjArrIdleCtrlPrp Is Nothing AndAlso Not Me.ObjArrCtrlPrp Is Nothing Then
                    For intIdleRowCount As Integer = 0 To Me.ObjArrIdleCtrlPrp.Count - 1
                        ObjCtrlPrp = Nothing
                        ObjCtrlPrp = CType(Me.ObjArrIdleCtrlPrp.Item(intIdleRowCount), ControlProperties)
                        If Not Me.ObjArrIdleFaxDwpCode Is Nothing And Not ObjCtrlPrp Is Nothing Then
                            For intFaxRowCount As Integer = 0 To Me.ObjArrCtrlPrp.Count - 1
                                ObjControlProp = CType(Me.ObjArrCtrlPrp.Item(intFaxRowCount), ControlProperties)
                                If ObjControlProp.ObjTemplateField.FaxDWPCode = ObjCtrlPrp.ObjTemplateField.FaxDWPCode Then
                                    BlnFound = True
                                    Exit For
                                End If
                            Next
                            If Not BlnFound Then
                                ObjCtrlPrpBlank = New ControlProperties
                                ObjCtrlPrpBlank.ObjCtrlRef = ObjCtrlPrp.ObjCtrlRef
                                ObjCtrlPrpBlank.ObjTemplateField = ObjCtrlPrp.ObjTemplateField
                                ObjCtrlPrpBlank.ObjCtrl = ObjCtrlPrp.ObjCtrl
                                Me.ObjArrCtrlPrp.Add(ObjCtrlPrpBlank)
                            Else
                                ' The flag is reset after a match so the next idle field is tested
                                ' afresh.
                                BlnFound = False
                            End If
                        End If
                    Next
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        Public Function GetControlPrp() As ArrayList
            Try
                Return Me.ObjArrCtrlPrp
            Catch ex As Exception
                Throw ex
            End Try
        End Function
        Public Function GetFaxDwpExistInIdleRow(ByVal FaxDwpCode As String) As Boolean
            Try
                ' ArrayList.Contains compares with Equals, so codes must match exactly, case
                ' included.
                If Me.ObjArrIdleFaxDwpCode.Contains(FaxDwpCode) Then
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Function
        'Purpose : Added to get the control properties object 

        Public Function GetRefOfControl(ByVal FaxDwpCode As String) As ControlProperties
            Try
                ' Answers only for codes in the idle list. It then returns the first row field
                ' with that code, or Nothing when the row has none, because the loop falls through
                ' without a Return.
                If Me.GetFaxDwpExistInIdleRow(FaxDwpCode) Then
                    For Each objctrlrefprp As ControlProperties In ObjArrCtrlPrp
                        If objctrlrefprp.ObjTemplateField.FaxDWPCode = FaxDwpCode Then
                            Return objctrlrefprp
                        End If

                    Next
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Function
        'Purpose : Added to get control.
        Public Function GetControl(ByVal FaxDwpCode As String) As System.Windows.Forms.Control
            Try
                ' Returns the idle template control for a code, not the row's own control.
                If Me.GetFaxDwpExistInIdleRow(FaxDwpCode) Then
                    For Each objctrlrefprp As ControlProperties In ObjArrIdleCtrlPrp
                        If objctrlrefprp.ObjTemplateField.FaxDWPCode = FaxDwpCode Then
                            Return objctrlrefprp.ObjCtrl
                        End If

                    Next
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Function
        Public Function GetAllControl() As ArrayList
            Try
                Dim arr As New ArrayList
                For Each sss As ControlProperties In ObjArrIdleCtrlPrp
                    ' Each idle code maps back to its own idle control, so the list follows the
                    ' idle fields in order.
                    arr.Add(GetControl(sss.ObjTemplateField.FaxDWPCode))

                Next
                Return arr
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        Public Function GetTemplateField(ByVal FaxDwpcode As String) As RENVIVANTemplateField
            Try
                ' The template lookup also goes through the idle set; SetRowNumberToAllField uses
                ' it to give a moved field its template.
                If Me.GetFaxDwpExistInIdleRow(FaxDwpcode) Then
                    For Each sss As ControlProperties In Me.ObjArrIdleCtrlPrp
                        If sss.ObjTemplateField.FaxDWPCode = FaxDwpcode Then
                            Return sss.ObjTemplateField
                        End If
                    Next
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Function
    End Class

End Class
