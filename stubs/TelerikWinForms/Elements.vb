' Stand-in for Telerik UI for WinForms (outside code): elements, items, item collections and RadMessageBox
' (namespace Telerik.WinControls).
Imports System.Collections.ObjectModel

Namespace Telerik.WinControls

    Public Enum ElementVisibility
        Visible
        Hidden
        Collapsed
    End Enum

    <Flags()>
    Public Enum RadAutoSizeMode
        Auto = 0
        WrapAroundChildren = 1
        FitToAvailableSize = 2
    End Enum

    Public Enum RadDropDownStyle
        DropDown
        DropDownList
    End Enum

    Public Enum RadMessageIcon
        None
        Info
        Question
        Exclamation
        [Error]
    End Enum

    ''' <summary>
    ''' A visual part of a control. Layout settings are kept; an element tied to a control (its RootElement) hands
    ''' ForeColor and Padding on to that control.
    ''' </summary>
    Public Class RadElement

        Private _foreColor As Color = Color.Empty
        Private _padding As Padding = Padding.Empty
        Private _visibility As ElementVisibility = ElementVisibility.Visible
        Friend ParentElement As RadElement
        Friend OwnerControl As Control

        Public ReadOnly Property Parent As RadElement
            Get
                Return ParentElement
            End Get
        End Property

        ''' <summary>The element's bounds in its control's coordinates.</summary>
        Public Overridable ReadOnly Property ControlBoundingRectangle As Rectangle
            Get
                If OwnerControl IsNot Nothing Then Return OwnerControl.ClientRectangle
                Return Rectangle.Empty
            End Get
        End Property

        Public Property AutoSizeMode As RadAutoSizeMode
        Public Property StretchHorizontally As Boolean = True
        Public Property StretchVertically As Boolean = True

        Public Property ForeColor As Color
            Get
                If OwnerControl IsNot Nothing Then Return OwnerControl.ForeColor
                Return _foreColor
            End Get
            Set(value As Color)
                _foreColor = value
                If OwnerControl IsNot Nothing Then OwnerControl.ForeColor = value
            End Set
        End Property

        Public Property Padding As Padding
            Get
                If OwnerControl IsNot Nothing Then Return OwnerControl.Padding
                Return _padding
            End Get
            Set(value As Padding)
                _padding = value
                If OwnerControl IsNot Nothing Then OwnerControl.Padding = value
            End Set
        End Property

        Public Property Visibility As ElementVisibility
            Get
                Return _visibility
            End Get
            Set(value As ElementVisibility)
                _visibility = value
                OnVisibilityChanged()
            End Set
        End Property

        Friend Overridable Sub OnVisibilityChanged()
            If OwnerControl IsNot Nothing Then OwnerControl.Visible = (_visibility = ElementVisibility.Visible)
        End Sub

    End Class

    ''' <summary>
    ''' The root element of a Rad control: the control itself seen as an element.
    ''' </summary>
    Public Class RootRadElement
        Inherits RadElement

        Public Sub New(ByVal control As Control)
            OwnerControl = control
        End Sub

        ''' <summary>Whether the control takes the element's shape; a rectangle here, so nothing to apply.</summary>
        Public Property ApplyShapeToControl As Boolean
        Public Property UseDefaultDisabledPaint As Boolean = True

    End Class

    ''' <summary>
    ''' An element the user acts on (menu item, tab, combo item): text, font and the Click and MouseDown events.
    ''' </summary>
    Public Class RadItem
        Inherits RadElement

        Private _text As String = String.Empty

        Public Event Click As EventHandler
        Public Event MouseDown As MouseEventHandler
        Friend Event TextChanged As EventHandler

        Public Property Name As String
        Public Property Font As Font
        Public Property Margin As Padding
        Public Property Alignment As ContentAlignment
        Public Property AccessibleName As String
        Public Property AccessibleDescription As String

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = If(value, String.Empty)
                RaiseEvent TextChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Friend Sub PerformClick()
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub

        Friend Sub PerformMouseDown(ByVal e As MouseEventArgs)
            RaiseEvent MouseDown(Me, e)
        End Sub

        ' List and combo boxes show an item by its text.
        Public Overrides Function ToString() As String
            Return _text
        End Function

    End Class

    ''' <summary>
    ''' The items of a control or menu. An item stands once in a collection: adding it again leaves it where it is.
    ''' </summary>
    Public Class RadItemOwnerCollection
        Inherits Collection(Of RadItem)

        Friend Event Changed As EventHandler
        Private ReadOnly _owner As RadElement

        Public Sub New()
        End Sub

        Friend Sub New(ByVal owner As RadElement)
            _owner = owner
        End Sub

        Public Sub AddRange(ByVal items As RadItem())
            For Each item As RadItem In items
                Add(item)
            Next
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As RadItem)
            If Contains(item) Then Return
            item.ParentElement = _owner
            MyBase.InsertItem(index, item)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Me(index).ParentElement = Nothing
            MyBase.RemoveItem(index)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub ClearItems()
            For Each item As RadItem In Me
                item.ParentElement = Nothing
            Next
            MyBase.ClearItems()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

    End Class

    ''' <summary>
    ''' The elements of one control: finds the element under a point.
    ''' </summary>
    Public Class ComponentElementTree

        Private ReadOnly _control As Control
        Private ReadOnly _hitTest As Func(Of Point, RadElement)

        Friend Sub New(ByVal control As Control, ByVal hitTest As Func(Of Point, RadElement))
            _control = control
            _hitTest = hitTest
        End Sub

        Public ReadOnly Property Control As Control
            Get
                Return _control
            End Get
        End Property

        Public Function GetElementAtPoint(ByVal point As Point) As RadElement
            Return _hitTest(point)
        End Function

    End Class

    ''' <summary>
    ''' Message box: handed on to System.Windows.Forms.MessageBox, with the same DialogResult.
    ''' </summary>
    Public NotInheritable Class RadMessageBox

        Private Sub New()
        End Sub

        Public Shared Function Show(ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As RadMessageIcon) As DialogResult
            Return MessageBox.Show(text, caption, buttons, ToIcon(icon))
        End Function

        Public Shared Function Show(ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As RadMessageIcon, ByVal defaultButton As MessageBoxDefaultButton) As DialogResult
            Return MessageBox.Show(text, caption, buttons, ToIcon(icon), defaultButton)
        End Function

        Private Shared Function ToIcon(ByVal icon As RadMessageIcon) As MessageBoxIcon
            Select Case icon
                Case RadMessageIcon.Info
                    Return MessageBoxIcon.Information
                Case RadMessageIcon.Question
                    Return MessageBoxIcon.Question
                Case RadMessageIcon.Exclamation
                    Return MessageBoxIcon.Exclamation
                Case RadMessageIcon.Error
                    Return MessageBoxIcon.Error
                Case Else
                    Return MessageBoxIcon.None
            End Select
        End Function

    End Class

End Namespace
