' Paints a DataGrid text column one cell at a time and lets subscribers of SetCellFormat choose
' brushes, a font and the drawing path for each cell. Each Paint call builds event args from the
' row, the column's position in the table style and the cell value. It raises the event, applies
' any brushes the handler returned, and then either draws the text itself when a font was supplied
' or passes the work to the base class. Columns at positions 6 and 12 get a fixed width, and
' position 12 shows certain status messages in red. Paint disposes whatever the handler marked for
' disposal at the end of each call.
Imports System.Windows.Forms

Public Class FormattableTextBoxColumn
    Inherits DataGridTextBoxColumn
    Public Event SetCellFormat As FormatCellEventHandler

    ''' <summary>
    ''' Paint never reads the three flags below; they are only stored and exposed. Paint's own
    ''' rowNum parameter hides this field.
    ''' </summary>
    Dim colNum As Boolean
    Public Property FormatColumn() As Boolean
        Get
            Return colNum
        End Get
        Set(ByVal Value As Boolean)
            colNum = Value
        End Set
    End Property
    Dim rowNum As Boolean
    Public Property FormatRow() As Boolean
        Get
            Return rowNum
        End Get
        Set(ByVal Value As Boolean)
            rowNum = Value
        End Set
    End Property
    Dim CellNum As Boolean
    Public Property FormatCell() As Boolean
        Get
            Return CellNum
        End Get
        Set(ByVal Value As Boolean)
            CellNum = Value
        End Set
    End Property

    Dim ColForeColor As System.Drawing.Color
    Public Property FormatForeColor() As System.Drawing.Color
        Get
            Return ColForeColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            ColForeColor = Value
        End Set
    End Property
    Dim ColBackColor As System.Drawing.Color
    Public Property FormatBackColor() As System.Drawing.Color
        Get
            Return ColBackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            ColBackColor = Value
        End Set
    End Property

    Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As System.Drawing.Brush, ByVal foreBrush As System.Drawing.Brush, ByVal alignToRight As Boolean)
        Dim e As DataGridFormatCellEventArgs = Nothing
        Dim colNumber As Integer
        ' This is the column's position in the table style's column collection, not in the data
        ' source, and the column-specific rules below depend on it.
        colNumber = Me.DataGridTableStyle.GridColumnStyles().IndexOf(Me)


        Dim monheadermatches As Boolean
        monheadermatches = False
        e = New DataGridFormatCellEventArgs(rowNum, colNumber, Me.GetColumnValueAtRow(source, rowNum))
        ' Handlers may fill in the brushes, font and flags on e; any brush left Nothing falls back
        ' to the one the grid passed in.
        RaiseEvent SetCellFormat(Me, e)

        Dim baseclassDraw As Boolean = True

        If Not e.BackBrush Is Nothing Then
            backBrush = e.BackBrush
        End If
        If Not e.ForeBrush Is Nothing Then
            foreBrush = e.ForeBrush
        End If

        If colNumber = 6 Then
            Me.Width = 125
        End If

        If colNumber = 12 Then
            If Not IsDBNull(Me.GetColumnValueAtRow(source, rowNum)) Then
                ' Only these four exact texts switch to the red brush; any other value keeps the
                ' current brush.
                If Me.GetColumnValueAtRow(source, rowNum) = "Locator is in Use" _
                                                              Or Me.GetColumnValueAtRow(source, rowNum) = "Invalid Locator" _
                                                              Or Me.GetColumnValueAtRow(source, rowNum) = "Domain not Authenticated" _
                                                              Or Me.GetColumnValueAtRow(source, rowNum) = "Invalid Password" Then
                    foreBrush = Brushes.Red
                End If
            End If
            monheadermatches = False
            Me.Width = 125

        End If
        ' A supplied font selects custom drawing: the background is filled, the text is cut to as
        ' many characters as roughly fit, and base drawing is skipped.
        If Not e.TextFont Is Nothing Then
            g.FillRectangle(backBrush, bounds)

            Const fudge As Integer = 2
            ' Any failure while measuring or reading the value is swallowed, so the cell shows
            ' only its filled background.
            Try
                Dim size As SizeF = g.MeasureString("c", e.TextFont, 20, StringFormat.GenericTypographic)
                ' The width of one "c", rounded up, serves as the per-character width. For
                ' example, 6.3 becomes 7, and a 100-pixel cell then fits 100/7 ≈ 14.3, which
                ' becomes 14 characters.
                Dim charsPerLine As Integer = Fix(Math.Ceiling(size.Width))
                Dim stringToDraw As String = Me.GetColumnValueAtRow(source, rowNum).ToString()
                Dim numCharsToDraw As Integer = Math.Min(stringToDraw.Length, bounds.Width / charsPerLine)

                Try
                    g.DrawString(stringToDraw.Substring(0, numCharsToDraw), e.TextFont, foreBrush, bounds.X, bounds.Y + fudge)
                Catch exc As Exception
                    Console.WriteLine(exc.Message.ToString)

                End Try
            Catch
            End Try


            baseclassDraw = False
        End If

        ' A handler can turn off base drawing even when it supplies no font.
        If Not e.UseBaseClassDrawing Then
            baseclassDraw = False
        End If

        If baseclassDraw = True Then
            MyBase.Paint(g, bounds, source, rowNum, backBrush, foreBrush, alignToRight)
        End If

        ' Disposal happens after drawing, so handlers can create a fresh brush or font for each
        ' cell and let the column release it.
        If Not e Is Nothing Then
            If e.BackBrushDispose = True Then
                e.BackBrush.Dispose()
            End If
            If e.ForeBrushDispose = True Then
                e.ForeBrush.Dispose()
            End If
            If e.TextFontDispose = True Then
                e.TextFont.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hides the column's editing text box and ignores any exception from reaching it.
    ''' </summary>
    Public Sub SetHide()
        Try
            MyBase.TextBox.Visible = False
        Catch ex As Exception

        End Try
    End Sub
End Class
