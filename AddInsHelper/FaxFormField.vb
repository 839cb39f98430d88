''' <summary>
''' Holds one field of a fax form: IDs, fax code, named range, an amount kept as text, a checked
''' flag, cell row and column, tax-year values, modification markers, and the file ID and page
''' number it came from. Each property only stores its value and runs no checks. FaxForm collects
''' these objects in its field list. Its nested enums reuse FaxForm's names but are separate types,
''' and this TaxYearTypeEnum has only CY and PY, without FaxForm's alias names.
''' </summary>
Public Class FaxFormField
    Private intFieldId As Integer
    Private strFaxCode As String
    Private strNamerange As String
    ''' <summary>
    ''' Although named like a Double, this field is a String, so amount holds whatever text it is
    ''' given and no number parsing happens here.
    ''' </summary>
    Private dblamount As String
    Private blchecked As Boolean
    Private intCellRow As Integer
    Private intCellColumn As Integer
    ''' <summary>
    ''' ModifiedYr uses ModifiedYearEnum and OriginalYr uses TaxYearTypeEnum; both have CY = 1 and
    ''' PY = 2 but are distinct types.
    ''' </summary>
    Private _ModifiedYear As ModifiedYearEnum
    Private _Year As TaxYearTypeEnum
    Private _DirtyYr As IsModifiedYrEnum
    Private _DirtyState As IsModifiedState
    Public strYearType As String
    Private _Dirty As IsmodifiedEnum
    Private intOriginalTaxyear As Integer
    Private intTaxyear As Integer

    ''' <summary>
    ''' As in FaxForm, Original aliases normal (1) and ModifiedRowYes aliases Modified (2).
    ''' </summary>
    Public Enum IsModifiedState
        normal = 1
        Modified = 2
        Copy = 3
        Original = normal
        ModifiedRowYes = Modified
    End Enum

    Public Enum IsModifiedYrEnum
        Inserted = 1
        Modified = 2
        Copy = 3
        Move = 4
        ModifiedYes = Modified
    End Enum
    Public Enum TaxYearTypeEnum
        CY = 1
        PY = 2
    End Enum
    Public Enum ModifiedYearEnum
        CY = 1
        PY = 2
    End Enum
    ''' <summary>
    ''' No values are given, so none = 0, modifiedstate = 1 and modifiedyr = 2; unlike the other
    ''' enums here, its default 0 is a named member.
    ''' </summary>
    Public Enum IsmodifiedEnum
        none
        modifiedstate
        modifiedyr
    End Enum

    Public Property ModifiedState() As IsModifiedState
        Get
            Return _DirtyState
        End Get
        Set(ByVal value As IsModifiedState)
            _DirtyState = value
        End Set
    End Property

    Public Property Dirty() As IsModifiedYrEnum
        Get
            Return _Dirty
        End Get
        Set(ByVal value As IsModifiedYrEnum)
            _Dirty = value
        End Set
    End Property

    Public Property FieldId() As Integer
        Get
            Return Me.intFieldId
        End Get
        Set(ByVal value As Integer)
            Me.intFieldId = value
        End Set
    End Property

    Public Property Namerange() As String
        Get
            Return Me.strNamerange
        End Get
        Set(ByVal value As String)
            Me.strNamerange = value
        End Set
    End Property


    Public Property FaxCode() As String
        Get
            Return Me.strFaxCode
        End Get
        Set(ByVal value As String)
            Me.strFaxCode = value
        End Set
    End Property

    Public Property checked() As Boolean
        Get
            Return Me.blchecked
        End Get
        Set(ByVal value As Boolean)
            Me.blchecked = value
        End Set
    End Property

    Public Property amount() As String
        Get
            Return Me.dblamount
        End Get
        Set(ByVal value As String)
            Me.dblamount = value
        End Set
    End Property


    Public Property OriginalTaxyear() As Integer
        Get
            Return Me.intOriginalTaxyear
        End Get
        Set(ByVal value As Integer)
            Me.intOriginalTaxyear = value
        End Set
    End Property


    Public Property Taxyear() As Integer
        Get
            Return Me.intTaxyear
        End Get
        Set(ByVal value As Integer)
            Me.intTaxyear = value
        End Set
    End Property

    ''' <summary>
    ''' Row and column are stored as given with no range check and read 0 until set.
    ''' </summary>
    Public Property CellRow() As Integer
        Get
            Return Me.intCellRow
        End Get
        Set(ByVal value As Integer)
            Me.intCellRow = value
        End Set
    End Property

    Public Property CellColumn() As Integer
        Get
            Return Me.intCellColumn
        End Get
        Set(ByVal value As Integer)
            Me.intCellColumn = value
        End Set
    End Property

    Public Property ModifiedYr() As ModifiedYearEnum
        Get
            Return _ModifiedYear
        End Get
        Set(ByVal value As ModifiedYearEnum)
            _ModifiedYear = value
        End Set
    End Property

    Public Property OriginalYr() As TaxYearTypeEnum
        Get
            Return _Year
        End Get
        Set(ByVal value As TaxYearTypeEnum)
            _Year = value
        End Set
    End Property

    Private _ApplicationFileID As Integer
    Public Property ApplicationFileID() As Integer
        Get
            Return _ApplicationFileID
        End Get
        Set(ByVal value As Integer)
            _ApplicationFileID = value
        End Set
    End Property

    ''' <summary>
    ''' FilePageNo, like ApplicationFileID above, reads 0 until a caller sets it.
    ''' </summary>
    Private _FilePageNo As Integer
    Public Property FilePageNo() As Integer
        Get
            Return _FilePageNo
        End Get
        Set(ByVal value As Integer)
            _FilePageNo = value
        End Set
    End Property

    ''' <summary>
    ''' Auto-implemented Integer, whereas LBField.DataType is a String, so moving a value between
    ''' the two needs a conversion.
    ''' </summary>
    Public Property DataType As Integer

End Class
