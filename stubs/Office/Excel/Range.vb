' Stand-in for Excel's Range object (Microsoft.Office.Interop.Excel.Range): Excel can't be had here.
' A range is a rectangle of a ClosedXML worksheet; ClosedXML keeps the cells and evaluates their formulas, and moves
' ranges, names and formula references when cells are inserted or deleted.
Imports System.Globalization
Imports ClosedXML.Excel

Namespace Microsoft.Office.Interop.Excel

    Public Class Range
        Implements IEnumerable

        ''' <summary>What Item, Count and For Each walk: the cells, the rows (Rows) or the columns (Columns).</summary>
        Private Enum Walk
            Cells
            Rows
            Columns
        End Enum

        Private ReadOnly _sheet As Worksheet
        Private ReadOnly _walk As Walk

        ''' <summary>The ClosedXML range this range stands for.</summary>
        Friend ReadOnly X As IXLRange

        Friend Sub New(sheet As Worksheet, x As IXLRange)
            Me.New(sheet, x, Walk.Cells)
        End Sub

        Private Sub New(sheet As Worksheet, x As IXLRange, walk As Walk)
            _sheet = sheet
            Me.X = x
            _walk = walk
        End Sub

#Region "Where it is"

        Public ReadOnly Property Application As Application
            Get
                Return _sheet.Application
            End Get
        End Property

        Public ReadOnly Property Worksheet As Worksheet
            Get
                Return _sheet
            End Get
        End Property

        Public ReadOnly Property Parent As Object
            Get
                Return _sheet
            End Get
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Return Top
            End Get
        End Property

        Public ReadOnly Property Column As Integer
            Get
                Return Left
            End Get
        End Property

        ''' <summary>The number of cells (of rows for Rows, of columns for Columns).</summary>
        Public ReadOnly Property Count As Integer
            Get
                Select Case _walk
                    Case Walk.Rows : Return RowCount
                    Case Walk.Columns : Return ColumnCount
                    Case Else : Return RowCount * ColumnCount
                End Select
            End Get
        End Property

        ''' <summary>The range's address: $A$1, $A$1:$B$3, $2:$2, $C:$C; relative parts without $, R1C1 style,
        ''' or with workbook and sheet ([Book1.xlsx]Sheet1!$A$1) when External is True.</summary>
        Public ReadOnly Property Address(Optional RowAbsolute As Object = Nothing, Optional ColumnAbsolute As Object = Nothing,
                                         Optional ReferenceStyle As Object = Nothing, Optional External As Object = Nothing,
                                         Optional RelativeTo As Object = Nothing) As String
            Get
                Dim rowAbs = Application.IsMissingArg(RowAbsolute) OrElse CBool(RowAbsolute)
                Dim colAbs = Application.IsMissingArg(ColumnAbsolute) OrElse CBool(ColumnAbsolute)
                Dim r1c1 = Not Application.IsMissingArg(ReferenceStyle) AndAlso CInt(ReferenceStyle) = XlReferenceStyle.xlR1C1
                Dim origin = If(TypeOf RelativeTo Is Range, DirectCast(RelativeTo, Range), Nothing)
                Dim text = RangeAddress.Format(Top, Left, Bottom, Right, rowAbs, colAbs, r1c1,
                                               If(origin Is Nothing, 1, origin.Top), If(origin Is Nothing, 1, origin.Left))
                If Not Application.IsMissingArg(External) AndAlso CBool(External) Then
                    text = RangeAddress.QuoteSheet("[" & _sheet.Book.Name & "]" & _sheet.Name) & "!" & text
                End If
                Return text
            End Get
        End Property

#End Region

#Region "Parts of it"

        ''' <summary>The cells of the range; Cells(row, column) counts from the range's top left cell.</summary>
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(_sheet, X, Walk.Cells)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(_sheet, X, Walk.Rows)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(_sheet, X, Walk.Columns)
            End Get
        End Property

        Public ReadOnly Property EntireRow As Range
            Get
                Return New Range(_sheet, _sheet.X.Range(Top, 1, Bottom, XLHelper.MaxColumnNumber))
            End Get
        End Property

        Public ReadOnly Property EntireColumn As Range
            Get
                Return New Range(_sheet, _sheet.X.Range(1, Left, XLHelper.MaxRowNumber, Right))
            End Get
        End Property

        ''' <summary>Item(row, column) is the cell at that offset from the top left cell (1-based); Item(n) is the
        ''' n-th cell row by row, or the n-th row or column of Rows and Columns. Setting it sets that cell's value.</summary>
        Default Public Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Object
            Get
                Return ItemRange(RowIndex, ColumnIndex)
            End Get
            Set(value As Object)
                ItemRange(RowIndex, ColumnIndex).Value = value
            End Set
        End Property

        Private Function ItemRange(RowIndex As Object, ColumnIndex As Object) As Range
            If TypeOf RowIndex Is String AndAlso Application.IsMissingArg(ColumnIndex) Then
                Dim rel = RangeAddress.ParseA1(CStr(RowIndex))
                If rel Is Nothing Then Throw Application.ExcelError("Bad address: " & CStr(RowIndex))
                Return Area(Top + rel(0) - 1, Left + rel(1) - 1, Top + rel(2) - 1, Left + rel(3) - 1)
            End If
            Dim i = CInt(RowIndex)
            If Not Application.IsMissingArg(ColumnIndex) Then
                Return Area(Top + i - 1, Left + CInt(ColumnIndex) - 1, Top + i - 1, Left + CInt(ColumnIndex) - 1)
            End If
            Select Case _walk
                Case Walk.Rows : Return Area(Top + i - 1, Left, Top + i - 1, Right)
                Case Walk.Columns : Return Area(Top, Left + i - 1, Bottom, Left + i - 1)
                Case Else
                    Dim r = (i - 1) \ ColumnCount, c = (i - 1) Mod ColumnCount
                    Return Area(Top + r, Left + c, Top + r, Left + c)
            End Select
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim parts As New List(Of Range)
            For i = 1 To Count
                parts.Add(ItemRange(i, Nothing))
            Next
            Return parts.GetEnumerator()
        End Function

