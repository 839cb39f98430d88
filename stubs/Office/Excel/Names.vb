' Stand-in for Excel's Names and Name objects (Microsoft.Office.Interop.Excel): Excel can't be had here.
' Names are ClosedXML named ranges (of the workbook, or of one sheet), which ClosedXML moves along when cells are
' inserted or deleted and saves in the .xlsx.
Imports ClosedXML.Excel

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>The names of a workbook (its own and its sheets'), or of one sheet.</summary>
    Public Class Names
        Implements IEnumerable

        Private ReadOnly _book As Workbook
        Private ReadOnly _sheet As Worksheet

        Friend Sub New(book As Workbook, sheet As Worksheet)
            _book = book
            _sheet = sheet
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return All().Count
            End Get
        End Property

        ''' <summary>Defines (or redefines) a name for a Range or a reference such as "=Sheet1!$A$1". A name written
        ''' "Sheet1!Local", or added through a sheet's Names, belongs to that sheet.</summary>
        Public Function Add(Optional Name As Object = Nothing, Optional RefersTo As Object = Nothing, Optional Visible As Object = Nothing,
                            Optional MacroType As Object = Nothing, Optional ShortcutKey As Object = Nothing, Optional Category As Object = Nothing,
                            Optional NameLocal As Object = Nothing, Optional RefersToLocal As Object = Nothing,
                            Optional CategoryLocal As Object = Nothing, Optional RefersToR1C1 As Object = Nothing,
                            Optional RefersToR1C1Local As Object = Nothing) As Excel.Name
            Dim text = CStr(If(Application.IsMissingArg(Name), NameLocal, Name))
            Dim target = If(Application.IsMissingArg(RefersTo), RefersToLocal, RefersTo)
            Dim scope = _sheet
            Dim bang = text.LastIndexOf("!"c)
            If bang > 0 Then
                scope = _book.SheetByName(text.Substring(0, bang))
                text = text.Substring(bang + 1)
            End If
            Dim where As String
            If TypeOf target Is Range Then
                Dim r = DirectCast(target, Range)
                where = RangeAddress.QuoteSheet(r.Worksheet.Name) & "!" & r.Address()
            Else
                where = CStr(target).Trim().TrimStart("="c)
                If Not where.Contains("!") Then
                    Dim home = If(scope, DirectCast(_book.ActiveSheet, Worksheet))
                    where = RangeAddress.QuoteSheet(home.Name) & "!" & where
                End If
            End If
            Dim store = If(scope Is Nothing, _book.X.NamedRanges, scope.X.NamedRanges)
            If store.Contains(text) Then store.Delete(text)
            Return New Excel.Name(_book, scope, store.Add(text, where))
        End Function

        ''' <summary>A name by its 1-based index or its text ("Local" or "Sheet1!Local" for a sheet's name).</summary>
        Public Function Item(Optional Index As Object = Nothing, Optional IndexLocal As Object = Nothing, Optional RefersTo As Object = Nothing) As Excel.Name
            Dim key = If(Application.IsMissingArg(Index), IndexLocal, Index)
            Dim list = All()
            If TypeOf key Is String Then
                Dim text = CStr(key)
                Dim found = list.FirstOrDefault(Function(n) String.Equals(n.Name, text, StringComparison.OrdinalIgnoreCase))
                If found Is Nothing Then found = list.FirstOrDefault(Function(n) String.Equals(n.X.Name, text, StringComparison.OrdinalIgnoreCase))
                If found IsNot Nothing Then Return found
            ElseIf Not Application.IsMissingArg(key) Then
                Dim i = CInt(key)
                If i >= 1 AndAlso i <= list.Count Then Return list(i - 1)
            End If
            Throw Application.ExcelError("No name '" & Convert.ToString(key) & "'.")
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return All().GetEnumerator()
        End Function

        Private Function All() As List(Of Excel.Name)
            Dim list As New List(Of Excel.Name)
            If _sheet Is Nothing Then
                list.AddRange(_book.X.NamedRanges.Select(Function(n) New Excel.Name(_book, Nothing, n)))
                For Each s In _book.OrderedSheets()
                    Dim w = _book.Wrap(s)
                    list.AddRange(s.NamedRanges.Select(Function(n) New Excel.Name(_book, w, n)))
                Next
            Else
                list.AddRange(_sheet.X.NamedRanges.Select(Function(n) New Excel.Name(_book, _sheet, n)))
            End If
            Return list
        End Function

        ''' <summary>The name as a reference of sheet finds it: the sheet's own name first, then the workbook's.</summary>
        Friend Shared Function Find(book As Workbook, sheet As Worksheet, text As String) As Excel.Name
            If sheet IsNot Nothing AndAlso sheet.X.NamedRanges.Contains(text) Then
                Return New Excel.Name(book, sheet, sheet.X.NamedRanges.NamedRange(text))
            End If
            If book.X.NamedRanges.Contains(text) Then Return New Excel.Name(book, Nothing, book.X.NamedRanges.NamedRange(text))
            Return Nothing
        End Function

    End Class

    Public Class Name

        Private ReadOnly _book As Workbook
        Private ReadOnly _sheet As Worksheet

        Friend ReadOnly X As IXLNamedRange

        Friend Sub New(book As Workbook, sheet As Worksheet, x As IXLNamedRange)
            _book = book
            _sheet = sheet
            Me.X = x
        End Sub

        ''' <summary>The name; a sheet's name is written with its sheet ("'Cover Page'!Local").</summary>
        Public Property Name As String
            Get
                Return If(_sheet Is Nothing, X.Name, RangeAddress.QuoteSheet(_sheet.Name) & "!" & X.Name)
            End Get
            Set(value As String)
                X.Name = value.Substring(value.LastIndexOf("!"c) + 1)
            End Set
        End Property

        ''' <summary>What the name refers to, as a formula: "=Sheet1!$A$1:$B$2".</summary>
        Public Property RefersTo As Object
            Get
                Return "=" & X.RefersTo
            End Get
            Set(value As Object)
                X.RefersTo = CStr(value).Trim().TrimStart("="c)
            End Set
        End Property

        Public Property RefersToLocal As Object
            Get
                Return RefersTo
            End Get
            Set(value As Object)
                RefersTo = value
            End Set
        End Property

        Public ReadOnly Property RefersToRange As Range
            Get
                Dim first = X.Ranges.FirstOrDefault()
                If first Is Nothing Then Throw Application.ExcelError("The name '" & X.Name & "' refers to no cells.")
                Return New Range(_book.Wrap(first.Worksheet), first.AsRange())
            End Get
        End Property

        Public ReadOnly Property Value As String
            Get
                Return CStr(RefersTo)
            End Get
        End Property

        Public Sub Delete()
            If _sheet Is Nothing Then _book.X.NamedRanges.Delete(X.Name) Else _sheet.X.NamedRanges.Delete(X.Name)
        End Sub

    End Class

End Namespace
