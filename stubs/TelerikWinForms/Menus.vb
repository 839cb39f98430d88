' Stand-in for Telerik UI for WinForms (outside code): RadMenuItem, RadDropDownMenu, RadContextMenu and
' RadSplitButton, shown through System.Windows.Forms.ContextMenuStrip (namespace Telerik.WinControls.UI).
Imports Telerik.WinControls

Namespace Telerik.WinControls.UI

    ''' <summary>A menu entry: its Click and MouseDown are raised when the entry is chosen.</summary>
    Public Class RadMenuItem
        Inherits RadItem

        Public Sub New()
        End Sub

        Public Sub New(ByVal text As String)
            Me.Text = text
        End Sub

    End Class

    ''' <summary>
    ''' A drop-down menu of RadItems, shown as a ContextMenuStrip built from the items when it opens.
    ''' </summary>
    Public Class RadDropDownMenu
        Inherits System.ComponentModel.Component

        Private ReadOnly _items As New RadItemOwnerCollection()
        Private _strip As ContextMenuStrip

        Public ReadOnly Property Items As RadItemOwnerCollection
            Get
                Return _items
            End Get
        End Property

        Public Sub Show(ByVal control As Control, ByVal location As Point)
            If _strip IsNot Nothing Then _strip.Dispose()
            _strip = New ContextMenuStrip()
            For Each item As RadItem In _items
                If item.Visibility <> ElementVisibility.Visible Then Continue For
                Dim entry As New ToolStripMenuItem(item.Text)
                If item.Font IsNot Nothing Then entry.Font = item.Font
                Dim source As RadItem = item
                AddHandler entry.MouseDown, Sub(sender As Object, e As MouseEventArgs) source.PerformMouseDown(e)
                AddHandler entry.Click, Sub(sender As Object, e As EventArgs) source.PerformClick()
                _strip.Items.Add(entry)
            Next
            _strip.Show(control, location)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso _strip IsNot Nothing Then _strip.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class

    ''' <summary>A context menu: a component holding a drop-down menu.</summary>
    Public Class RadContextMenu
        Inherits System.ComponentModel.Component

        Private ReadOnly _dropDown As New RadDropDownMenu()

        Public ReadOnly Property Items As RadItemOwnerCollection
            Get
                Return _dropDown.Items
            End Get
        End Property

        Public Sub Show(ByVal control As Control, ByVal location As Point)
            _dropDown.Show(control, location)
        End Sub

    End Class

    ''' <summary>
    ''' A button with a drop-down arrow: a click on the arrow (or on a button with no DefaultItem) opens the items'
    ''' menu, a click elsewhere runs the DefaultItem's Click.
    ''' </summary>
    Public Class RadSplitButton
        Inherits Button
        Implements System.ComponentModel.ISupportInitialize

        Private Const ArrowWidth As Integer = 16
        Private ReadOnly _menu As New RadDropDownMenu()
        Private ReadOnly _rootElement As RootRadElement
        Private _clickPoint As Point

        Public Sub New()
            _rootElement = New RootRadElement(Me)
            TextAlign = ContentAlignment.MiddleLeft
        End Sub

        Public ReadOnly Property RootElement As RootRadElement
            Get
                Return _rootElement
            End Get
        End Property

        Public ReadOnly Property Items As RadItemOwnerCollection
            Get
                Return _menu.Items
            End Get
        End Property

        Public Property DefaultItem As RadItem

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            _clickPoint = e.Location
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            If DefaultItem Is Nothing OrElse _clickPoint.X >= Width - ArrowWidth Then
                _menu.Show(Me, New Point(0, Height))
            Else
                DefaultItem.PerformClick()
            End If
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim x As Integer = Width - ArrowWidth
            Dim y As Integer = Height \ 2
            e.Graphics.DrawLine(SystemPens.ControlDark, x, 4, x, Height - 5)
            e.Graphics.FillPolygon(SystemBrushes.ControlText, {New Point(x + 4, y - 2), New Point(x + 12, y - 2), New Point(x + 8, y + 2)})
        End Sub

    End Class

End Namespace
