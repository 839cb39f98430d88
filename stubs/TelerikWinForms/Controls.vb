' Stand-in for Telerik UI for WinForms (outside code): RadForm, RadLabel, RadButton, RadTextBox, RadComboBox,
' RadListBox, RadGroupBox and RadProgressBar, each on its System.Windows.Forms counterpart
' (namespace Telerik.WinControls.UI).
Imports Telerik.WinControls

Namespace Telerik.WinControls.UI

    Public Enum HeaderAlignment
        Near
        Center
        Far
    End Enum

    ''' <summary>
    ''' Only the plain Windows frame is shown here, whereas Telerik's RadForm draws its own themed
    ''' title bar and borders.
    ''' </summary>
    Public Class RadForm
        Inherits Form
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly _rootElement As RootRadElement

        Public Sub New()
            _rootElement = New RootRadElement(Me)
        End Sub

        Public ReadOnly Property RootElement As RootRadElement
            Get
                Return _rootElement
            End Get
        End Property

        Public Property ThemeClassName As String = GetType(RadForm).FullName

        ''' <summary>
        ''' BeginInit and EndInit do nothing in these stubs, whereas Telerik's controls use the pair
        ''' to hold back layout until the designer code has set the properties.
        ''' </summary>
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

    End Class

    ''' <summary>A label; like Telerik's, it sizes itself to its text.</summary>
    Public Class RadLabel
        Inherits Label
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly _rootElement As RootRadElement

        Public Sub New()
            _rootElement = New RootRadElement(Me)
            AutoSize = True
        End Sub

        Public ReadOnly Property RootElement As RootRadElement
            Get
                Return _rootElement
            End Get
        End Property

        Public Property ThemeClassName As String = GetType(RadLabel).FullName

        ''' <summary>Where the image stands beside the text; the label draws its image behind the text.</summary>
        Public Property TextImageRelation As TextImageRelation

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

    End Class

    Public Class RadButton
        Inherits Button
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly _rootElement As RootRadElement

        Public Sub New()
            _rootElement = New RootRadElement(Me)
        End Sub

        Public ReadOnly Property RootElement As RootRadElement
            Get
                Return _rootElement
            End Get
        End Property

        Public Property ThemeClassName As String = GetType(RadButton).FullName

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

    End Class

    Public Class RadTextBox
        Inherits TextBox
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly _rootElement As RootRadElement

        Public Sub New()
            _rootElement = New RootRadElement(Me)
        End Sub

        Public ReadOnly Property RootElement As RootRadElement
            Get
                Return _rootElement
            End Get
        End Property

        Public Property ThemeClassName As String = GetType(RadTextBox).FullName

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

    End Class

    ''' <summary>An entry of a RadComboBox, shown by its Text.</summary>
    Public Class RadComboBoxItem
        Inherits RadItem

        Public Sub New()
        End Sub

        Public Sub New(ByVal text As String)
            Me.Text = text
        End Sub

    End Class

    ''' <summary>A combo box; items, data binding and selection are the ComboBox's own.</summary>
    Public Class RadComboBox
        Inherits ComboBox
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly _rootElement As RootRadElement

        Public Sub New()
            _rootElement = New RootRadElement(Me)
        End Sub

        Public ReadOnly Property RootElement As RootRadElement
            Get
                Return _rootElement
            End Get
        End Property

        Public Property ThemeClassName As String = GetType(RadComboBox).FullName

        Public Shadows Property DropDownStyle As RadDropDownStyle
            Get
                Return If(MyBase.DropDownStyle = ComboBoxStyle.DropDownList, RadDropDownStyle.DropDownList, RadDropDownStyle.DropDown)
            End Get
            Set(value As RadDropDownStyle)
                MyBase.DropDownStyle = If(value = RadDropDownStyle.DropDownList, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)
            End Set
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

    End Class

    ''' <summary>An entry of a RadListBox, shown by its Text.</summary>
    Public Class RadListBoxItem
        Inherits RadItem

        Public Sub New()
        End Sub

        Public Sub New(ByVal text As String)
            Me.Text = text
        End Sub

    End Class

    Public Class RadListBox
        Inherits ListBox
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly _rootElement As RootRadElement

        Public Sub New()
            _rootElement = New RootRadElement(Me)
        End Sub

        Public ReadOnly Property RootElement As RootRadElement
            Get
                Return _rootElement
            End Get
        End Property

        Public Property ThemeClassName As String = GetType(RadListBox).FullName

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

    End Class

    ''' <summary>A group box whose header is its Text.</summary>
    Public Class RadGroupBox
        Inherits GroupBox
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly _rootElement As RootRadElement

        Public Sub New()
            _rootElement = New RootRadElement(Me)
        End Sub

        Public ReadOnly Property RootElement As RootRadElement
            Get
                Return _rootElement
            End Get
        End Property

        Public Property ThemeClassName As String = GetType(RadGroupBox).FullName

        Public Property HeaderText As String
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        ' How the header is laid out; the GroupBox draws its caption at the top left.
        Public Property HeaderAlignment As HeaderAlignment
        Public Property HeaderMargin As Padding
        Public Property HeaderTextAlignment As ContentAlignment
        ''' <summary>
        ''' These header and footer images are only stored and the GroupBox draws neither image nor
        ''' footer, whereas Telerik's group box can show both.
        ''' </summary>
        Public Property HeaderImageIndex As Integer = -1
        Public Property HeaderImageKey As String = String.Empty
        Public Property FooterImageIndex As Integer = -1
        Public Property FooterImageKey As String = String.Empty

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

    End Class

    ''' <summary>
    ''' A progress bar drawn by itself: the share Value1 / Maximum filled in the root element's ForeColor, cut by
    ''' separator lines every StepWidth pixels, with the Text centred on it.
    ''' </summary>
    Public Class RadProgressBar
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly _rootElement As RootRadElement
        ''' <summary>
        ''' There is no Minimum here, so the bar always fills from zero, whereas Telerik's progress
        ''' bar has a Minimum that Value1 is measured from.
        ''' </summary>
        Private _maximum As Integer = 100
        Private _value1 As Integer

        Public Sub New()
            _rootElement = New RootRadElement(Me)
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
            ForeColor = Color.SteelBlue
        End Sub

        Public ReadOnly Property RootElement As RootRadElement
            Get
                Return _rootElement
            End Get
        End Property

        Public Property ThemeClassName As String = GetType(RadProgressBar).FullName

        Public Property Maximum As Integer
            Get
                Return _maximum
            End Get
            Set(value As Integer)
                _maximum = value
                If _value1 > _maximum Then _value1 = _maximum
                Invalidate()
            End Set
        End Property

        Public Property Value1 As Integer
            Get
                Return _value1
            End Get
            Set(value As Integer)
                _value1 = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Only SeparatorColor1 is drawn; SeparatorColor2 to SeparatorColor4 are kept but never
        ''' read, whereas Telerik's bar shades its separators with all four.
        ''' </summary>
        Public Property SeparatorColor1 As Color = Color.White
        Public Property SeparatorColor2 As Color = Color.White
        Public Property SeparatorColor3 As Color = Color.White
        Public Property SeparatorColor4 As Color = Color.White
        Public Property SeparatorWidth As Integer
        Public Property StepWidth As Integer
        ' The image drawn on the bar; none is set here.
        Public Property ImageIndex As Integer = -1
        Public Property ImageKey As String = String.Empty
        Public Property ImageLayout As ImageLayout

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Dim bounds As Rectangle = ClientRectangle
            g.Clear(BackColor)
            Dim filled As Integer = If(_maximum > 0, CInt(bounds.Width * CLng(Math.Max(0, Math.Min(_value1, _maximum))) \ _maximum), 0)
            Using bar As New SolidBrush(ForeColor)
                g.FillRectangle(bar, 0, 0, filled, bounds.Height)
            End Using
            If SeparatorWidth > 0 AndAlso StepWidth > 0 Then
                Using separator As New Pen(SeparatorColor1, SeparatorWidth)
                    For x As Integer = StepWidth To filled - 1 Step StepWidth + SeparatorWidth
                        g.DrawLine(separator, x, 0, x, bounds.Height)
                    Next
                End Using
            End If
            g.DrawRectangle(SystemPens.ControlDark, 0, 0, bounds.Width - 1, bounds.Height - 1)
            TextRenderer.DrawText(g, Text, Font, bounds, SystemColors.ControlText, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
        End Sub

    End Class

End Namespace
