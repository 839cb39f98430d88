' Shows a second view of the engagement's source document pages and keeps it in step with the main
' screen held in CommonCode.objRENVIVAN. Load builds a toolbar strip and a form-type strip in the
' top pane of SplitContainer1, then hosts a fresh UCSPVSourceDoc in the bottom pane and syncs its
' page and zoom from the main screen. Toolbar labels carry a command key in Tag. Label_Click first
' makes this window's control the shared objSD, so the main screen's paging, rotation and delete
' calls act on this view. Typed page and zoom values are checked by IsProperPage and IsProperZoom
' and applied to the local control directly. setDocTypeAndFormTypeCombo, FillCmbFormType and
' UpdateMyNavigateCounter rebuild the form list and page count from the engagement arrays when the
' caller asks.
Imports System.Resources
Imports PVPLibrary

''' <summary>
''' Secondary viewer that hosts its own UCSPVSourceDoc and works through CommonCode.objRENVIVAN for
''' paging, rotation, zoom and page-data deletion. Load and the toolbar builders use
''' CommonCode.objRENVIVAN, its objEngagement and its objIV without checks, so all three must be set
''' before the form is shown. Page numbers are 1-based, and index 0 of the engagement arrays is
''' never read as a page.
''' </summary>
Public Class SourceDocImageViewerForVW
    ''' <summary>
    ''' Lower pane of SplitContainer1 that holds objSD. Load creates it, so it is Nothing until
    ''' then.
    ''' </summary>
    Private panelSD As Panel
    Private objTBSDPanel, objTBSDDocPanel As Panel
    ''' <summary>
    ''' X position where the next toolbar control goes. Each Add* helper for the toolbar places its
    ''' control here and then moves it right by the control's width plus 1.
    ''' </summary>
    Private intLeft As Integer = 150
    ''' <summary>
    ''' Enabled state passed to the rotate, delete and close buttons. It is never changed here, so
    ''' those buttons always start enabled.
    ''' </summary>
    Private blnEnable As Boolean = True

    ''' <summary>
    ''' Zoom percent last applied to the view. The +/- buttons step it, and SetZoom compares it with
    ''' intCurrZoom to decide whether to zoom again.
    ''' </summary>
    Public intZoom As Integer = 100
    ''' <summary>
    ''' Last zoom percent accepted by IsProperZoom. It can differ from intZoom until SetZoom copies
    ''' it across.
    ''' </summary>
    Private intCurrZoom As Integer = 100
    ''' <summary>
    ''' Instance that AddZoomTextBox places as the "Zoom" box. AddTextBox and SetPageNo use locals
    ''' with the same name, so this field is only ever the zoom box.
    ''' </summary>
    Private objTextBox As New TextBox()
    ''' <summary>
    ''' Count of pages that are neither deleted nor permanently deleted. IsProperPage uses it as the
    ''' upper bound for typed page numbers.
    ''' </summary>
    Private m_totalpages As Integer = 0
    Public objSD As UCSPVSourceDoc   'Source Document User Contrl on child Form
    ''' <summary>
    ''' Set only at the end of a successful Load. Resize reads it so the main screen is told about
    ''' sizes only once the view exists.
    ''' </summary>
    Private IsLoaded As Boolean = False
    Private dvDocType, dvFormType, dvForms As DataView

    Private dtDocType, dtFormType, dtForms As DataTable
    Private drDocType, drFormType, drForms As DataRow
    Dim MyIntTemplateId As Integer = 0
    Dim MyIntDocType As Integer = 0
    Public objLabelMain As New Label
    Private lblFormType As Label
    Private cmbFormType As ComboBox
    ''' <summary>
    ''' Filled by setDocTypeAndFormTypeCombo from the current page: the page's template ID and that
    ''' template's slot in arrSPVOCRTemplate.
    ''' </summary>
    Private MyTempID, MyTemplateIndex As Integer
    Private MyOCRTemplate As SPVOCRTemplate
    Private MyOCRTypeVariation As RENVIVANTypeVariation
    Private MyobjPage As RENVIVANPage
    Private StrTemplatetype As String
    ''' <summary>
    ''' Backing value for CurrentDisplayPageIndex. It is 1-based, and 0 or less means no page for
    ''' setDocTypeAndFormTypeCombo.
    ''' </summary>
    Private intCurPageIndex As Integer

    ''' <summary>
    ''' The index is stored only as CurrentDisplayPageIndex. Load navigates to
    ''' CommonCode.objRENVIVAN.SelectedPageIndex instead.
    ''' </summary>
    Public Sub New(ByVal intShowPageIndex As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        intCurPageIndex = intShowPageIndex
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Read by SetPageNo, TextBox_Validating, setDocTypeAndFormTypeCombo and FillCmbFormType.
    ''' Setting it moves no page in objSD; only the CurrPage key path sets it alongside a GoToPage.
    ''' </summary>
    Public Property CurrentDisplayPageIndex() As Integer
        Get
            Return intCurPageIndex
        End Get
        Set(ByVal value As Integer)
            intCurPageIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Whenever this form gains focus, the shared objRENVIVAN.objSD is pointed at this window's control.
    ''' Label_Click does the same through ActivateMeSD before each command.
    ''' </summary>
    Private Sub SourceDocImageViewerForVW_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' Make current source doc available to splitview
            If Not CommonCode.objRENVIVAN Is Nothing Then
                ' The guard lets Activated fire safely before the main screen exists. Disposed and
                ' ActivateMeSD have no such check.
                CommonCode.objRENVIVAN.objSD = Me.objSD
            End If
        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex, True, 0)
        End Try
    End Sub

    ''' <summary>
    ''' Unregisters this window's control from the main screen's list. Any failure here, including
    ''' objRENVIVAN being Nothing, is only logged, so disposal never throws from this handler.
    ''' </summary>
    Private Sub SourceDocImageViewerForVW_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Try
            CommonCode.objRENVIVAN.SourceDocChildren.Remove(Me.objSD)
        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex, True, 0)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the whole UI in a fixed order. The toolbar and document panels must exist before
    ''' their properties are set and before they are added to Panel1. objSD must exist before
    ''' GoToPage and Zoom are called. Any exception is logged and the rest of the layout is skipped,
    ''' which leaves IsLoaded False.
    ''' </summary>
    Private Sub SourceDocImageViewerForVW_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' CreateToolbarPanel creates objTBSDPanel when it is Nothing, so it has to run before
            ' the property assignments below.
            CreateToolbarPanel()
            objTBSDPanel.Left = 0
            objTBSDPanel.Top = 0
            objTBSDPanel.Height = 30
            objTBSDPanel.BackColor = System.Drawing.Color.FromName("Control")
            objTBSDPanel.BorderStyle = BorderStyle.FixedSingle
            objTBSDPanel.Dock = DockStyle.Top

            ' This reads CommonCode.objRENVIVAN.objIV.cmbFormType, so objIV must already exist.
            CreateDocumentPanel()

            objTBSDDocPanel.Left = 0
            ' Top is set to 30 here, but both strips are then added to Panel1 with Dock Top on
            ' only the toolbar, so the document strip sits below the 30-pixel toolbar.
            objTBSDDocPanel.Top = objTBSDPanel.Height
            objTBSDDocPanel.Height = 30
            objTBSDDocPanel.Width = Me.Width
            objTBSDDocPanel.BackColor = System.Drawing.Color.FromName("Control")
            objTBSDDocPanel.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top

            SplitContainer1.Panel1.Controls.Add(objTBSDPanel)
            SplitContainer1.Panel1.Controls.Add(objTBSDDocPanel)
            ' With both strips at 30 pixels the splitter is fixed at 60, so the lower pane gets
            ' the rest of the form. Resize reapplies the same sum.
            SplitContainer1.SplitterDistance = objTBSDPanel.Height + objTBSDDocPanel.Height
            SplitContainer1.IsSplitterFixed = True

            panelSD = New Panel
            panelSD.Size = New System.Drawing.Size(651, 499)
            panelSD.Left = 0
            panelSD.Top = objTBSDPanel.Height
            panelSD.Width = Me.Width
            panelSD.Height = Me.Height - objTBSDPanel.Height
            panelSD.Dock = DockStyle.Fill

            ' Each window gets its own document control. Activated and ActivateMeSD later hand it
            ' to the main screen as objSD.
            objSD = New UCSPVSourceDoc(False)
            objSD.Location = New Point(0, 0)
            objSD.Dock = DockStyle.Fill
            objSD.Size = New System.Drawing.Size(651, 499)
            objSD.Width = 1200
            objSD.Height = 1100
            panelSD.Controls.Add(objSD)

            SplitContainer1.Panel2.Controls.Add(panelSD)


            SplitContainer1.Dock = DockStyle.Fill

            ' Opens the main screen's selected page, not the index given to the constructor.
            objSD.GoToPage(CommonCode.objRENVIVAN.SelectedPageIndex, False, False, False)
            objSD.Zoom(CommonCode.objRENVIVAN.CurrentZoomPercent)
            ' Both zoom fields are overwritten with the main screen's zoom. Any engagement zoom
            ' set by AddZoomControl is replaced here, but the zoom box text it wrote is not.
            intCurrZoom = CommonCode.objRENVIVAN.CurrentZoomPercent
            intZoom = CommonCode.objRENVIVAN.CurrentZoomPercent
            Me.AutoScroll = True
            ' Making the main screen the owner keeps this window tied to it.
            Me.Owner = CommonCode.objRENVIVAN
            ' Only reached when every step above succeeds.
            IsLoaded = True

        Catch ex As Exception

            CommonCode.WriteErrorInFile(ex, True, 0)

        End Try
    End Sub
    Private Sub CreateToolbarPanel()
        If objTBSDPanel Is Nothing Then
            objTBSDPanel = New Panel
        End If
        ' Restarts the layout cursor, so the toolbar always begins 10 pixels from the left even if
        ' the field held another value.
        intLeft = 10
        AddNavigationControl()
        AddSeperator(10, True)
        AddZoomControl()
        AddSeperator(10, True)

        ' Left-to-right order on the toolbar: navigation, zoom, the three rotations, delete, then
        ' close, each group split by a separator image.
        AddButton("Rotate270", "", "rot270.gif", "Rotate to 270", 24, 24, blnEnable)
        AddButton("Rotate90", "", "rot90.gif", "Rotate to 90", 24, 24, blnEnable)
        AddButton("Rotate180", "", "rot180.gif", "Rotate to 180", 24, 24, blnEnable)
        AddSeperator(10, True)
        AddButton("Delete", "", "del1.gif", "Delete Page Data", 24, 24, blnEnable)
        AddSeperator(10, True)
        AddButton("Close", "Close", "", "Close", 50, 24, blnEnable)
    End Sub

    ''' <summary>
    ''' Both calls need CommonCode.objRENVIVAN.objEngagement. MyIntDocType is 0 on first load
    ''' because nothing has set it yet, so FillCmbDocType runs then.
    ''' </summary>
    Private Sub CreateDocumentPanel()
        If objTBSDDocPanel Is Nothing Then
            objTBSDDocPanel = New Panel
        End If
        AddDocTypeformTypeCombo()

        ' setDocTypeAndFormTypeCombo is the only place that changes MyIntDocType. If it has set a
        ' nonzero type, a later call skips rebuilding the document type table.
        If MyIntDocType = 0 Then
            FillCmbDocType()
        End If

    End Sub
    ''' <summary>
    ''' Setting this changes the range IsProperPage accepts but does not rewrite the " of N" label.
    ''' UpdateMyNavigateCounter does both.
    ''' </summary>
    Public Property totalpages() As Integer
        Get
            Return m_totalpages
        End Get
        Set(ByVal Value As Integer)
            m_totalpages = Value
        End Set
    End Property
    ''' <summary>
    ''' Builds a clickable label that serves as a toolbar button, and strTag is the command key
    ''' Label_Click dispatches on. Images come from embedded resources named "WELLETIX." plus the
    ''' file name. A missing resource makes the Bitmap constructor throw, which aborts Load.
    ''' </summary>
    Private Sub AddButton(ByVal strTag As String, Optional ByVal strText As String = "", Optional ByVal strImageName As String = "", _
                          Optional ByVal strToolTip As String = "", Optional ByVal intButtonWidth As Integer = 24, _
                          Optional ByVal intButtonHeight As Integer = 24, Optional ByVal blnEnable As Boolean = True, _
                          Optional ByVal blnVisible As Boolean = True)
        ' Assigns the field rather than a local, so after CreateToolbarPanel the public
        ' objLabelMain refers to the last button built, "Close".
        objLabelMain = New Label
        objLabelMain.Location = New Point(intLeft, 2)
        objLabelMain.Width = intButtonWidth
        objLabelMain.Height = intButtonHeight
        ' Label_Click switches on this tag, and GetObject looks controls up by it.
        objLabelMain.Tag = strTag
        objLabelMain.Text = strText
        If strImageName <> "" Then
            objLabelMain.Image = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("WELLETIX." & strImageName))
        End If
        objLabelMain.TextAlign = ContentAlignment.MiddleCenter

        objLabelMain.Enabled = blnEnable
        ToolTip1.SetToolTip(objLabelMain, strToolTip)
        AddHandler objLabelMain.Click, AddressOf Label_Click
        AddHandler objLabelMain.MouseEnter, AddressOf Label_MouseEnter
        AddHandler objLabelMain.MouseLeave, AddressOf Label_MouseLeave
        ' Painting is delegated to the shared CommonCode handler. MouseEnter and MouseLeave only
        ' invalidate, which makes that handler run again.
        AddHandler objLabelMain.Paint, AddressOf CommonCode.ToolbarLabel_Paint
        objTBSDPanel.Controls.Add(objLabelMain)
        objLabelMain.Visible = blnVisible
        ' Example: a 24-wide button placed at 10 moves the cursor to 35 for the next control.
        intLeft += (objLabelMain.Width + 1)
    End Sub
    Private Sub AddLabel(ByVal strText As String, Optional ByVal strTag As String = "")
        ' A local label, so the public objLabelMain field is untouched. The "Page : " label gets
        ' an empty tag, and the page-count label gets "NoOfPage" so UpdateMyNavigateCounter can
        ' find it.
        Dim objLabelMain As New Label
        objLabelMain.Location = New Point(intLeft, 6)
        objLabelMain.Height = 10
        objLabelMain.AutoSize = True
        objLabelMain.Tag = strTag
        objLabelMain.Text = strText
        objTBSDPanel.Controls.Add(objLabelMain)
        intLeft += (objLabelMain.Width + 1)
    End Sub
    Private Sub AddTextBox(ByVal strTag As String, Optional ByVal intWidth As Integer = 30, Optional ByVal strText As String = "", _
                           Optional ByVal blnEnable As Boolean = True, Optional ByVal intMaxLength As Integer = 4)
        ' A local box placed in the panel. SetPageNo and UpdateMyNavigateCounter later find it
        ' through its tag, never through the objTextBox field.
        Dim objTextBox As New TextBox
        objTextBox.Location = New Point(intLeft, 5)
        objTextBox.Height = 10
        objTextBox.Width = intWidth
        objTextBox.Tag = strTag
        objTextBox.Text = strText
        objTextBox.BorderStyle = BorderStyle.FixedSingle
        objTextBox.TextAlign = HorizontalAlignment.Right
        objTextBox.Enabled = blnEnable
        ' A 4-character limit keeps typed page numbers to at most four digits. The zoom box uses
        ' the same limit, which fits values such as "400%".
        objTextBox.MaxLength = intMaxLength
        AddHandler objTextBox.KeyPress, AddressOf TextBox_KeyPress
        AddHandler objTextBox.Validating, AddressOf TextBox_Validating
        objTBSDPanel.Controls.Add(objTextBox)
        intLeft += (objTextBox.Width + 1)
    End Sub
    Private Sub AddSeperator(ByVal intWidth As Integer, Optional ByVal blnShowImage As Boolean = False, Optional ByVal intButtonHeight As Integer = 24)
        Dim objLabelSeperater As New Label
        objLabelSeperater.Location = New Point(intLeft, 2)
        objLabelSeperater.Width = intWidth
        objLabelSeperater.Height = intButtonHeight
        ' The "Sep" tag keeps separators out of Label_Click, since no handlers are attached to
        ' them, and out of the GetObject lookups this form uses.
        objLabelSeperater.Tag = "Sep"
        If blnShowImage = True Then
            ' Every call here passes True, so the embedded separator image must exist or the
            ' Bitmap constructor throws and Load stops.
            objLabelSeperater.Image = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("WELLETIX.sepbar.gif"))
        End If
        objLabelSeperater.TextAlign = ContentAlignment.MiddleCenter
        objTBSDPanel.Controls.Add(objLabelSeperater)
        intLeft += (objLabelSeperater.Width + 1)
    End Sub
    Private Sub AddZoomControl()
        ' The zoom group is Reduce, the zoom box, then Increase. These are enabled with a literal
        ' True rather than blnEnable.
        AddButton("Reduce", "", "redu.gif", "Decrease", 24, 24, True)
        Try
            ' Only SPVerification engagements with a positive ZoomPercentage start the box at that
            ' zoom. Every other case, including any exception in these checks, shows "100%".
            If CommonCode.objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.SPVerification Then
                If Not CommonCode.objRENVIVAN.objEngagement Is Nothing AndAlso CommonCode.objRENVIVAN.objEngagement.ZoomPercentage > 0 Then
                    ' Both zoom fields take the engagement value, for example 150, so the box
                    ' reads "150%" and the first +/- step goes from 150.
                    intCurrZoom = CommonCode.objRENVIVAN.objEngagement.ZoomPercentage
                    intZoom = intCurrZoom
                    AddZoomTextBox("Zoom", 30, CStr(intCurrZoom) & "%", True)
                Else
                    AddZoomTextBox("Zoom", 30, "100%", True)
                End If
            Else
                AddZoomTextBox("Zoom", 30, "100%", True)
            End If
        Catch ex As Exception
            AddZoomTextBox("Zoom", 30, "100%", True)
        End Try
        AddButton("Increase", "", "inc.gif", "Increase", 24, 24, True)
    End Sub
    ''' <summary>
    ''' Besides building the page controls, this recounts CommonCode.objRENVIVAN.IntPermanentDelete from
    ''' zero on the main screen. Pages marked IsDeleted but not permanently deleted add to neither
    ''' count.
    ''' </summary>
    Private Sub AddNavigationControl()
        AddButton("FirstPage", "", "firstpg.gif", "First Page")
        AddButton("PrevPage", "", "prevpg.gif", "Previous Page")
        AddLabel("Page : ")
        AddTextBox("CurrPage", 30, "1")
        ' The main screen's permanent-delete counter restarts from zero each time a toolbar is
        ' built. Opening a second viewer recounts it rather than adding to it.
        CommonCode.objRENVIVAN.IntPermanentDelete = 0
        Dim intPageIndex As Integer
        ' Starts at 1 because index 0 of the page array is not a page.
        For intPageIndex = 1 To UBound(CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage)
            If Not CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(intPageIndex).IsDeleted = "Y" And Not CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(intPageIndex).IsPermanentlyDeleted = "Y" Then
                ' m_totalpages is not reset here, so the count is correct only when it starts at
                ' its initial 0.
                m_totalpages += 1
            ElseIf CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(intPageIndex).IsPermanentlyDeleted = "Y" Then
                CommonCode.objRENVIVAN.IntPermanentDelete = CommonCode.objRENVIVAN.IntPermanentDelete + 1
            End If
        Next

        ' The count is fixed into the label text at build time. UpdateMyNavigateCounter rewrites
        ' it later by finding the "NoOfPage" tag.
        AddLabel(" of " & m_totalpages, "NoOfPage")
        AddButton("NextPage", "", "nextpg.gif", "Next Page")
        AddButton("LastPage", "", "lastpg.gif", "Last Page")
    End Sub
    ''' <summary>
    ''' Returns True without checking anything when there is no page array, when it has only index
    ''' 0, or when strPage is Nothing. Otherwise an empty string or a value outside 1..m_totalpages
    ''' gives False. Example: with 5 pages, "3" passes and "6" fails.
    ''' </summary>
    Private Function IsProperPage(ByVal strPage As String) As Boolean
        If Not CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage Is Nothing Then
            If UBound(CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage) > 0 And Not strPage Is Nothing Then
                If Len(strPage) <= 0 Then
                    Return False
                End If
                If CInt(strPage) < 1 Or CInt(strPage) > m_totalpages Then
                    Return False
                End If
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Accepts an optional trailing "%" and a number from 10 to 400. On success it stores the
    ''' number in intCurrZoom as a side effect, so callers can read it afterwards.
    ''' </summary>
    Private Function IsProperZoom(ByVal strZoom As String) As Boolean
        If Len(strZoom) <= 0 Then
            Return False
        End If
        ' Example: "150%" is trimmed to "150", which is numeric and in range, so intCurrZoom
        ' becomes 150. "5%" becomes "5", which fails the range check and leaves intCurrZoom
        ' unchanged.
        If Mid(strZoom, Len(strZoom), 1) = "%" Then
            strZoom = Mid(strZoom, 1, Len(strZoom) - 1)
        End If

        If Not IsNumeric(strZoom) Then
            Return False
        End If

        If CInt(strZoom) < 10 Or CInt(strZoom) > 400 Then
            Return False
        End If
        intCurrZoom = CInt(strZoom)
        Return True
    End Function

    ''' <summary>
    ''' Shows CurrentDisplayPageIndex rather than the text that was typed, so input such as "03" is
    ''' redisplayed as "3". Nothing happens when the CurrPage box is not found.
    ''' </summary>
    Public Sub SetPageNo()
        Dim objTextBox As TextBox = GetObject("CurrPage")
        If Not objTextBox Is Nothing Then
            objTextBox.Text = CurrentDisplayPageIndex.ToString
        End If
    End Sub

    ''' <summary>
    ''' Rewrites the box in the normalized "N%" form. Unlike the +/- buttons, which go through
    ''' CommonCode.objRENVIVAN.ResetZoom, this zooms this window's control directly.
    ''' </summary>
    Private Sub SetZoom(ByRef objTextBox As TextBox)
        ' Example: typing "150" and pressing the commit key shows "150%". objSD zooms only when
        ' 150 differs from the zoom already applied.
        objTextBox.Text = intCurrZoom.ToString & "%"
        If Not intCurrZoom = intZoom Then
            intZoom = intCurrZoom
            objSD.Zoom(intZoom)
        End If
    End Sub

    ''' <summary>
    ''' Scans only the toolbar panel and returns the first control whose Tag equals strTag, or
    ''' Nothing when none matches. The tag is read late-bound, so any control type works.
    ''' </summary>
    Private Function GetObject(ByVal strTag As String) As Object
        Dim objControls As Object
        For Each objControls In objTBSDPanel.Controls
            If objControls.tag = strTag Then
                Return objControls
            End If
        Next
        Return Nothing
    End Function


    ''' <summary>
    ''' Unlike AddTextBox, this reuses the objTextBox field, so calling it a second time would move
    ''' the same box and attach its handlers again.
    ''' </summary>
    Private Sub AddZoomTextBox(ByVal strTag As String, Optional ByVal intWidth As Integer = 30, Optional ByVal strText As String = "", _
                           Optional ByVal blnEnable As Boolean = True, Optional ByVal intMaxLength As Integer = 4)
        objTextBox.Location = New Point(intLeft, 5)
        objTextBox.Height = 10
        objTextBox.Width = intWidth
        objTextBox.Tag = strTag
        objTextBox.Text = strText
        objTextBox.BorderStyle = BorderStyle.FixedSingle
        objTextBox.TextAlign = HorizontalAlignment.Right
        objTextBox.Enabled = blnEnable
        objTextBox.MaxLength = intMaxLength
        AddHandler objTextBox.KeyPress, AddressOf TextBox_KeyPress
        AddHandler objTextBox.Validating, AddressOf TextBox_Validating
        objTBSDPanel.Controls.Add(objTextBox)
        intLeft += (objTextBox.Width + 1)
    End Sub
    Private Sub AddDocTypeformTypeCombo()
        ' Local cursor that shadows the intLeft field, so laying out the document strip does not
        ' move the toolbar's next position.
        Dim intLeft As Integer = 10
        Dim intTop As Integer = 6

        lblFormType = New Label
        lblFormType.Text = "Form Type"
        lblFormType.Location = New Point(intLeft, intTop + 2)
        lblFormType.Size = New Size(63, 21)
        intLeft += lblFormType.Width

        cmbFormType = New ComboBox
        cmbFormType.Location = New Point(intLeft, intTop)
        cmbFormType.Width = 319
        ' The combo is disabled, so the user can only view the form type. Selection is changed
        ' only by code in setDocTypeAndFormTypeCombo and FillCmbFormType.
        cmbFormType.Enabled = False
        intLeft = intLeft + cmbFormType.Width + 5

        objTBSDDocPanel.Controls.Add(lblFormType)
        objTBSDDocPanel.Controls.Add(cmbFormType)
        ' Copies the main screen's form-type text as the initial display. This needs
        ' CommonCode.objRENVIVAN.objIV to be set when Load runs.
        cmbFormType.Text = CommonCode.objRENVIVAN.objIV.cmbFormType.Text
    End Sub

    ''' <summary>
    ''' Selects the form type for CurrentDisplayPageIndex. The page's TemplateID gives the OCR
    ''' template, the template's DocumentTypeID sets MyIntDocType, FillCmbFormType lists the forms
    ''' for that type, and one row is then chosen according to ServiceTypeID and the main screen's
    ''' type variation.
    ''' </summary>
    Public Sub setDocTypeAndFormTypeCombo()
        Dim FormTypeIndex As Integer
        Dim FormTypeID As Integer
        StrTemplatetype = ""
        MyIntDocType = 0
        MyIntTemplateId = 0
        ' When the index is 0 or less, MyOCRTemplate is not reloaded and keeps whatever the
        ' previous call left in it.
        If CurrentDisplayPageIndex > 0 Then
            MyobjPage = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CurrentDisplayPageIndex)
            MyTempID = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CurrentDisplayPageIndex).TemplateID
            MyTemplateIndex = CommonCode.objRENVIVAN.objEngagement.GetSPVOCRTemplateIndex(MyTempID)
            MyOCRTemplate = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(MyTemplateIndex)
            If Not MyOCRTemplate Is Nothing Then
                MyIntDocType = MyOCRTemplate.DocumentTypeID
            End If
        End If
        If Not MyOCRTemplate Is Nothing Then

            'this approach is use to set the 
            '  different selected Index value  in Document type Combo
            'following done because of different sequence of docs in different combos
            Documenttype()
            FillCmbFormType()
            ' For service type 15 the template is looked up again from the page's TemplateID and
            ' selected by its ID. For other types the template's DisplayName is kept.
            If CommonCode.objRENVIVAN.objEngagement.ServiceTypeID = 15 Then
                FormTypeIndex = CommonCode.objRENVIVAN.objEngagement.GetSPVOCRTemplateIndex(CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CurrentDisplayPageIndex).TemplateID)
                StrTemplatetype = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(FormTypeIndex).DisplayName
                FormTypeID = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(FormTypeIndex).ID
            Else
                StrTemplatetype = MyOCRTemplate.DisplayName
            End If

            ' Clears any earlier selection before one of the branches below picks a row in the
            ' freshly bound list.
            cmbFormType.SelectedIndex = -1
            If CommonCode.objRENVIVAN.objEngagement.ServiceTypeID = 15 Then
                cmbFormType.SelectedValue = FormTypeID
            Else
                ' When the main screen has a selected type variation, the row is chosen by the
                ' page's OCRTemplateVariationID through the TypeVariationID column. Otherwise it
                ' is chosen by the template ID through ValueMember.
                If Not CommonCode.objRENVIVAN.SelectedOCRTypeVariation Is Nothing Then
                    MyOCRTypeVariation = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANTypeVariation(CommonCode.objRENVIVAN.objEngagement.GetRENVIVANTypeVariationIndex(MyobjPage.OCRTemplateVariationID))
                    cmbFormType.SelectedIndex = GetFormTypeIndex(MyOCRTypeVariation.ID)
                Else
                    cmbFormType.SelectedValue = MyOCRTemplate.ID
                End If
            End If
        Else
            ' A page with no OCR template but with an engagement form is treated as document type
            ' 4. FillCmbFormType then lists arrRENVIVANFormType and selects the type that owns that
            ' form.
            If CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CurrentDisplayPageIndex).EngagementFormID > 0 Then
                MyIntDocType = 4
            End If
            Documenttype()  ' fill the document type commbo
            FillCmbFormType() ' fill the form type combo ponding to a particular document
        End If
        If CommonCode.objRENVIVAN.objEngagement.ServiceTypeID = 15 Then
        End If

    End Sub

    ''' <summary>
    ''' Builds the document type table with a 0 placeholder first. The Value column is Int16, so a
    ''' document type ID outside -32768..32767 would make the assignment throw. Index 0 of
    ''' arrRENVIVANDocumentType is skipped.
    ''' </summary>
    Private Sub FillCmbDocType()
        ' The table is kept in dvDocType. Row 0 is a 0 placeholder, so real document types follow
        ' it.
        dtDocType = New DataTable("Data")
        'Add a column to the table 
        Dim dcColVal As DataColumn = New DataColumn("Value")
        dcColVal.DataType = Type.GetType("System.Int16")
        dtDocType.Columns.Add(dcColVal)
        'Second Column
        dcColVal = New DataColumn("Display")
        dcColVal.DataType = Type.GetType("System.String")
        dtDocType.Columns.Add(dcColVal)

        drDocType = dtDocType.NewRow()
        drDocType("Value") = 0
        drDocType("Display") = "--Select Document Type--"
        dtDocType.Rows.Add(drDocType)

        ' For service type 15 only the document type at index 2 of the array is listed. Every
        ' other service type walks the whole array.
        If CommonCode.objRENVIVAN.objEngagement.ServiceTypeID = 15 Then
            drDocType = dtDocType.NewRow()
            drDocType("Value") = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANDocumentType(2).ID
            drDocType("Display") = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANDocumentType(2).Name
            dtDocType.Rows.Add(drDocType)
        Else
            For index As Integer = 1 To CommonCode.objRENVIVAN.objEngagement.arrRENVIVANDocumentType.Length - 1

                ' A document type with ID 5 is listed only when the engagement's tax software is
                ' TaxWiseCS.
                If CommonCode.objRENVIVAN.objEngagement.arrRENVIVANDocumentType(index).ID = 5 Then

                    If CommonCode.objRENVIVAN.objEngagement.TaxSoftware = Engagement.TaxSoftwareEnum.TaxWiseCS Then
                        drDocType = dtDocType.NewRow()
                        drDocType("Value") = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANDocumentType(index).ID
                        drDocType("Display") = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANDocumentType(index).Name
                        dtDocType.Rows.Add(drDocType)
                    End If
                Else
                    drDocType = dtDocType.NewRow()
                    drDocType("Value") = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANDocumentType(index).ID
                    drDocType("Display") = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANDocumentType(index).Name
                    dtDocType.Rows.Add(drDocType)
                    ' For Type1041 returns the row for index 3 is added and then removed, so that
                    ' type never appears. The two assignments before Remove have no lasting
                    ' effect.
                    If index = 3 And CommonCode.objRENVIVAN.objEngagement.ReturnType = Engagement.ReturnTypeEnum.Type1041 Then
                        drDocType("Value") = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANDocumentType(3).ID
                        drDocType("Display") = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANDocumentType(3).Name
                        dtDocType.Rows.Remove(drDocType)
                    End If
                End If
            Next
        End If

        dvDocType = dtDocType.DefaultView
    End Sub

    ''' <summary>
    ''' Rebuilds and rebinds the form-type list for MyIntDocType. The result is a placeholder at
    ''' index 0, then rows sorted by display name, with Value used as ValueMember and
    ''' TypeVariationID kept for GetFormTypeIndex.
    ''' </summary>
    Private Sub FillCmbFormType()
        drFormType = Nothing
        dtFormType = Nothing
        ' Unbinding first lets the new view be attached below without the combo holding the old
        ' table.
        cmbFormType.DataSource = Nothing

        dtFormType = New DataTable("Data")
        'Add a column to the table

        Dim dvCol As DataColumn = New DataColumn("Value")
        dvCol.DataType = System.Type.GetType("System.Int32")
        dtFormType.Columns.Add(dvCol)
        'Second Column
        dvCol = New DataColumn("Display")
        dvCol.DataType = System.Type.GetType("System.String")
        dtFormType.Columns.Add(dvCol)
        'Third Column
        dvCol = New DataColumn("TypeVariationID")
        dvCol.DataType = System.Type.GetType("System.Int32")
        dtFormType.Columns.Add(dvCol)

        Dim FormFound As Boolean
        Dim dtblFormType As DataTable

        ' Case 4 is tested before Case Is > 0, so document type 4 lists arrRENVIVANFormType and never
        ' the OCR templates. A type of 0 or less leaves only the placeholder.
        Select Case MyIntDocType
            Case 4

                For index As Integer = 1 To CommonCode.objRENVIVAN.objEngagement.arrRENVIVANFormType.Length - 1
                    drFormType = dtFormType.NewRow()
                    drFormType("Value") = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANFormType(index).ID
                    drFormType("Display") = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANFormType(index).Name
                    dtFormType.Rows.Add(drFormType)
                Next
            Case Is > 0

                'Fill form type combo according to selected document names
                For index As Integer = 1 To CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate.Length - 1
                    ' Only templates of the current document type are listed, and any template
                    ' whose own ServiceTypeID is 15 is left out.
                    If MyIntDocType = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(index).DocumentTypeID _
                    AndAlso Not CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(index).ServiceTypeID = 15 Then

                        Select Case MyIntDocType
                            Case 2
                                FormFound = False
                                ' A type-variation template adds one row per matching variation,
                                ' showing the variation's BrokerName. If no variation matches, it
                                ' falls back to a single row for the template itself.
                                If CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(index).IsTypeVariation Then
                                    For intTypeVar As Integer = 1 To CommonCode.objRENVIVAN.objEngagement.arrRENVIVANTypeVariation.Length - 1
                                        If CommonCode.objRENVIVAN.objEngagement.arrRENVIVANTypeVariation(intTypeVar).OCRTemplateID = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(index).ID Then
                                            drFormType = dtFormType.NewRow()
                                            drFormType("Value") = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(index).ID
                                            drFormType("Display") = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANTypeVariation(intTypeVar).BrokerName
                                            drFormType("TypeVariationID") = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANTypeVariation(intTypeVar).ID
                                            dtFormType.Rows.Add(drFormType)
                                            FormFound = True
                                        End If
                                    Next
                                    If Not FormFound Then
                                        'below lines are added for DTS consideration as per update given as template no. 150
                                        If DoNotIncludeTheseForms(CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(index).DisplayName) Then
                                            drFormType = dtFormType.NewRow()
                                            drFormType("Value") = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(index).ID
                                            drFormType("Display") = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(index).DisplayName
                                            drFormType("TypeVariationID") = 0
                                            dtFormType.Rows.Add(drFormType)
                                        End If


                                    End If
                                ElseIf DoNotIncludeTheseForms(CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(index).DisplayName) Then
                                    drFormType = dtFormType.NewRow()
                                    drFormType("Value") = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(index).ID
                                    drFormType("Display") = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(index).DisplayName
                                    drFormType("TypeVariationID") = 0
                                    dtFormType.Rows.Add(drFormType)
                                End If
                            Case Else
                                'below lines are added for DTS consideration as per update given as template no. 150
                                If DoNotIncludeTheseForms(CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(index).DisplayName) Then
                                    drFormType = dtFormType.NewRow()
                                    drFormType("Value") = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(index).ID
                                    drFormType("Display") = CommonCode.objRENVIVAN.objEngagement.arrSPVOCRTemplate(index).DisplayName
                                    drFormType("TypeVariationID") = 0
                                    dtFormType.Rows.Add(drFormType)
                                End If
                        End Select
                    End If

                Next
        End Select
        dtblFormType = New DataTable
        ' Clone copies only the columns, so the placeholder can be added first and stay at index 0
        ' whatever the sort puts next.
        dtblFormType = dtFormType.Clone
        Dim drLoopRow As DataRow
        drLoopRow = dtblFormType.NewRow
        drLoopRow("Value") = 0
        drLoopRow("Display") = "--Select Form Type--"
        drLoopRow("TypeVariationID") = 0
        dtblFormType.Rows.Add(drLoopRow)
        dvFormType = dtFormType.DefaultView
        ' Example: rows "B" and "A" are copied as placeholder, "A", "B". GetFormTypeIndex and
        ' SelectedIndex work against this order.
        dvFormType.Sort = "display asc"


        For intIndex As Integer = 0 To dvFormType.Count - 1
            drLoopRow = dtblFormType.NewRow
            drLoopRow("Value") = dvFormType(intIndex)("Value")
            drLoopRow("Display") = dvFormType(intIndex)("Display")
            drLoopRow("TypeVariationID") = dvFormType(intIndex)("TypeVariationID")
            dtblFormType.Rows.Add(drLoopRow)
        Next
        ' The combo is bound to the copied table, not to the sorted view of dtFormType.
        dvFormType = dtblFormType.DefaultView
        cmbFormType.DataSource = dvFormType
        cmbFormType.DisplayMember = dvFormType.Table.Columns("Display").ToString
        cmbFormType.ValueMember = dvFormType.Table.Columns("Value").ToString

        ' For document type 4 the row is selected through the engagement form on the page.
        ' GetFormType returns 0 when no form type owns it, and then nothing is selected.
        If MyIntDocType = 4 Then
            If CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CurrentDisplayPageIndex).EngagementFormID > 0 Then
                Dim intFormTypID As Integer = GetFormType(CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(CurrentDisplayPageIndex).EngagementFormID)
                If intFormTypID > 0 Then
                    cmbFormType.SelectedValue = intFormTypID
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Searches each form type's proforma forms, skipping index 0 at both levels. The result stays
    ''' 0 when nothing matches.
    ''' </summary>
    Private Function GetFormType(ByVal intEngFormID As Integer) As Integer
        For intIndex As Integer = 1 To UBound(CommonCode.objRENVIVAN.objEngagement.arrRENVIVANFormType)
            For intFormIndex As Integer = 1 To UBound(CommonCode.objRENVIVAN.objEngagement.arrRENVIVANFormType(intIndex).arrRENVIVANProformaForms)
                If CommonCode.objRENVIVAN.objEngagement.arrRENVIVANFormType(intIndex).arrRENVIVANProformaForms(intFormIndex).ID = intEngFormID Then
                    GetFormType = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANFormType(intIndex).ID
                    ' Exit For leaves only the inner loop, so the outer loop keeps scanning, and a
                    ' later form type that also holds the ID replaces the result.
                    Exit For
                End If
            Next
        Next
    End Function
    ''' <summary>
    ''' Returns True when the form should be added. It gives False only for service type 15 with the
    ''' name "Interest, Dividend and 1099B" in any letter case, so "INTEREST, DIVIDEND AND 1099B" is
    ''' also excluded.
    ''' </summary>
    Private Function DoNotIncludeTheseForms(ByVal strFormName As String) As Boolean
        Dim DocIncludeflag As Boolean
        DocIncludeflag = True
        If CommonCode.objRENVIVAN.objEngagement.ServiceTypeID = 15 Then
            If strFormName.ToLower = "Interest, Dividend and 1099B".ToLower Then
                DocIncludeflag = False
            End If
        End If
        Return DocIncludeflag
    End Function


    Sub Documenttype()

    End Sub
    ''' <summary>
    ''' Starts at 1 to skip the placeholder. With no match the function returns its default 0, which
    ''' selects the placeholder row.
    ''' </summary>
    Private Function GetFormTypeIndex(ByVal intID As Integer) As Integer
        For intIndex As Integer = 1 To dvFormType.Count - 1
            If dvFormType(intIndex)("TypeVariationID") = intID Then
                Return intIndex
            End If
        Next
    End Function

    Private Sub SourceDocImageViewerForVW_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            ' Very small sizes are ignored. objTBSDPanel is Nothing when Resize fires before Load
            ' has built the toolbar.
            If Me.Height > 95 AndAlso Me.Width > 70 Then
                If Not objTBSDPanel Is Nothing Then
                    SplitContainer1.SplitterDistance = objTBSDPanel.Height + objTBSDDocPanel.Height
                    SplitContainer1.IsSplitterFixed = True
                End If
                ' The window handle identifies this view in the main screen's list, and reporting
                ' waits until Load has finished.
                If IsLoaded Then
                    CommonCode.objRENVIVAN.SourceDocChildren.UpdateMyWindowSize(Me.Height, Me.Width, Me.Handle)
                End If
            End If
        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex, True, 0)
        End Try


    End Sub
    ''' <summary>
    ''' Shared by the page and zoom boxes and dispatched on Tag. Unwanted keys are marked Handled so
    ''' they never reach the text, and the commit key checked by hash code validates and applies the
    ''' current text.
    ''' </summary>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try
            Dim objTextBox As TextBox = sender
            If objTextBox.Tag = "CurrPage" Then
                ' Digits and the one key matched by hash code are let through. Anything else is
                ' swallowed.
                If Not (Char.IsNumber(e.KeyChar) Or e.KeyChar.GetHashCode = 524296) Then
                    e.Handled = True
                End If
                If e.KeyChar.GetHashCode = 851981 Then
                    If objTextBox.Tag = "CurrPage" Then
                        If IsProperPage(objTextBox.Text) Then
                            ' Moves this window's own control directly, without going through the
                            ' main screen, then records the page and redisplays it.
                            objSD.GoToPage(CInt(objTextBox.Text), False, False, False)
                            intCurPageIndex = CInt(objTextBox.Text)
                            SetPageNo()
                        Else
                            MessageBox.Show("Please enter page no between 1 to " & m_totalpages, "GalleVik")
                            ' Invalid input is replaced by the page objSD actually shows, not by
                            ' CurrentDisplayPageIndex.
                            objTextBox.Text = objSD.SourceDocCurPageIndex.ToString()
                        End If
                    End If
                End If
            ElseIf objTextBox.Tag = "Zoom" Then
                ' The zoom box also accepts "%", so values such as "150%" can be typed.
                If Not (Char.IsNumber(e.KeyChar) Or e.KeyChar.GetHashCode = 524296 Or CStr(e.KeyChar) = "%") Then
                    e.Handled = True
                End If
                If e.KeyChar.GetHashCode = 851981 Then
                    If objTextBox.Tag = "Zoom" Then
                        If IsProperZoom(objTextBox.Text) Then
                            ' IsProperZoom has already stored the value in intCurrZoom, and
                            ' SetZoom applies it.
                            SetZoom(objTextBox)
                        Else
                            MessageBox.Show("Please enter zoom percentage between 10 and 400", "GalleVik")
                            objTextBox.Text = intCurrZoom.ToString & "%"
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex, True, 0)
        End Try
    End Sub
    ''' <summary>
    ''' Runs when focus leaves a box. Invalid text is reset and Cancel keeps the focus in the box.
    ''' </summary>
    Private Sub TextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            Dim objTextBox As TextBox = sender
            If objTextBox.Tag = "CurrPage" Then
                If Not IsProperPage(objTextBox.Text) Then
                    MessageBox.Show("Please enter page no between 1 to " & m_totalpages, "GalleVik")
                    objTextBox.Text = CurrentDisplayPageIndex.ToString
                    ' Unlike the KeyPress path, the page is restored from CurrentDisplayPageIndex.
                    e.Cancel = True
                End If
            ElseIf objTextBox.Tag = "Zoom" Then
                ' A valid zoom here only updates intCurrZoom through IsProperZoom. The view is
                ' zoomed only by the commit key through SetZoom or by the +/- buttons.
                If Not IsProperZoom(objTextBox.Text) Then
                    MessageBox.Show("Please enter zoom percentage between 10 and 400", "GalleVik")
                    objTextBox.Text = intCurrZoom.ToString & "%"
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex, True, 0)
        End Try

    End Sub

    Private Sub Label_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim objLabel As Label = sender
            ' Redrawing on enter and leave runs CommonCode.ToolbarLabel_Paint again for this
            ' label.
            objLabel.Invalidate()
        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex, True, 0)
        End Try
    End Sub
    Private Sub Label_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim objLabel As Label = sender
            objLabel.Invalidate()
        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex, True, 0)
        End Try
    End Sub
    Private Sub Label_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim objLabel As Label = sender
            ' Must run before the switch, because the main screen's paging, rotation and delete
            ' calls act on its current objSD. Without it they could act on another viewer's
            ' control.
            ActivateMeSD()
            Select Case objLabel.Tag.ToString
                Case "FirstPage"
                    CommonCode.objRENVIVAN.FirstPage()
                Case "PrevPage"
                    CommonCode.objRENVIVAN.PreviousPage()
                Case "NextPage"
                    CommonCode.objRENVIVAN.NextPage()
                Case "LastPage"
                    CommonCode.objRENVIVAN.LastPage()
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
                Case "Delete"
                    DeletePageData()
                Case "StickyNote"
                    StickyNote()
                Case "Close"
                    Me.Close()
                ' Reached for any tag with no case above.
                Case Else
                    MessageBox.Show("Other Button Clicked", "GalleVik")
            End Select
        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex, True, 0)
        End Try

    End Sub

    Private Sub StickyNote()
        Try
            ' Switches the main screen into sticky-note mode and clears any pending template field
            ' or selected text box.
            CommonCode.objRENVIVAN.AddStickyNote = "StickyNote"
            CommonCode.objRENVIVAN.AddTemplateField = Nothing
            CommonCode.objRENVIVAN.objSelTextBox = Nothing
            ' After ActivateMeSD this is this window's control, so the cross cursor shows here.
            CommonCode.objRENVIVAN.objSD.Cursor = System.Windows.Forms.Cursors.Cross

        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex, True, 0)
        End Try
    End Sub

    ' This procedure to delete all the data from a particular page
    Private Sub DeletePageData()
        ' Deletion happens only after a Yes answer. The main screen does the work on its current
        ' objSD, which Label_Click has just pointed here.
        If MessageBox.Show("This will delete all the data on this page. Do you want to continue?", _
         "GalleVik", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            CommonCode.objRENVIVAN.DeleteRefOnSelectedPage(-1)
        End If
    End Sub

    Private Sub ReduceZoom()
        ' A step is taken only from 20 or more, so the lowest result is 10. For example 20 becomes
        ' 10, and 15 stays 15.
        If intZoom > 19 Then
            Dim objTextBox As TextBox = GetObject("Zoom")
            intZoom = intZoom - 10
            objTextBox.Text = intZoom.ToString & "%"
            ' The box and intZoom are updated here, then the main screen applies the new zoom.
            ' intCurrZoom is left as it was.
            CommonCode.objRENVIVAN.ResetZoom(intZoom)
        End If
    End Sub
    Private Sub IncreaseZoom()
        ' A step is taken only from 390 or less, so the highest result is 400. For example 390
        ' becomes 400, and 395 stays 395.
        If intZoom < 391 Then
            Dim objTextBox As TextBox = GetObject("Zoom")
            intZoom = intZoom + 10
            objTextBox.Text = intZoom.ToString & "%"
            CommonCode.objRENVIVAN.ResetZoom(intZoom)
        End If
    End Sub

    ''' <summary>
    ''' Public so other code can make this viewer the target of the main screen's commands.
    ''' Failures, including a missing main screen, are only logged.
    ''' </summary>
    Public Sub ActivateMeSD()
        Try
            CommonCode.objRENVIVAN.objSD = objSD
        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex, True, 0)
        End Try
    End Sub

    ''' <summary>
    ''' Recounts live pages after pages change elsewhere and updates the " of N" label. With no
    ''' pages it shows "0" in the CurrPage box. Otherwise, when SetFirstPage is True, it moves objSD
    ''' to page 1 without changing the CurrPage text or intCurPageIndex.
    ''' </summary>
    Public Sub UpdateMyNavigateCounter(Optional ByVal SetFirstPage As Boolean = True)
        Dim intPageIndex As Integer
        Dim intIndex As Integer
        Dim strControlName As String
        Dim strTag As String
        ' Unlike AddNavigationControl, this resets the count and leaves IntPermanentDelete alone.
        m_totalpages = 0
        For intPageIndex = 1 To UBound(CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage)
            If Not CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(intPageIndex).IsDeleted = "Y" And Not CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(intPageIndex).IsPermanentlyDeleted = "Y" Then
                m_totalpages += 1
            End If
        Next

        For intIndex = 0 To objTBSDPanel.Controls.Count - 1
            strControlName = TypeName(objTBSDPanel.Controls(intIndex))
            ' Buttons and separators are Labels too, so the loop also matches on the "NoOfPage"
            ' tag and stops at the first hit.
            If strControlName = "Label" Then
                strTag = objTBSDPanel.Controls(intIndex).Tag.ToString
                If strTag = "NoOfPage" Then
                    objTBSDPanel.Controls(intIndex).Text = " of " & m_totalpages
                    Exit For
                End If
            End If
        Next

        ' Example: with every page deleted the count is 0, so the label reads " of 0" and the page
        ' box shows "0".
        If Not m_totalpages > 0 Then
            'No Page case
            For intIndex = 0 To objTBSDPanel.Controls.Count - 1
                strControlName = TypeName(objTBSDPanel.Controls(intIndex))
                If strControlName = "TextBox" Then
                    strTag = objTBSDPanel.Controls(intIndex).Tag.ToString
                    If strTag = "CurrPage" Then
                        objTBSDPanel.Controls(intIndex).Text = "0"
                        Exit For
                    End If
                End If
            Next


        Else
            If SetFirstPage Then
                If m_totalpages > 0 Then
                    ' Goes straight to the first live position through the local control, not
                    ' through the main screen's FirstPage.
                    objSD.GoToPage(1, False, False, False)
                End If
            End If

        End If
    End Sub

End Class
