' A collapsible bordered box whose inner scrolling panel holds a vertical stack of row panels,
' each keyed by a row number and carrying a delete icon. Callers get or create a row with
' AddPanelRow and then place field controls into it with AddPanelRowRecord. Clicking the corner
' label runs LabelClick, which toggles between full height and a 27-pixel strip and can move
' sibling controls in the parent panel to match. Deleting a row releases each field's reference,
' restacks the remaining rows and records the last row's number in CommonCode.HtMaxRowNumber.
Imports PVPLibrary
Public Class UCSPVCollapsePanel
    Public ObjPanel As Panel
    Public ArrFieldDwpCode As New ArrayList()
    Public StartFaxRowNumber As Integer
    Public HtTemplateFieldType As New Hashtable()
    Public ObjLastControlAdded As Object
    Private ObjGroupP As Panel
    Private StrPanelName As String
    Private ObjCollapseLabel As Label
    Private ObjDeleteButton As Label
    Private _BlnIsLoaded As Boolean
    ''' <summary>
    ''' Full expanded height, captured in the constructor and restored on every expand.
    ''' </summary>
    Private IntControlHeight As Integer
    ''' <summary>
    ''' True means the box is currently expanded, shown with image 1.
    ''' </summary>
    Private _BlnCollapse As Boolean
    Private _ShiftControls As Boolean
    ''' <summary>
    ''' The box's own Left at construction, subtracted when positioning field controls inside a row.
    ''' </summary>
    Private IntFixedPanelLeft As Integer
    Public Property BlnCollapse() As Boolean
        Get
            Return _BlnCollapse
        End Get
        Set(ByVal value As Boolean)
            _BlnCollapse = value
        End Set
    End Property
    Public Property ShiftControls() As Boolean
        Get
            Return _ShiftControls
        End Get
        Set(ByVal value As Boolean)
            _ShiftControls = value
        End Set
    End Property
    Public Property BlnIsLoaded() As Boolean
        Get
            Return _BlnIsLoaded
        End Get
        Set(ByVal value As Boolean)
            _BlnIsLoaded = value
        End Set
    End Property


    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub
    Public Sub New(ByVal intWidth As Integer, ByVal intHeight As Integer, ByVal StrPanelName As String, ByVal blnIsCollapsible As Boolean, ByVal IntLeft As Integer)
        Me.New()
        ObjPanel = New Panel
        Me.Width = intWidth
        Me.Height = intHeight
        Me.Left = IntLeft
        ' The inner panel starts 15 pixels in, leaving a left strip for the 10 by 10 collapse
        ' label.
        Me.ObjPanel.Width = intWidth - 15
        Me.ObjPanel.Height = intHeight
        Me.ObjPanel.Left = 15

        'Properties to add vertical scroll
        Me.ObjPanel.AutoScroll = True
        Me.StrPanelName = StrPanelName

        Me.BorderStyle = BorderStyle.FixedSingle
        Me.ObjPanel.BorderStyle = BorderStyle.None

        ObjCollapseLabel = New Label
        ObjCollapseLabel.ImageList = ImageList1
        ObjCollapseLabel.ImageIndex = CInt(IIf(blnIsCollapsible, 1, 0))
        IIf(blnIsCollapsible, BlnCollapse, Not BlnCollapse)
        ObjCollapseLabel.Width = 10
        ObjCollapseLabel.Height = 10

        IntControlHeight = Me.Height
        AddHandler ObjCollapseLabel.Click, AddressOf ObjCollapseLabel_Click
        ' BlnCollapse is still False here, so this call takes the expand branch: it sets image 1
        ' and the full height, and sets BlnIsLoaded to True. No parent exists yet, so nothing is
        ' shifted.
        LabelClick()
        Me.Controls.Add(ObjCollapseLabel)
        Me.Controls.Add(ObjPanel)
        IntFixedPanelLeft = Me.Left
    End Sub
    Public Sub LabelClick()
        ' The parent must be a Panel or Nothing, because CType throws on any other container type.
        Dim ObjParent As Panel = CType(Me.Parent, Panel)
        Me.ObjPanel.BorderStyle = BorderStyle.None
        Dim BlnIsExpand As Boolean = False
        Dim IntHeight As Integer
        ' Collapsing frees the height above 27. For example, a 200-pixel box frees 173 pixels, so
        ' each sibling below it moves up 173 and the parent shrinks by 173.
        If BlnCollapse Then
            _BlnCollapse = False
            ObjCollapseLabel.ImageIndex = 0
            IntHeight = Me.Height - 27
            Me.Height = 27
            BlnIsExpand = False
        Else
            _BlnCollapse = True
            ObjCollapseLabel.ImageIndex = 1
            Me.Height = IntControlHeight
            ' Expanding pushes siblings down by the same amount, but only when BlnIsLoaded is
            ' True. The parent panel still grows even when siblings are not moved.
            IntHeight = IntControlHeight - 27
            Me.BorderStyle = BorderStyle.FixedSingle
            BlnIsExpand = True
        End If
        Dim ObjControl As Control
        If Not ObjParent Is Nothing Then
            If Me.ShiftControls Then
                Dim IntC As Integer
                For IntC = 0 To ObjParent.Controls.Count - 1
                    If ObjParent.Controls(IntC).Top > Me.Top Then
                        If BlnIsExpand Then
                            If BlnIsLoaded Then
                                ObjControl = ObjParent.Controls(IntC)
                                ObjControl.Top = ObjControl.Top + IntHeight
                            End If
                        Else
                            ObjControl = ObjParent.Controls(IntC)
                            ObjControl.Top = ObjControl.Top - IntHeight
                        End If
                    End If
                Next
                If BlnIsExpand Then
                    ObjParent.Height += IntHeight
                Else
                    ObjParent.Height -= IntHeight
                End If
            End If
        End If
        ' Set after the first call, so later expands also move siblings unless a caller clears it.
        _BlnIsLoaded = True
    End Sub
    Private Sub ObjCollapseLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        LabelClick()
    End Sub

    Private Sub UCSPVCollapsePanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim StrA As String = ""
    End Sub

    Public Sub AddPanelRowRecord(ByVal ObjControl As Control, ByVal ObjLeft As Integer, ByVal ObjGrp As Panel)
        If Not IsNothing(ObjGrp) Then
            ' This converts a position into row coordinates. For example, ObjLeft 300, a row
            ' parent at Left 15 and a fixed left of 20 give 300 - 15 - 2 - 20 = 263.
            ObjControl.Left = ObjLeft - ObjGrp.Parent.Left - 2 - IntFixedPanelLeft
            ObjGrp.Controls.Add(ObjControl)
            ObjGrp.Width = ObjPanel.Width
            ' Every row has a fixed height of 25, which the delete handler relies on when it
            ' restacks rows.
            ObjGrp.Height = 25
        End If
    End Sub

    Public Function AddPanelRow(ByVal FaxRow As Integer) As Panel

        ObjGroupP = New Panel
        Dim IntC As Integer
        For IntC = 0 To ObjPanel.Controls.Count - 1
            ' Rows are found by their Name holding the row number, and an empty name counts as row
            ' 0. A match returns the existing row, and the panel created above is discarded.
            If (CInt(IIf(ObjPanel.Controls(IntC).Name = "", 0, ObjPanel.Controls(IntC).Name))) = FaxRow Then
                Return ObjPanel.Controls(IntC)
            End If
        Next
        If Not IsNothing(ObjGroupP) Then
            If ObjPanel.Controls.Count > 0 Then
                ' A new row goes directly under the last child of the inner panel, so rows stack
                ' in the order they are added.
                ObjGroupP.Top = ObjPanel.Controls(ObjPanel.Controls.Count - 1).Top + ObjPanel.Controls(ObjPanel.Controls.Count - 1).Height
                ObjGroupP.Left = ObjPanel.Controls(ObjPanel.Controls.Count - 1).Left
            End If
            ObjGroupP.Width = ObjPanel.Width - 15
            ObjGroupP.Name = FaxRow
            ' These Tags link row to inner panel and inner panel to this box, so code that holds
            ' only a row can walk back to both.
            ObjGroupP.Tag = ObjPanel
            ObjPanel.Tag = Me
            ' Each row gets its own delete icon (image 2) wired to ObjDeleteButton_Click.
            ObjDeleteButton = New Label

            ObjDeleteButton.ImageList = ImageList1
            ObjDeleteButton.ImageIndex = 2
            ObjDeleteButton.Width = 16
            ObjDeleteButton.Height = 16
            ObjDeleteButton.Left = ObjDeleteButton.Left + 2

            AddHandler ObjDeleteButton.Click, AddressOf ObjDeleteButton_Click

            ObjGroupP.Controls.Add(ObjDeleteButton)
            ObjPanel.Controls.Add(ObjGroupP)
            Return ObjGroupP
        Else
        End If
    End Function

    Private Sub ObjDeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ObjMe As Label = sender
        Dim ObjP As Panel = CType(ObjMe.Parent, Panel)
        Dim ObjCpp As Panel = CType(ObjP.Parent, Panel)

        Dim IntC As Integer
        Dim BlnControlFound As Boolean = False
        ' The handler does nothing while only one row exists, so there is always at least one row.
        If ObjCpp.Controls.Count > 1 Then
            If MessageBox.Show("Do you want to delete all fields of this row?", CommonCode.StrEMsgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Dim ObjX As RENVIVANReference
                For IntC = 0 To ObjP.Controls.Count - 1
                    ObjX = ObjP.Controls(IntC).Tag
                    If Not ObjX Is Nothing Then
                        BlnControlFound = True
                        ' Type names are compared in lowercase, and only the three listed field
                        ' types have their references removed.
                        Select Case LCase(ObjP.Controls(IntC).GetType().Name)
                            Case LCase("UCSPVTextBox")
                                DirectCast(ObjP.Controls(IntC), UCSPVTextBox).RemoveReference(ObjP.Controls(IntC), New EventArgs)
                            Case LCase("UCSPVDropDown")
                                DirectCast(ObjP.Controls(IntC), UCSPVDropDown).RemoveReference(ObjP.Controls(IntC), New EventArgs)
                            Case LCase("UCSPVCheckBox")
                                DirectCast(ObjP.Controls(IntC), UCSPVCheckBox).RemoveReference(ObjP.Controls(IntC), New EventArgs)
                        End Select
                    End If
                Next

                ' A row with no control tagged with a reference is treated as blank and is kept.
                If Not BlnControlFound Then
                    MessageBox.Show("You cannot delete this last blank row.", CommonCode.StrEMsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                ObjCpp.Controls.Remove(ObjP)
                ' Dispose runs later through BeginInvoke, because the clicked label belongs to
                ' this row and its Click handler is still executing.
                ObjCpp.BeginInvoke(New MethodInvoker(AddressOf ObjP.Dispose))

                For IntC = 0 To ObjCpp.Controls.Count - 1
                    If IntC > 0 Then
                        ObjCpp.Controls(IntC).Top = ObjCpp.Controls(IntC - 1).Top + ObjCpp.Controls(IntC - 1).Height
                    Else
                        ' Within an AutoScroll panel, Top is measured from the visible area, so
                        ' the first row is placed at minus the scroll offset and each later row
                        ' sits right under the one before it.
                        ObjCpp.Controls(IntC).Top = -ObjCpp.VerticalScroll.Value
                    End If
                Next
                ' The last row's Name, as a number, becomes the highest row number stored under
                ' this box's Name.
                CommonCode.HtMaxRowNumber(Me.Name) = CInt(ObjCpp.Controls(ObjCpp.Controls.Count - 1).Name)
            End If
        End If
    End Sub
End Class
