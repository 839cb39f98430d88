' Stand-in for ExcelFormulaParser (outside code): an Excel formula read into its tokens.
Imports System.Collections.Generic
Imports System.Globalization

Namespace ExcelFormulaParser

    ''' <summary>
    ''' The tokens of one formula, in order. A text that does not start with "=" is a constant: one operand.
    ''' "=SUM(Sheet2!A1:B3)+LB(""FAX.Name"")" gives: Function Start "SUM", Operand Sheet "Sheet2", Operand Range
    ''' "A1:B3", Function Stop, OperatorInfix Math "+", Function Start "LB", Operand Text "FAX.Name", Function Stop.
    ''' </summary>
    Public Class ExcelFormula
        Implements IEnumerable(Of ExcelFormulaToken)

        Private Shared ReadOnly ErrorValues As String() = {"#NULL!", "#DIV/0!", "#VALUE!", "#REF!", "#NAME?", "#NUM!", "#N/A", "#GETTING_DATA"}

        Private ReadOnly _tokens As New List(Of ExcelFormulaToken)
        ' What each open "(" or "{" started: a function or a subexpression.
        Private ReadOnly _open As New Stack(Of ExcelFormulaTokenType)
        ' Characters of the operand being read.
        Private ReadOnly _pending As New System.Text.StringBuilder

        Public Sub New(ByVal formula As String)
            If formula Is Nothing Then formula = String.Empty
            If Not formula.StartsWith("=") Then
                If formula.Length > 0 Then AddOperand(formula, True)
                Return
            End If
            Tokenize(formula.Substring(1))
        End Sub

        Private Sub Tokenize(ByVal text As String)
            Dim i As Integer = 0
            While i < text.Length
                Dim c As Char = text(i)
                Select Case c
                    Case """"c
                        FlushOperand()
                        i = ReadQuoted(text, i, """"c, _pending)
                        Add(_pending.ToString(), ExcelFormulaTokenType.Operand, ExcelFormulaTokenSubtype.Text)
                        _pending.Clear()
                        Continue While
                    Case "'"c
                        ' A quoted sheet name, kept with its quotes so that name & "!" & cell is a reference again.
                        FlushOperand()
                        Dim name As New System.Text.StringBuilder
                        i = ReadQuoted(text, i, "'"c, name)
                        _pending.Append("'").Append(name.ToString().Replace("'", "''")).Append("'")
                        Continue While
                    Case "["c
                        ' A workbook name or a structured reference stays inside the operand.
                        Dim close As Integer = text.IndexOf("]"c, i)
                        If close < 0 Then close = text.Length - 1
                        _pending.Append(text, i, close - i + 1)
                        i = close + 1
                        Continue While
                    Case "#"c
                        If _pending.Length = 0 Then
                            Dim errorValue As String = Array.Find(ErrorValues, Function(v) String.Compare(text, i, v, 0, v.Length, True) = 0)
                            If errorValue IsNot Nothing Then
                                Add(text.Substring(i, errorValue.Length), ExcelFormulaTokenType.Operand, ExcelFormulaTokenSubtype.Error)
                                i += errorValue.Length
                                Continue While
                            End If
                        End If
                        _pending.Append(c)
                    Case "!"c
                        If _pending.Length > 0 Then
                            ' In this stub a sheet prefix such as "Sheet2" in "Sheet2!A1:B3"
                            ' becomes an operand token of its own, subtype Sheet, and the "!" is
                            ' dropped. The public ExcelFormulaParser has no Sheet subtype and
                            ' keeps "Sheet2!A1:B3" as one Range operand.
                            Add(_pending.ToString(), ExcelFormulaTokenType.Operand, ExcelFormulaTokenSubtype.Sheet)
                            _pending.Clear()
                        End If
                    Case " "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf
                        FlushOperand()
                        Dim start As Integer = i
                        While i < text.Length AndAlso Char.IsWhiteSpace(text(i))
                            i += 1
                        End While
                        AddWhitespace(text.Substring(start, i - start), i < text.Length AndAlso StartsOperand(text(i)))
                        Continue While
                    Case "("c
                        If _pending.Length > 0 Then
                            Add(_pending.ToString(), ExcelFormulaTokenType.Function, ExcelFormulaTokenSubtype.Start)
                            _pending.Clear()
                            _open.Push(ExcelFormulaTokenType.Function)
                        Else
                            Add(String.Empty, ExcelFormulaTokenType.Subexpression, ExcelFormulaTokenSubtype.Start)
                            _open.Push(ExcelFormulaTokenType.Subexpression)
                        End If
                    Case "{"c
                        FlushOperand()
                        Add("ARRAY", ExcelFormulaTokenType.Function, ExcelFormulaTokenSubtype.Start)
                        _open.Push(ExcelFormulaTokenType.Function)
                    Case ")"c, "}"c
                        FlushOperand()
                        If _open.Count = 0 Then Throw New FormatException("Unmatched """ & c & """ at position " & (i + 2) & ".")
                        Add(String.Empty, _open.Pop(), ExcelFormulaTokenSubtype.Stop)
                    Case ","c, ";"c
                        FlushOperand()
                        If _open.Count > 0 AndAlso _open.Peek() = ExcelFormulaTokenType.Function Then
                            Add(c.ToString(), ExcelFormulaTokenType.Argument, ExcelFormulaTokenSubtype.Nothing)
                        Else
                            Add(c.ToString(), ExcelFormulaTokenType.OperatorInfix, ExcelFormulaTokenSubtype.Union)
                        End If
                    Case "+"c, "-"c
                        If IsExponent() Then
                            _pending.Append(c)
                        Else
                            FlushOperand()
                            If EndsOperand() Then
                                Add(c.ToString(), ExcelFormulaTokenType.OperatorInfix, ExcelFormulaTokenSubtype.Math)
                            Else
                                Add(c.ToString(), ExcelFormulaTokenType.OperatorPrefix, ExcelFormulaTokenSubtype.Math)
                            End If
                        End If
                    Case "*"c, "/"c, "^"c
                        FlushOperand()
                        Add(c.ToString(), ExcelFormulaTokenType.OperatorInfix, ExcelFormulaTokenSubtype.Math)
                    Case "&"c
                        FlushOperand()
                        Add(c.ToString(), ExcelFormulaTokenType.OperatorInfix, ExcelFormulaTokenSubtype.Concatenation)
                    Case "%"c
                        FlushOperand()
                        Add(c.ToString(), ExcelFormulaTokenType.OperatorPostfix, ExcelFormulaTokenSubtype.Math)
                    Case "="c, "<"c, ">"c
                        FlushOperand()
                        Dim op As String = c.ToString()
                        If i + 1 < text.Length AndAlso ((c = "<"c AndAlso (text(i + 1) = ">"c OrElse text(i + 1) = "="c)) OrElse (c = ">"c AndAlso text(i + 1) = "="c)) Then
                            op &= text(i + 1)
                            i += 1
                        End If
                        Add(op, ExcelFormulaTokenType.OperatorInfix, ExcelFormulaTokenSubtype.Logical)
                    Case Else
                        _pending.Append(c)
                End Select
                i += 1
            End While
            FlushOperand()
            If _open.Count > 0 Then Throw New FormatException("The formula has " & _open.Count & " unclosed ""("".")
        End Sub

        ''' <summary>
        ''' Reads a quoted run from its opening quote; a doubled quote stands for one. Returns the index after it.
        ''' </summary>
        Private Shared Function ReadQuoted(ByVal text As String, ByVal start As Integer, ByVal quote As Char, ByVal into As System.Text.StringBuilder) As Integer
            Dim i As Integer = start + 1
            While i < text.Length
                If text(i) = quote Then
                    If i + 1 < text.Length AndAlso text(i + 1) = quote Then
                        into.Append(quote)
                        i += 2
                        Continue While
                    End If
                    Return i + 1
                End If
                into.Append(text(i))
                i += 1
            End While
            Return i
        End Function

        ' True where the operand read so far is a number's mantissa and "E", as in 1.5E+3.
        Private Function IsExponent() As Boolean
            Dim s As String = _pending.ToString()
            Return s.Length > 1 AndAlso (s.EndsWith("E") OrElse s.EndsWith("e")) AndAlso
                Double.TryParse(s.Substring(0, s.Length - 1), NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture, Nothing)
        End Function

        ' True where the last token (whitespace aside) ends a value, so that what follows is an infix operator.
        Private Function EndsOperand() As Boolean
            For k As Integer = _tokens.Count - 1 To 0 Step -1
                Dim t As ExcelFormulaToken = _tokens(k)
                If t.Type = ExcelFormulaTokenType.Whitespace Then Continue For
                Return t.Type = ExcelFormulaTokenType.Operand OrElse t.Type = ExcelFormulaTokenType.OperatorPostfix OrElse
                    ((t.Type = ExcelFormulaTokenType.Function OrElse t.Type = ExcelFormulaTokenType.Subexpression) AndAlso t.Subtype = ExcelFormulaTokenSubtype.Stop)
            Next
            Return False
        End Function

        Private Shared Function StartsOperand(ByVal c As Char) As Boolean
            Return Char.IsLetterOrDigit(c) OrElse "$'""([{#_\.".IndexOf(c) >= 0
        End Function

        ' A space between two values is Excel's intersection operator; any other run of spaces is whitespace.
        Private Sub AddWhitespace(ByVal space As String, ByVal beforeOperand As Boolean)
            If beforeOperand AndAlso EndsOperand() Then
                Add(space, ExcelFormulaTokenType.OperatorInfix, ExcelFormulaTokenSubtype.Intersection)
            Else
                Add(space, ExcelFormulaTokenType.Whitespace, ExcelFormulaTokenSubtype.Nothing)
            End If
        End Sub

        Private Sub FlushOperand()
            If _pending.Length = 0 Then Return
            AddOperand(_pending.ToString(), False)
            _pending.Clear()
        End Sub

        ' An operand is a logical, a number or else a reference (a range or a name); a constant is text otherwise.
        Private Sub AddOperand(ByVal value As String, ByVal constant As Boolean)
            Dim subtype As ExcelFormulaTokenSubtype
            If String.Equals(value, "TRUE", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(value, "FALSE", StringComparison.OrdinalIgnoreCase) Then
                subtype = ExcelFormulaTokenSubtype.Logical
            ElseIf Double.TryParse(value, NumberStyles.Float, CultureInfo.InvariantCulture, Nothing) Then
                subtype = ExcelFormulaTokenSubtype.Number
            ElseIf constant Then
                subtype = ExcelFormulaTokenSubtype.Text
            Else
                subtype = ExcelFormulaTokenSubtype.Range
            End If
            Add(value, ExcelFormulaTokenType.Operand, subtype)
        End Sub

        Private Sub Add(ByVal value As String, ByVal type As ExcelFormulaTokenType, ByVal subtype As ExcelFormulaTokenSubtype)
            _tokens.Add(New ExcelFormulaToken(value, type, subtype))
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of ExcelFormulaToken) Implements IEnumerable(Of ExcelFormulaToken).GetEnumerator
            Return _tokens.GetEnumerator()
        End Function

        Private Function GetEnumeratorUntyped() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _tokens.GetEnumerator()
        End Function

    End Class

End Namespace
