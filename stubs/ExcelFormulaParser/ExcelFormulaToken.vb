' Stand-in for ExcelFormulaParser (outside code): one token of an Excel formula and the kinds of tokens.
Namespace ExcelFormulaParser

    ''' <summary>
    ''' What a token is in the formula's grammar.
    ''' </summary>
    Public Enum ExcelFormulaTokenType
        Noop
        Operand
        [Function]
        Subexpression
        Argument
        OperatorPrefix
        OperatorInfix
        OperatorPostfix
        Whitespace
        Unknown
    End Enum

    ''' <summary>
    ''' The finer kind of a token. Operands: Text, Number, Logical, Error, Range (a reference or a name) and Sheet
    ''' (the sheet part of "Sheet2!A1:B3", given as a token of its own before the Range "A1:B3").
    ''' Functions and subexpressions: Start and Stop. Operators: Math, Concatenation, Logical, Intersection, Union.
    ''' The callers read some kinds under other names: those names are the same values.
    ''' </summary>
    Public Enum ExcelFormulaTokenSubtype
        [Nothing]
        Start
        [Stop]
        Text
        Number
        Logical
        [Error]
        Range
        Sheet
        Math
        Concatenation
        Intersection
        Union
        SheetName = Sheet
        WorksheetReference = Sheet
        StartArgument = Sheet
        Currency = Number
        [Operator] = Math
    End Enum

    ''' <summary>
    ''' One token: its text as the formula holds it (a text operand without its quotes), its type and subtype.
    ''' </summary>
    Public Class ExcelFormulaToken

        Private ReadOnly _value As String
        Private ReadOnly _type As ExcelFormulaTokenType
        Private ReadOnly _subtype As ExcelFormulaTokenSubtype

        Friend Sub New(ByVal value As String, ByVal type As ExcelFormulaTokenType, ByVal subtype As ExcelFormulaTokenSubtype)
            _value = value
            _type = type
            _subtype = subtype
        End Sub

        Public ReadOnly Property Value As String
            Get
                Return _value
            End Get
        End Property

        Public ReadOnly Property Type As ExcelFormulaTokenType
            Get
                Return _type
            End Get
        End Property

        Public ReadOnly Property Subtype As ExcelFormulaTokenSubtype
            Get
                Return _subtype
            End Get
        End Property

    End Class

End Namespace