#End Region

#Region "Contents"

        ''' <summary>The cell's value (a formula's result; Nothing when empty), or a 1-based 2-D array for more than
        ''' one cell. Setting a text that starts with "=" enters a formula; an array fills the cells one by one.</summary>
        Public Property Value(Optional RangeValueDataType As Object = Nothing) As Object
            Get
                Return Read(Function(c) CellValue(c, False))
            End Get
            Set(value As Object)
                Assign(value)
            End Set
        End Property

        ''' <summary>As Value, with dates as serial numbers.</summary>
        Public Property Value2 As Object
            Get
                Return Read(Function(c) CellValue(c, True))
            End Get
            Set(value As Object)
                Assign(value)
            End Set
        End Property

        ''' <summary>"=..." for a formula, the constant as text otherwise ("" when empty).</summary>
        Public Property Formula As Object
            Get
                Return Read(AddressOf CellFormula)
            End Get
            Set(value As Object)
                Assign(value)
            End Set
        End Property

        ''' <summary>The first cell's value as shown.</summary>
        Public ReadOnly Property Text As Object
            Get
                Dim cell = X.FirstCell()
                If Not cell.HasFormula Then Return cell.GetFormattedString()
                ' A formula's result is turned to text without the cell's number format. With
                ' format "0.00", =1/3 reads 0.333333333333333 here, where Excel shows 0.33.
                Dim v = CellValue(cell, False)
                If TypeOf v Is Integer Then Return If(CInt(v) = -2146826259, "#NAME?", "#VALUE!")
                Return Convert.ToString(v, CultureInfo.CurrentCulture)
            End Get
        End Property

        Public Property NumberFormat As Object
            Get
                Dim nf = X.FirstCell().Style.NumberFormat
                If Not String.IsNullOrEmpty(nf.Format) Then Return nf.Format
                ' Built-in formats other than the five ids below come back as "General" in this
                ' stub, whereas Excel returns the format the id stands for.
                Select Case nf.NumberFormatId
                    Case 1 : Return "0"
                    Case 2 : Return "0.00"
                    Case 9 : Return "0%"
                    Case 10 : Return "0.00%"
                    Case 14 : Return "m/d/yyyy"
                    Case Else : Return "General"
                End Select
            End Get
            Set(value As Object)
                X.Style.NumberFormat.Format = CStr(value)
            End Set
        End Property

        Public Property ID As String
            Get
                Return _sheet.RangeId(Address())
            End Get
            Set(value As String)
                _sheet.RangeId(Address()) = value
            End Set
        End Property

        ''' <summary>Empties the cells: contents, formats and comments.</summary>
        Public Function Clear() As Object
            ForEachCell(Sub(c) _sheet.ForgetCommentShape(c.Address.ToStringRelative()))
            X.Clear(XLClearOptions.All)
            Changed()
            Return True
        End Function

        Public Function ClearContents() As Object
            X.Clear(XLClearOptions.Contents)
            Changed()
            Return True
        End Function

        Public Sub ClearComments()
            ForEachCell(Sub(c) _sheet.ForgetCommentShape(c.Address.ToStringRelative()))
            X.Clear(XLClearOptions.Comments)
        End Sub

