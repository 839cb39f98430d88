''' <summary>
''' Serializable record for one field during workbook population. It holds the application and
''' fax-form IDs, the field's value and data type, its source file and page, and where it lands in
''' the sheet: named range, sheet name, cell address, row and column. RepeatableGroupID decides
''' whether LBExcelPopulationData files the field under a repeatable group or in the flat list.
''' LBRepeatable.Add writes RepeatableEntityNo, and FormulaID lists the formulas that take the
''' field. Most properties only store their values.
''' </summary>
<Serializable()> Public Class LBField
    Private _Index As Integer
    ''' <summary>
    ''' Explicitly 0, the same as the default for a Long.
    ''' </summary>
    Private _ApplicationFieldID As Long = 0
    Private _FaxFormID As Integer
    Private _FaxFormFieldID As Integer
    Private _FaxDWPCode As String
    Private _FFValue As String
    Private _AutoVerified As String
    Private _DataType As String
    Private _FilePageNo As Integer
    Private _OriginalFileName As String

    Private _FaxFormName As String
    Private _FaxFieldName As String
    Private _LBNamedRange As String
    Private _DesignID As Integer
    Private _CellData As String
    Private _CellAddress As String
    Private _OriginalCellAddress As String
    Private _CellRow As Integer
    Private _CellColumn As Integer
    Private _SheetName As String

    Private _RepeatableGroupID As Integer
    Private _RepeatableEntityNo As Integer
    ''' <summary>
    ''' Created per instance, so FormulaID is an empty list rather than Nothing unless a caller
    ''' replaces it; LBExcelPopulationData.Add reads its Count, which would throw if it were
    ''' Nothing.
    ''' </summary>
    Private _FormulaID As New ArrayList

    Public Property Index() As Integer
        Get
            Return _Index
        End Get
        Set(ByVal value As Integer)
            _Index = value
        End Set
    End Property

    Public Property ApplicationFieldID() As Long
        Get
            Return _ApplicationFieldID
        End Get
        Set(ByVal value As Long)
            _ApplicationFieldID = value
        End Set
    End Property

    ''' <summary>
    ''' These three are auto-implemented and start at 0. ApplicationFaxFormSetID is the key
    ''' LBRepeatable.Add uses to number entities, and there the value 0 gets special treatment.
    ''' </summary>
    Public Property FaxFormSetID As Integer

    Public Property ApplicationFaxFormSetID As Integer

    Public Property ApplicationFaxFormID As Integer

    Public Property FaxFormFieldID() As Integer
        Get
            Return _FaxFormFieldID
        End Get
        Set(ByVal value As Integer)
            _FaxFormFieldID = value
        End Set
    End Property

    Public Property FaxDWPCode() As String
        Get
            Return _FaxDWPCode
        End Get
        Set(ByVal value As String)
            _FaxDWPCode = value
        End Set
    End Property


    Public Property FFValue() As String
        Get
            Return _FFValue
        End Get
        Set(ByVal value As String)
            _FFValue = value
        End Set
    End Property

    Public Property DataType() As String
        Get
            Return _DataType
        End Get
        Set(ByVal value As String)
            _DataType = value
        End Set
    End Property

    Public Property AutoVerified() As String
        Get
            Return _AutoVerified
        End Get
        Set(ByVal value As String)
            _AutoVerified = value
        End Set
    End Property


    Public Property FilePageNo() As Integer


        Get
            Return _FilePageNo
        End Get
        Set(ByVal value As Integer)
            _FilePageNo = value

        End Set
    End Property

    Public Property OriginalFileName() As String
        Get
            Return _OriginalFileName
        End Get
        Set(ByVal value As String)
            _OriginalFileName = value
        End Set
    End Property


    ''' <summary>
    ''' Long here, while FaxFormField.ApplicationFileID is an Integer.
    ''' </summary>
    Public Property ApplicationFileID As Long

    Public Property FaxFormName() As String
        Get
            Return _FaxFormName
        End Get
        Set(ByVal value As String)
            _FaxFormName = value
        End Set
    End Property

    Public Property FaxFieldName() As String
        Get
            Return _FaxFieldName
        End Get
        Set(ByVal value As String)
            _FaxFieldName = value
        End Set
    End Property


    Public Property DesignID() As Integer
        Get
            Return _DesignID
        End Get
        Set(ByVal value As Integer)
            _DesignID = value
        End Set
    End Property


    Public Property LBNamedRange() As String
        Get
            Return _LBNamedRange
        End Get
        Set(ByVal value As String)
            _LBNamedRange = value
        End Set
    End Property

    Public Property CellData() As String
        Get
            Return _CellData
        End Get
        Set(ByVal value As String)
            _CellData = value
        End Set
    End Property

    ''' <summary>
    ''' CellAddress, OriginalCellAddress, CellRow and CellColumn are stored independently; nothing
    ''' here parses an address into row and column or keeps them in step.
    ''' </summary>
    Public Property CellAddress() As String
        Get
            Return _CellAddress
        End Get
        Set(ByVal value As String)
            _CellAddress = value
        End Set
    End Property

    Public Property OriginalCellAddress() As String
        Get
            Return _OriginalCellAddress
        End Get
        Set(ByVal value As String)
            _OriginalCellAddress = value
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


    ''' <summary>
    ''' LBExcelPopulationData.Add sends a field with a value above 0 to that repeatable group, and a
    ''' field with 0 or a negative value to FieldList.
    ''' </summary>
    Public Property RepeatableGroupID() As Integer
        Get
            Return _RepeatableGroupID
        End Get
        Set(ByVal value As Integer)
            _RepeatableGroupID = value
        End Set
    End Property

    ''' <summary>
    ''' LBRepeatable.Add sets this to the entity number, counting from 1, for the field's
    ''' ApplicationFaxFormSetID; it reads 0 until set.
    ''' </summary>
    Public Property RepeatableEntityNo As Integer
        Get
            Return _RepeatableEntityNo
        End Get
        Set(ByVal value As Integer)
            _RepeatableEntityNo = value
        End Set
    End Property

    ''' <summary>
    ''' Untyped ArrayList; LBExcelPopulationData.Add reads each element as an Integer formula ID.
    ''' </summary>
    Public Property FormulaID() As ArrayList
        Get
            Return _FormulaID
        End Get
        Set(ByVal value As ArrayList)
            _FormulaID = value
        End Set
    End Property
End Class
