''' <summary>
''' Handler signature for cell formatting; sender is untyped, e carries the arguments.
''' </summary>
Public Delegate Sub FormatCellEventHandler( _
            ByVal sender As Object, _
            ByVal e As DataGridFormatCellEventArgs)

''' <summary>
''' One cell about to be painted: the handler may set brushes and a font for it, flag them for
''' disposal after the paint, or turn the base drawing off.
''' </summary>
Public Class DataGridFormatCellEventArgs
    Inherits EventArgs

    Public Row As Integer
    Public Column As Integer
    Public CurrentCellValue As Object
    Public TextFont As Font
    Public ForeBrush As Brush
    Public BackBrush As Brush
    Public UseBaseClassDrawing As Boolean = True
    Public TextFontDispose As Boolean
    Public ForeBrushDispose As Boolean
    Public BackBrushDispose As Boolean

    Public Sub New(ByVal row As Integer, ByVal col As Integer, ByVal cellValue As Object)
        Me.Row = row
        Me.Column = col
        Me.CurrentCellValue = cellValue
    End Sub
End Class