#End Region

#Region "Look"

        Public ReadOnly Property Font As Font
            Get
                Return New Font(X.Style.Font)
            End Get
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(X)
            End Get
        End Property

        Public Property ColumnWidth As Object
            Get
                ' When the columns of the range differ in width, this stub returns the first
                ' column's width, whereas Excel returns Null.
                Return _sheet.X.Column(Left).Width
            End Get
            Set(value As Object)
                For c = Left To Right
                    _sheet.X.Column(c).Width = CDbl(value)
                Next
            End Set
        End Property

        Public Property RowHeight As Object
            Get
                ' When the rows of the range differ in height, this stub returns the first row's
                ' height, whereas Excel returns Null.
                Return _sheet.X.Row(Top).Height
            End Get
            Set(value As Object)
                For r = Top To Bottom
                    _sheet.X.Row(r).Height = CDbl(value)
                Next
            End Set
        End Property

#End Region

#Region "Comments"

        ''' <summary>The first cell's comment, or Nothing.</summary>
        Public ReadOnly Property Comment As Comment
            Get
                Dim cell = X.FirstCell()
                If Not cell.HasComment Then Return Nothing
                Return New Comment(Me.Cells(1, 1))
            End Get
        End Property

        ''' <summary>Gives the first cell a comment; fails, as in Excel, when it has one.</summary>
        Public Function AddComment(Optional Text As Object = Nothing) As Comment
            Dim cell = X.FirstCell()
            If cell.HasComment Then Throw Application.ExcelError("The cell already has a comment.")
            cell.Comment.AddText(If(Application.IsMissingArg(Text), "", CStr(Text)))
            Return New Comment(Me.Cells(1, 1))
        End Function

#End Region

