' Stand-in for Telerik UI for WinForms (outside code): RadTabStrip and TabItem, a strip of tab headers over the
' content panels of its items (namespace Telerik.WinControls.UI).
Imports Telerik.WinControls

Namespace Telerik.WinControls.UI

    Public Enum TabScrollButtonsPosition
        BothSides
        RightBottom
        LeftTop
        LeftBottom
        RightTop
    End Enum

    ''' <summary>The panel that holds a tab's controls.</summary>
    Public Class RadPageViewContentPanel
        Inherits Panel
    End Class

    ''' <summary>A tab: its header text and the panel shown while it is selected.</summary>
    Public Class TabItem
        Inherits RadItem

        Private ReadOnly _contentPanel As New RadPageViewContentPanel()

        Public Sub New()
            AddHandler TextChanged, Sub(sender As Object, e As EventArgs) If Strip IsNot Nothing Then Strip.Invalidate()
        End Sub

        Public Sub New(ByVal text As String)
            Me.New()
            Me.Text = text
        End Sub

        Friend ReadOnly Property Strip As RadTabStrip
            Get
                Return TryCast(If(ParentElement Is Nothing, Nothing, ParentElement.OwnerControl), RadTabStrip)
            End Get
        End Property

        Public ReadOnly Property ContentPanel As RadPageViewContentPanel
            Get
                Return _contentPanel
            End Get
        End Property

        ''' <summary>Selecting a tab shows its panel; before the tab is on a strip, the strip selects it when it is added.</summary>
        Public Property IsSelected As Boolean
            Get
                Return _isSelected
            End Get
            Set(value As Boolean)
                If value AndAlso Strip IsNot Nothing Then
                    Strip.SelectItem(Me)
                Else
                    _isSelected = value
                End If
            End Set
        End Property
        Friend _isSelected As Boolean

        Friend Overrides Sub OnVisibilityChanged()
            If Strip IsNot Nothing Then Strip.PerformLayout()
        End Sub

    End Class

    ''' <summary>
    ''' Tab headers drawn along the top; a click on one selects it. The selected tab's content panel fills the rest.
    ''' </summary>
    Public Class RadTabStrip
        Inherits Panel
        Implements System.ComponentModel.ISupportInitialize

        Private Const HeaderHeight As Integer = 22
        Private ReadOnly _items As RadItemOwnerCollection
        Private ReadOnly _rootElement As RootRadElement
        Private ReadOnly _headers As New Dictionary(Of TabItem, Rectangle)

        Public Sub New()
            _rootElement = New RootRadElement(Me)
            _items = New RadItemOwnerCollection(_rootElement)
            AddHandler _items.Changed, AddressOf ItemsChanged
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
        End Sub

        Public ReadOnly Property RootElement As RootRadElement
            Get
                Return _rootElement
            End Get
        End Property

        ''' <summary>
        ''' Only stored: the stub applies no theme and draws headers in system colours, whereas
        ''' Telerik picks the control's theme by this name.
        ''' </summary>
        Public Property ThemeClassName As String = GetType(RadTabStrip).FullName

        Public ReadOnly Property Items As RadItemOwnerCollection
            Get
                Return _items
            End Get
        End Property

        ' How far a click on a scroll button moves the headers, and where those buttons stand; the headers here don't scroll.
        Public Property ScrollOffsetStep As Integer
        Public Property TabScrollButtonsPosition As TabScrollButtonsPosition

        Public Sub SelectItem(ByVal item As RadItem)
            Dim tab As TabItem = TryCast(item, TabItem)
            If tab Is Nothing OrElse Not _items.Contains(tab) Then Return
            For Each other As TabItem In Tabs()
                other._isSelected = other Is tab
            Next
            PerformLayout()
            Invalidate()
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Private Iterator Function Tabs() As IEnumerable(Of TabItem)
            For Each item As RadItem In _items
                Dim tab As TabItem = TryCast(item, TabItem)
                If tab IsNot Nothing Then Yield tab
            Next
        End Function

        Private Sub ItemsChanged(ByVal sender As Object, ByVal e As EventArgs)
            For Each tab As TabItem In Tabs()
                If Not Controls.Contains(tab.ContentPanel) Then Controls.Add(tab.ContentPanel)
            Next
            Dim selected As TabItem = Tabs().LastOrDefault(Function(t) t._isSelected)
            If selected Is Nothing Then selected = Tabs().FirstOrDefault()
            If selected IsNot Nothing Then SelectItem(selected)
        End Sub

        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            _headers.Clear()
            Dim x As Integer = 2
            Using g As Graphics = CreateGraphics()
                For Each tab As TabItem In Tabs()
                    Dim visible As Boolean = tab.Visibility = ElementVisibility.Visible
                    tab.ContentPanel.Visible = visible AndAlso tab._isSelected
                    tab.ContentPanel.Bounds = New Rectangle(1, HeaderHeight + 1, Math.Max(0, Width - 2), Math.Max(0, Height - HeaderHeight - 2))
                    If Not visible Then Continue For
                    x += tab.Margin.Left
                    Dim headerWidth As Integer = TextRenderer.MeasureText(g, tab.Text, If(tab.Font, Font)).Width + 16
                    _headers(tab) = New Rectangle(x, 2, headerWidth, HeaderHeight - 2)
                    x += headerWidth + tab.Margin.Right
                Next
            End Using
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each entry As KeyValuePair(Of TabItem, Rectangle) In _headers
                Dim bounds As Rectangle = entry.Value
                Dim tab As TabItem = entry.Key
                e.Graphics.FillRectangle(If(tab._isSelected, SystemBrushes.Window, SystemBrushes.Control), bounds)
                e.Graphics.DrawRectangle(SystemPens.ControlDark, bounds)
                TextRenderer.DrawText(e.Graphics, tab.Text, If(tab.Font, Font), bounds, SystemColors.ControlText, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            Next
            e.Graphics.DrawRectangle(SystemPens.ControlDark, 0, HeaderHeight, Width - 1, Height - HeaderHeight - 1)
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            For Each entry As KeyValuePair(Of TabItem, Rectangle) In _headers
                If entry.Value.Contains(e.Location) Then
                    SelectItem(entry.Key)
                    entry.Key.PerformClick()
                    Exit For
                End If
            Next
        End Sub

    End Class

End Namespace
