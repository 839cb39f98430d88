''' <summary>
''' Serializable description of one formula: its ID, formula text, type, range and target cell
''' (sheet, address, row, column). It also holds FormulaFields, the LBField items that
''' LBExcelPopulationData.Add attaches when a field lists this formula's ID. Apart from Add, every
''' member only stores its value.
''' </summary>
<Serializable()> Public Class LBFormula
    Private _FormulaID As Integer
    Private _Formula As String
    Private _CellAddress As String
    Private _CellRow As Integer
    Private _CellColumn As Integer
    Private _SheetName As String
    Private _FormulaType As FormulaTypes
    Private _FormulaRange As String

    ''' <summary>
    ''' Public and untyped; fields are kept in the order added and may appear more than once.
    ''' </summary>
    Public FormulaFields As New ArrayList

    ''' <summary>
    ''' A new LBFormula reports FormulaType 0, which neither FaxCodes (1) nor CellAddress (2) names.
    ''' </summary>
    Public Enum FormulaTypes
        FaxCodes = 1
        CellAddress = 2
    End Enum
    ''' <summary>
    ''' Protected Friend limits callers to the same assembly or derived classes. The method never
    ''' reassigns item, so ByRef changes nothing for the caller.
    ''' </summary>
    Protected Friend Sub Add(ByRef item As LBField)
        FormulaFields.Add(item)

    End Sub

    Public Property FormulaID() As Integer
        Get
            Return _FormulaID
        End Get
        Set(ByVal value As Integer)
            _FormulaID = value
        End Set
    End Property

    Public Property Formula() As String
        Get
            Return _Formula
        End Get
        Set(ByVal value As String)
            _Formula = value
        End Set
    End Property

    Public Property CellAddress() As String
        Get
            Return _CellAddress
        End Get
        Set(ByVal value As String)
            _CellAddress = value
        End Set
    End Property

    Public Property CellRow() As Integer
        Get
            Return _CellRow
        End Get
        Set(ByVal value As Integer)
            _CellRow = value
        End Set
    End Property

    Public Property CellColumn() As Integer
        Get
            Return _CellColumn
        End Get
        Set(ByVal value As Integer)
            _CellColumn = value
        End Set
    End Property


    Public Property SheetName() As String
        Get
            Return _SheetName
        End Get
        Set(ByVal value As String)
            _SheetName = value
        End Set
    End Property


    Public Property FormulaType() As FormulaTypes
        Get
            Return _FormulaType
        End Get
        Set(ByVal value As FormulaTypes)
            _FormulaType = value
        End Set
    End Property


    Public Property FormulaRange() As String
        Get
            Return _FormulaRange
        End Get
        Set(ByVal value As String)
            _FormulaRange = value
        End Set
    End Property
End Class