#Region "Moving cells"

        ''' <summary>Inserts blank cells of this range's size, moving the cells down (xlShiftDown) or right
        ''' (xlShiftToRight); whole rows and columns move as rows and columns.</summary>
        Public Function Insert(Optional Shift As Object = Nothing, Optional CopyOrigin As Object = Nothing) As Object
            ' CopyOrigin is ignored here; in Excel it chooses whether the inserted cells take
            ' their formats from the cells above/left or below/right.
            Dim t = Top, l = Left, b = Bottom, r = Right
            If IsEntireRow Then
                _sheet.X.Row(Top).InsertRowsAbove(RowCount)
            ElseIf IsEntireColumn Then
                _sheet.X.Column(Left).InsertColumnsBefore(ColumnCount)
            ElseIf ShiftsRight(Shift) Then
                X.InsertColumnsBefore(ColumnCount)
            Else
                X.InsertRowsAbove(RowCount)
            End If
            Area(t, l, b, r).Changed()
            Return True
        End Function

        ''' <summary>Deletes the cells, moving the cells below up (xlShiftUp) or those at the right left.</summary>
        Public Function Delete(Optional Shift As Object = Nothing) As Object
            Dim t = Top, l = Left, b = Bottom, r = Right
            If IsEntireRow Then
                _sheet.X.Rows(Top, Bottom).Delete()
            ElseIf IsEntireColumn Then
                _sheet.X.Columns(Left, Right).Delete()
            ElseIf (Application.IsMissingArg(Shift) AndAlso RowCount > ColumnCount) OrElse
                   (Not Application.IsMissingArg(Shift) AndAlso CInt(Shift) = XlDeleteShiftDirection.xlShiftToLeft) Then
                X.Delete(XLShiftDeletedCells.ShiftCellsLeft)
            Else
                X.Delete(XLShiftDeletedCells.ShiftCellsUp)
            End If
            Area(t, l, b, r).Changed()
            Return True
        End Function

        ''' <summary>Copies values, formulas (their relative references moved along), formats and comments to
        ''' Destination's top left cell.</summary>
        Public Function Copy(Optional Destination As Object = Nothing) As Object
            ' Without a Destination this stub copies nothing and returns True, whereas Excel
            ' copies the range to the Clipboard.
            If TypeOf Destination Is Range Then
                Dim target = DirectCast(Destination, Range)
                X.CopyTo(target.X.FirstCell())
                target.Area(target.Top, target.Left, target.Top + RowCount - 1, target.Left + ColumnCount - 1).Changed()
            End If
            Return True
        End Function

        ''' <summary>Makes the range's sheet active and the range its selection.</summary>
        Public Function [Select]() As Object
            ' This stub switches to the range's sheet first, whereas Excel's Select fails with a
            ' run-time error when the range's sheet is not the active one.
            _sheet.Activate()
            _sheet.Selection = Me
            Return True
        End Function

        ''' <summary>
        ''' Activate does exactly what Select does here. In Excel, activating a cell inside the
        ''' current selection moves only the active cell, and activating a range on an inactive
        ''' sheet fails.
        ''' </summary>
        Public Function Activate() As Object
            Return [Select]()
        End Function

#End Region

#Region "Helpers"

        Friend ReadOnly Property Top As Integer
            Get
                Return X.RangeAddress.FirstAddress.RowNumber
            End Get
        End Property

        Friend ReadOnly Property Left As Integer
            Get
                Return X.RangeAddress.FirstAddress.ColumnNumber
            End Get
        End Property

        Friend ReadOnly Property Bottom As Integer
            Get
                Return X.RangeAddress.LastAddress.RowNumber
            End Get
        End Property

        Friend ReadOnly Property Right As Integer
            Get
                Return X.RangeAddress.LastAddress.ColumnNumber
            End Get
        End Property

        Private ReadOnly Property RowCount As Integer
            Get
                Return Bottom - Top + 1
            End Get
        End Property

        Private ReadOnly Property ColumnCount As Integer
            Get
                Return Right - Left + 1
            End Get
        End Property

        Private ReadOnly Property IsEntireRow As Boolean
            Get
                Return Left = 1 AndAlso Right = XLHelper.MaxColumnNumber
            End Get
        End Property

        Private ReadOnly Property IsEntireColumn As Boolean
            Get
                Return Top = 1 AndAlso Bottom = XLHelper.MaxRowNumber
            End Get
        End Property

        Private Function ShiftsRight(shift As Object) As Boolean
            If Application.IsMissingArg(shift) Then Return RowCount > ColumnCount
            Return CInt(shift) = XlInsertShiftDirection.xlShiftToRight
        End Function

        Friend Function Area(top As Integer, left As Integer, bottom As Integer, right As Integer) As Range
            Return New Range(_sheet, _sheet.X.Range(top, left, bottom, right))
        End Function

        ''' <summary>The cells both ranges hold, or Nothing.</summary>
        Friend Function IntersectWith(other As Range) As Range
            If other Is Nothing OrElse other._sheet IsNot _sheet Then Return Nothing
            Dim t = Math.Max(Top, other.Top), l = Math.Max(Left, other.Left)
            Dim b = Math.Min(Bottom, other.Bottom), r = Math.Min(Right, other.Right)
            If t > b OrElse l > r Then Return Nothing
            Return Area(t, l, b, r)
        End Function

        ''' <summary>The smallest rectangle holding both ranges.</summary>
        Friend Function SpanTo(other As Range) As Range
            Return Area(Math.Min(Top, other.Top), Math.Min(Left, other.Left), Math.Max(Bottom, other.Bottom), Math.Max(Right, other.Right))
        End Function

        Private Sub ForEachCell(action As Action(Of IXLCell))
            ' Only the first 10000 rows and 1000 columns are visited. A single value written to a
            ' larger range, such as a whole column, fills only that corner in this stub, whereas
            ' Excel fills every cell. The same bound limits what Clear, ClearComments and the Undo
            ' record cover.
            For r = Top To Math.Min(Bottom, Top + 9999)
                For c = Left To Math.Min(Right, Left + 999)
                    action(_sheet.X.Cell(r, c))
                Next
            Next
        End Sub

        Private Function Read(one As Func(Of IXLCell, Object)) As Object
            If RowCount = 1 AndAlso ColumnCount = 1 Then Return one(X.FirstCell())
            Dim grid = Array.CreateInstance(GetType(Object), New Integer() {RowCount, ColumnCount}, New Integer() {1, 1})
            For r = 1 To RowCount
                For c = 1 To ColumnCount
                    grid.SetValue(one(_sheet.X.Cell(Top + r - 1, Left + c - 1)), r, c)
                Next
            Next
            Return grid
        End Function

        ''' <summary>Writes a value, formula or array into the cells, keeps what they held for Application.Undo
        ''' and raises SheetChange.</summary>
        Private Sub Assign(value As Object)
            Dim before As New List(Of KeyValuePair(Of Range, Object))
            ForEachCell(Sub(c) before.Add(New KeyValuePair(Of Range, Object)(Area(c.Address.RowNumber, c.Address.ColumnNumber, c.Address.RowNumber, c.Address.ColumnNumber), CellFormula(c))))
            Dim grid = TryCast(value, Array)
            If grid IsNot Nothing AndAlso grid.Rank = 2 Then
                ' Cells beyond the array's rows or columns keep their old contents here. Excel
                ' fills such cells with #N/A when a smaller array is assigned to a larger range.
                For r = 0 To Math.Min(grid.GetLength(0), RowCount) - 1
                    For c = 0 To Math.Min(grid.GetLength(1), ColumnCount) - 1
                        SetCell(_sheet.X.Cell(Top + r, Left + c), grid.GetValue(grid.GetLowerBound(0) + r, grid.GetLowerBound(1) + c))
                    Next
                Next
            ElseIf grid IsNot Nothing AndAlso grid.Rank = 1 Then
                For c = 0 To Math.Min(grid.Length, ColumnCount) - 1
                    For r = Top To Bottom
                        SetCell(_sheet.X.Cell(r, Left + c), grid.GetValue(grid.GetLowerBound(0) + c))
                    Next
                Next
            Else
                ForEachCell(Sub(c) SetCell(c, value))
            End If
            ' Changes made by code can be reversed with Application.Undo in this stub, whereas
            ' Excel's Undo does not undo changes made from code.
            _sheet.Application.RememberUndo(before)
            Changed()
        End Sub

        ''' <summary>Writes what Undo kept, without keeping it again.</summary>
        Friend Sub PutContent(content As Object)
            ForEachCell(Sub(c) SetCell(c, content))
        End Sub

        Friend Sub Changed()
            _sheet.Application.OnSheetChange(_sheet, Me)
        End Sub

        Private Shared Sub SetCell(cell As IXLCell, value As Object)
            If value Is Nothing OrElse TypeOf value Is DBNull OrElse (TypeOf value Is String AndAlso CStr(value) = "") Then
                cell.Clear(XLClearOptions.Contents)
            ElseIf TypeOf value Is String AndAlso CStr(value).StartsWith("=") AndAlso CStr(value).Length > 1 Then
                cell.FormulaA1 = CStr(value).Substring(1)
            Else
                If cell.HasFormula Then cell.FormulaA1 = ""
                cell.Value = value
            End If
        End Sub

        Private Shared Function CellValue(cell As IXLCell, serialDates As Boolean) As Object
            Dim v As Object
            If cell.HasFormula Then
                ' Whatever exception the formula's evaluation throws becomes one of only two
                ' codes. Text shows them as #NAME? or #VALUE!, where Excel would give the matching
                ' error, such as #DIV/0! or #N/A.
                Try
                    v = cell.Value
                Catch ex As Exception
                    ' A formula Excel can't work out gives an error value (#NAME? for an unknown function).
                    Return If(ex.GetType().Name.Contains("Name"), -2146826259, -2146826273)
                End Try
            ElseIf cell.IsEmpty() Then
                Return Nothing
            Else
                v = cell.Value
            End If
            If TypeOf v Is String AndAlso CStr(v) = "" Then Return Nothing
            If serialDates AndAlso TypeOf v Is Date Then Return CDate(v).ToOADate()
            Return v
        End Function

        Private Shared Function CellFormula(cell As IXLCell) As Object
            If cell.HasFormula Then Return "=" & cell.FormulaA1
            If cell.IsEmpty() Then Return ""
            Dim v = cell.Value
            If TypeOf v Is Double Then Return CDbl(v).ToString(CultureInfo.InvariantCulture)
            If TypeOf v Is Boolean Then Return If(CBool(v), "TRUE", "FALSE")
            Return Convert.ToString(v, CultureInfo.InvariantCulture)
        End Function

#End Region

    End Class

    ''' <summary>Reading and writing A1 addresses.</summary>
    Friend Module RangeAddress

        ''' <summary>A range by address ("A1", "$A$1:$B$3", "A:A", "2:2", "'Cover Page'!$A$1", "=Sheet1!A1") or by
        ''' name (a name of the sheet first, then one of the workbook).</summary>
        Function Resolve(sheet As Worksheet, reference As String) As Range
            Dim t = If(reference, "").Trim()
            If t.StartsWith("=") Then t = t.Substring(1).Trim()
            Dim target = sheet
            Dim bang = t.LastIndexOf("!"c)
            If bang > 0 Then
                target = sheet.Book.SheetByName(t.Substring(0, bang))
                t = t.Substring(bang + 1)
            End If
            Dim a = ParseA1(t)
            If a IsNot Nothing Then Return New Range(target, target.X.Range(a(0), a(1), a(2), a(3)))
            Dim found = Names.Find(sheet.Book, target, t)
            If found IsNot Nothing Then Return found.RefersToRange
            Throw Application.ExcelError("Method 'Range' failed: '" & reference & "' is not an address or a name.")
        End Function

        ''' <summary>{top, left, bottom, right} of an A1 address of one sheet, or Nothing.</summary>
        Function ParseA1(text As String) As Integer()
            Dim parts = text.Replace("$", "").Split(":"c)
            If parts.Length > 2 OrElse parts(0) = "" Then Return Nothing
            Dim p1 = ParsePart(parts(0))
            Dim p2 = If(parts.Length = 2, ParsePart(parts(1)), p1)
            If p1 Is Nothing OrElse p2 Is Nothing Then Return Nothing
            ' A lone "A" or "2" is no address; "A:B" and "2:3" are whole columns and rows.
            If parts.Length = 1 AndAlso (p1(0) = 0 OrElse p1(1) = 0) Then Return Nothing
            If (p1(0) = 0) <> (p2(0) = 0) OrElse (p1(1) = 0) <> (p2(1) = 0) Then Return Nothing
            Dim top = If(p1(0) = 0, 1, Math.Min(p1(0), p2(0))), bottom = If(p1(0) = 0, XLHelper.MaxRowNumber, Math.Max(p1(0), p2(0)))
            Dim left = If(p1(1) = 0, 1, Math.Min(p1(1), p2(1))), right = If(p1(1) = 0, XLHelper.MaxColumnNumber, Math.Max(p1(1), p2(1)))
            Return New Integer() {top, left, bottom, right}
        End Function

        ''' <summary>{row, column} of "B3", "B" (row 0) or "3" (column 0), or Nothing.</summary>
        Private Function ParsePart(part As String) As Integer()
            Dim i = 0
            While i < part.Length AndAlso Char.IsLetter(part(i)) AndAlso part(i) < "{"c
                i += 1
            End While
            Dim letters = part.Substring(0, i), digits = part.Substring(i)
            If letters.Length > 3 OrElse (digits <> "" AndAlso Not digits.All(AddressOf Char.IsDigit)) Then Return Nothing
            Dim col = 0
            For Each ch In letters.ToUpperInvariant()
                col = col * 26 + (AscW(ch) - AscW("A"c) + 1)
            Next
            Dim row = If(digits = "", 0, CInt(Math.Min(Long.Parse(digits), Integer.MaxValue)))
            If col > XLHelper.MaxColumnNumber OrElse row > XLHelper.MaxRowNumber OrElse (digits <> "" AndAlso row = 0) Then Return Nothing
            Return New Integer() {row, col}
        End Function

        Function ColumnLetters(column As Integer) As String
            Dim s = ""
            While column > 0
                Dim m = (column - 1) Mod 26
                s = ChrW(AscW("A"c) + m) & s
                column = (column - 1) \ 26
            End While
            Return s
        End Function

        Function Format(top As Integer, left As Integer, bottom As Integer, right As Integer, rowAbs As Boolean, colAbs As Boolean,
                        r1c1 As Boolean, originRow As Integer, originColumn As Integer) As String
            Dim rowPart = Function(r As Integer) If(r1c1, If(rowAbs, "R" & r, "R[" & (r - originRow) & "]"), If(rowAbs, "$", "") & r)
            Dim colPart = Function(c As Integer) If(r1c1, If(colAbs, "C" & c, "C[" & (c - originColumn) & "]"), If(colAbs, "$", "") & ColumnLetters(c))
            If left = 1 AndAlso right = XLHelper.MaxColumnNumber Then Return rowPart(top) & ":" & rowPart(bottom)
            If top = 1 AndAlso bottom = XLHelper.MaxRowNumber Then Return colPart(left) & ":" & colPart(right)
            Dim first = If(r1c1, rowPart(top) & colPart(left), colPart(left) & rowPart(top))
            If top = bottom AndAlso left = right Then Return first
            Return first & ":" & If(r1c1, rowPart(bottom) & colPart(right), colPart(right) & rowPart(bottom))
        End Function

        ''' <summary>A sheet name as a reference writes it: quoted when it holds anything but letters, digits and _.</summary>
        Function QuoteSheet(name As String) As String
            If name.All(Function(ch) Char.IsLetterOrDigit(ch) OrElse ch = "_"c OrElse ch = "."c OrElse ch = "["c OrElse ch = "]"c) Then Return name
            Return "'" & name.Replace("'", "''") & "'"
        End Function

    End Module

End Namespace
