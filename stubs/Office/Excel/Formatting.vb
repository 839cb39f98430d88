' Stand-in for Excel's Comment, Shape, TextFrame, Characters, Font and Interior objects
' (Microsoft.Office.Interop.Excel): Excel can't be had here. Comment text, cell fills and fonts are kept in the
' ClosedXML workbook (and so in the .xlsx); a comment box's size and the font of its text are kept in memory.
Imports ClosedXML.Excel

Namespace Microsoft.Office.Interop.Excel

    Public Class Comment

        Private ReadOnly _cell As Range

        Friend Sub New(cell As Range)
            _cell = cell
        End Sub

        Public ReadOnly Property Parent As Range
            Get
                Return _cell
            End Get
        End Property

        ''' <summary>The comment's text. Given a text, replaces it (or, with Start, puts it in at that 1-based
        ''' position, over what was there when Overwrite is True); returns the text it then holds.</summary>
        Public Function Text(Optional Text1 As Object = Nothing, Optional Start As Object = Nothing, Optional Overwrite As Object = Nothing) As String
            Dim c = _cell.X.FirstCell().Comment
            Dim current = c.Text
            If Not Application.IsMissingArg(Text1) Then
                Dim given = CStr(Text1)
                If Application.IsMissingArg(Start) Then
                    current = given
                Else
                    Dim at = Math.Max(0, Math.Min(CInt(Start) - 1, current.Length))
                    Dim tail = If(Not Application.IsMissingArg(Overwrite) AndAlso CBool(Overwrite),
                                  current.Substring(Math.Min(current.Length, at + given.Length)), current.Substring(at))
                    current = current.Substring(0, at) & given & tail
                End If
                c.ClearText()
                c.AddText(current)
            End If
            Return current
        End Function

        Public ReadOnly Property Shape As Shape
            Get
                Return _cell.Worksheet.CommentShape(_cell.Address(False, False)).For(Me)
            End Get
        End Property

        Public Sub Delete()
            _cell.Worksheet.ForgetCommentShape(_cell.Address(False, False))
            _cell.X.FirstCell().Clear(XLClearOptions.Comments)
        End Sub

    End Class

    ''' <summary>The box a comment is shown in: its size in points and its text frame.</summary>
    Public Class Shape

        Private _comment As Comment
        Private _width As Single = 96
        Private _height As Single = 55
        Private ReadOnly _frame As TextFrame

        Friend Sub New()
            _frame = New TextFrame(Me)
        End Sub

        Friend Function [For](comment As Comment) As Shape
            _comment = comment
            Return Me
        End Function

        Public Property Width As Single
            Get
                If _frame.AutoSize Then FitText()
                Return _width
            End Get
            Set(value As Single)
                _frame.AutoSize = False
                Dim area = _width * _height
                _width = value
                ' The text wraps at the new width, so the box grows or shrinks to keep it.
                If value > 0 Then _height = Math.Max(_height, area / value)
            End Set
        End Property

        Public Property Height As Single
            Get
                If _frame.AutoSize Then FitText()
                Return _height
            End Get
            Set(value As Single)
                _frame.AutoSize = False
                _height = value
            End Set
        End Property

        Public ReadOnly Property TextFrame As TextFrame
            Get
                Return _frame
            End Get
        End Property

        ''' <summary>Sizes the box to its text: the longest line wide, one line high per line of text.</summary>
        Private Sub FitText()
            If _comment Is Nothing Then Return
            Dim lines = _comment.Text().Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(ChrW(10))
            Dim size = _frame.Characters().Font.PointSize
            _width = CSng(Math.Max(20, lines.Max(Function(l) l.Length) * size * 0.55 + 10))
            _height = CSng(lines.Length * size * 1.3 + 10)
        End Sub

    End Class

    Public Class TextFrame

        Private ReadOnly _shape As Shape
        Private ReadOnly _font As New Font(Nothing)

        Friend Sub New(shape As Shape)
            _shape = shape
        End Sub

        ''' <summary>When True the box takes the size its text needs.</summary>
        Public Property AutoSize As Boolean

        Public Function Characters(Optional Start As Object = Nothing, Optional Length As Object = Nothing) As Characters
            Return New Characters(_font)
        End Function

    End Class

    Public Class Characters

        Private ReadOnly _font As Font

        Friend Sub New(font As Font)
            _font = font
        End Sub

        Public ReadOnly Property Font As Font
            Get
                Return _font
            End Get
        End Property

    End Class

    ''' <summary>A font: of cells (kept in the workbook) or of a comment's text (kept here).</summary>
    Public Class Font

        Private ReadOnly _x As IXLFont
        Private _bold As Boolean
        Private _name As String = "Calibri"
        Private _size As Double = 11
        Private _color As Double
        Private _colorIndex As Object = -4105

        Friend Sub New(x As IXLFont)
            _x = x
        End Sub

        Public Property Bold As Object
            Get
                Return If(_x Is Nothing, _bold, _x.Bold)
            End Get
            Set(value As Object)
                If _x Is Nothing Then _bold = CBool(value) Else _x.Bold = CBool(value)
            End Set
        End Property

        Public Property Name As Object
            Get
                Return If(_x Is Nothing, _name, _x.FontName)
            End Get
            Set(value As Object)
                If _x Is Nothing Then _name = CStr(value) Else _x.FontName = CStr(value)
            End Set
        End Property

        Public Property Size As Object
            Get
                Return PointSize
            End Get
            Set(value As Object)
                If _x Is Nothing Then _size = CDbl(value) Else _x.FontSize = CDbl(value)
            End Set
        End Property

        ''' <summary>The colour as Excel gives it (red + green * 256 + blue * 65536); a System.Drawing.Color is taken too.</summary>
        Public Property Color As Object
            Get
                If _x Is Nothing Then Return _color
                Return Interior.ToOle(_x.FontColor)
            End Get
            Set(value As Object)
                If _x Is Nothing Then _color = Interior.ToOle(Interior.ToXL(value)) Else _x.FontColor = Interior.ToXL(value)
            End Set
        End Property

        Public Property ColorIndex As Object
            Get
                Return _colorIndex
            End Get
            Set(value As Object)
                _colorIndex = value
            End Set
        End Property

        Friend ReadOnly Property PointSize As Double
            Get
                Return If(_x Is Nothing, _size, _x.FontSize)
            End Get
        End Property

    End Class

    ''' <summary>The fill of cells.</summary>
    Public Class Interior

        Private ReadOnly _x As IXLRange

        Friend Sub New(x As IXLRange)
            _x = x
        End Sub

        ''' <summary>The fill colour as Excel gives it (16777215, white, when there is none); a System.Drawing.Color
        ''' is taken too.</summary>
        Public Property Color As Object
            Get
                Dim fill = _x.FirstCell().Style.Fill
                If fill.PatternType = XLFillPatternValues.None Then Return 16777215.0
                Return ToOle(fill.BackgroundColor)
            End Get
            Set(value As Object)
                _x.Style.Fill.BackgroundColor = ToXL(value)
            End Set
        End Property

        Friend Shared Function ToXL(value As Object) As XLColor
            If TypeOf value Is System.Drawing.Color Then Return XLColor.FromColor(DirectCast(value, System.Drawing.Color))
            Dim ole = CInt(value)
            Return XLColor.FromArgb(ole And &HFF, (ole >> 8) And &HFF, (ole >> 16) And &HFF)
        End Function

        Friend Shared Function ToOle(color As XLColor) As Double
            Try
                Dim c = color.Color
                Return c.R + c.G * 256.0 + c.B * 65536.0
            Catch ex As Exception
                ' A theme or indexed colour has no fixed RGB here: automatic (black).
                Return 0.0
            End Try
        End Function

    End Class

End Namespace
