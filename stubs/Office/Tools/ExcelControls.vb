' Stand-in for VSTO's Excel host items and controls (Microsoft.Office.Tools.Excel: ApplicationFactory, Worksheet,
' ControlCollection, NamedRange): VSTO can't be had here. A named range control is an Excel name of the workbook.

Namespace Microsoft.Office.Tools.Excel

    ''' <summary>The factory the runtime hands the add-in (Globals.Factory).</summary>
    Public Class ApplicationFactory
        Inherits Microsoft.Office.Tools.Factory

        Private ReadOnly _sheets As New Dictionary(Of Microsoft.Office.Interop.Excel.Worksheet, Worksheet)

        ''' <summary>The VSTO host item of a worksheet (the same one each time), or Nothing for Nothing.</summary>
        Public Function GetVstoObject(worksheet As Microsoft.Office.Interop.Excel.Worksheet) As Worksheet
            If worksheet Is Nothing Then Return Nothing
            Dim w As Worksheet = Nothing
            If Not _sheets.TryGetValue(worksheet, w) Then
                w = New Worksheet(worksheet)
                _sheets(worksheet) = w
            End If
            Return w
        End Function

    End Class

    Public Class Worksheet

        Private ReadOnly _inner As Microsoft.Office.Interop.Excel.Worksheet
        Private ReadOnly _controls As ControlCollection

        Friend Sub New(inner As Microsoft.Office.Interop.Excel.Worksheet)
            _inner = inner
            _controls = New ControlCollection(inner)
        End Sub

        Public ReadOnly Property InnerObject As Microsoft.Office.Interop.Excel.Worksheet
            Get
                Return _inner
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return _inner.Name
            End Get
        End Property

        Public ReadOnly Property Controls As ControlCollection
            Get
                Return _controls
            End Get
        End Property

        Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Microsoft.Office.Interop.Excel.Range
            Get
                Return _inner.Range(Cell1, Cell2)
            End Get
        End Property

    End Class

    ''' <summary>The host controls of a worksheet, by name.</summary>
    Public Class ControlCollection
        Implements IEnumerable

        Private ReadOnly _sheet As Microsoft.Office.Interop.Excel.Worksheet
        Private ReadOnly _controls As New Dictionary(Of String, NamedRange)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(sheet As Microsoft.Office.Interop.Excel.Worksheet)
            _sheet = sheet
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _controls.Count
            End Get
        End Property

        ''' <summary>Names range (an Excel name of the workbook) and keeps it as a control; a control of that name
        ''' already there fails, as in VSTO.</summary>
        Public Function AddNamedRange(range As Microsoft.Office.Interop.Excel.Range, name As String) As NamedRange
            If _controls.ContainsKey(name) Then Throw New ArgumentException("A control named '" & name & "' already exists.")
            Dim excelName = range.Worksheet.Book.Names.Add(name, range)
            Dim control As New NamedRange(excelName)
            _controls(name) = control
            Return control
        End Function

        ''' <summary>Removes the control of that name and its Excel name; False when there is none.</summary>
        Public Function Remove(name As String) As Boolean
            Dim control As NamedRange = Nothing
            If Not _controls.TryGetValue(name, control) Then Return False
            _controls.Remove(name)
            control.Delete()
            Return True
        End Function

        Public Function Contains(name As String) As Boolean
            Return _controls.ContainsKey(name)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _controls.Values.ToList().GetEnumerator()
        End Function

    End Class

    ''' <summary>A named range host control.</summary>
    Public Class NamedRange

        Private ReadOnly _name As Microsoft.Office.Interop.Excel.Name

        Friend Sub New(name As Microsoft.Office.Interop.Excel.Name)
            _name = name
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return _name.Name
            End Get
        End Property

        Public ReadOnly Property RefersTo As Object
            Get
                Return _name.RefersTo
            End Get
        End Property

        Public ReadOnly Property InnerObject As Microsoft.Office.Interop.Excel.Range
            Get
                Return _name.RefersToRange
            End Get
        End Property

        Public Sub Delete()
            _name.Delete()
        End Sub

    End Class

End Namespace
