' Stand-in for Excel's Sheets and Worksheet objects (Microsoft.Office.Interop.Excel): Excel can't be had here.
' A worksheet is a ClosedXML worksheet of the workbook; ranges, names and the selection are read from it.
Imports ClosedXML.Excel

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>The sheets of a workbook, in tab order (all of them are worksheets here).</summary>
    Public Class Sheets
        Implements IEnumerable

        Private ReadOnly _book As Workbook

        Friend Sub New(book As Workbook)
            _book = book
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _book.X.Worksheets.Count
            End Get
        End Property

        ''' <summary>A sheet by its 1-based tab index or its name; an unknown one fails as in Excel.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                If TypeOf Index Is String Then Return _book.SheetByName(CStr(Index))
                Dim ordered = _book.OrderedSheets()
                Dim i = CInt(Index)
                If i < 1 OrElse i > ordered.Count Then Throw New Global.System.Runtime.InteropServices.COMException("Subscript out of range", &H8002000B)
                Return _book.Wrap(ordered(i - 1))
            End Get
        End Property

        ''' <summary>Adds Count new sheets (named SheetN) before Before, after After, or before the active sheet;
        ''' the last one added becomes the active sheet and is returned.</summary>
        Public Function Add(Optional Before As Object = Nothing, Optional After As Object = Nothing,
                            Optional Count As Object = Nothing, Optional Type As Object = Nothing) As Object
            Dim n = If(Application.IsMissingArg(Count), 1, CInt(Count))
            Dim added As Worksheet = Nothing
            For k = 1 To n
                Dim position As Integer
                If TypeOf After Is Worksheet Then
                    position = DirectCast(After, Worksheet).X.Position + 1
                ElseIf TypeOf Before Is Worksheet Then
                    position = DirectCast(Before, Worksheet).X.Position
                Else
                    position = DirectCast(_book.ActiveSheet, Worksheet).X.Position
                End If
                Dim number = _book.X.Worksheets.Count + 1
                While _book.X.Worksheets.Any(Function(s) String.Equals(s.Name, "Sheet" & number, StringComparison.OrdinalIgnoreCase))
                    number += 1
                End While
                added = _book.Wrap(_book.X.Worksheets.Add("Sheet" & number, position))
                If TypeOf After Is Worksheet Then After = added
            Next
            _book.SetActiveSheet(added)
            Return added
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _book.OrderedSheets().Select(Function(s) _book.Wrap(s)).ToList().GetEnumerator()
        End Function

    End Class

    Public Class Worksheet

        Private ReadOnly _book As Workbook
        Private _selection As IXLRange
        Private ReadOnly _shapes As New Dictionary(Of String, Shape)
        Private ReadOnly _ids As New Dictionary(Of String, String)

        ''' <summary>The ClosedXML worksheet that holds this sheet's cells.</summary>
        Friend ReadOnly X As IXLWorksheet

        Friend Sub New(book As Workbook, x As IXLWorksheet)
            _book = book
            Me.X = x
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return _book.Application
            End Get
        End Property

        Public ReadOnly Property Parent As Object
            Get
                Return _book
            End Get
        End Property

        Public Property Name As String
            Get
                Return X.Name
            End Get
            Set(value As String)
                X.Name = value
            End Set
        End Property

        Public ReadOnly Property Index As Integer
            Get
                Return _book.OrderedSheets().IndexOf(X) + 1
            End Get
        End Property

        Public Property Visible As XlSheetVisibility
            Get
                Select Case X.Visibility
                    Case XLWorksheetVisibility.Hidden : Return XlSheetVisibility.xlSheetHidden
                    Case XLWorksheetVisibility.VeryHidden : Return XlSheetVisibility.xlSheetVeryHidden
                    Case Else : Return XlSheetVisibility.xlSheetVisible
                End Select
            End Get
            Set(value As XlSheetVisibility)
                Select Case value
                    Case XlSheetVisibility.xlSheetHidden : X.Visibility = XLWorksheetVisibility.Hidden
                    Case XlSheetVisibility.xlSheetVeryHidden : X.Visibility = XLWorksheetVisibility.VeryHidden
                    Case Else : X.Visibility = XLWorksheetVisibility.Visible
                End Select
                ' Hiding the active sheet activates the next visible sheet (or the last one before it), as Excel does.
                If X.Visibility <> XLWorksheetVisibility.Visible AndAlso _book.ActiveSheet Is Me Then
                    Dim shown = _book.OrderedSheets().Where(Function(s) s.Visibility = XLWorksheetVisibility.Visible).ToList()
                    Dim [next] = If(shown.FirstOrDefault(Function(s) s.Position > X.Position), shown.LastOrDefault())
                    If [next] IsNot Nothing Then _book.SetActiveSheet(_book.Wrap([next]))
                End If
            End Set
        End Property

        ''' <summary>All cells of the sheet; Cells(row, column) is one cell.</summary>
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, X.Range(1, 1, XLHelper.MaxRowNumber, XLHelper.MaxColumnNumber))
            End Get
        End Property

        ''' <summary>A range by A1 address or name, or the rectangle spanning Cell1 and Cell2.</summary>
        Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Get
                Dim first = Resolve(Cell1)
                If Application.IsMissingArg(Cell2) Then Return first
                Return first.SpanTo(Resolve(Cell2))
            End Get
        End Property

        ''' <summary>From the first to the last cell that holds anything or is formatted (A1 on an empty sheet).</summary>
        Public ReadOnly Property UsedRange As Range
            Get
                Dim used = X.RangeUsed(XLCellsUsedOptions.All)
                If used Is Nothing Then Return New Range(Me, X.Range(1, 1, 1, 1))
                Return New Range(Me, used)
            End Get
        End Property

        ''' <summary>The names that belong to this sheet.</summary>
        Public ReadOnly Property Names As Names
            Get
                Return New Names(_book, Me)
            End Get
        End Property

        Public Sub Activate()
            _book.Activate()
            _book.SetActiveSheet(Me)
        End Sub

        Public Sub [Select](Optional Replace As Object = Nothing)
            Activate()
        End Sub

        ''' <summary>Deletes the sheet; the last visible sheet of a workbook can't be deleted.</summary>
        Public Sub Delete()
            If _book.X.Worksheets.Where(Function(s) s.Visibility = XLWorksheetVisibility.Visible).Count() <= 1 AndAlso
               X.Visibility = XLWorksheetVisibility.Visible Then
                Throw Application.ExcelError("A workbook must contain at least one visible worksheet.")
            End If
            _book.Forget(Me)
            X.Delete()
        End Sub

        Friend ReadOnly Property Book As Workbook
            Get
                Return _book
            End Get
        End Property

        Friend Property Selection As Range
            Get
                If _selection Is Nothing Then _selection = X.Range(1, 1, 1, 1)
                Return New Range(Me, _selection)
            End Get
            Set(value As Range)
                _selection = value.X
            End Set
        End Property

        ''' <summary>The shape of the comment on a cell (its size is kept here, per cell address).</summary>
        Friend Function CommentShape(address As String) As Shape
            Dim s As Shape = Nothing
            If Not _shapes.TryGetValue(address, s) Then
                s = New Shape()
                _shapes(address) = s
            End If
            Return s
        End Function

        ''' <summary>The ID given to a range (by its address).</summary>
        Friend Property RangeId(address As String) As String
            Get
                Dim id As String = Nothing
                Return If(_ids.TryGetValue(address, id), id, "")
            End Get
            Set(value As String)
                _ids(address) = value
            End Set
        End Property

        Friend Sub ForgetCommentShape(address As String)
            _shapes.Remove(address)
        End Sub

        Friend Function Resolve(reference As Object) As Range
            If TypeOf reference Is Range Then Return DirectCast(reference, Range)
            If TypeOf reference Is Name Then Return DirectCast(reference, Name).RefersToRange ' a Name stands for its cells
            Return RangeAddress.Resolve(Me, CStr(reference))
        End Function

    End Class

End Namespace
