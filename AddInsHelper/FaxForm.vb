''' <summary>
''' Holds one fax form in memory: its IDs, name, fax code, type, selection flag, tax-year values and
''' modification markers, plus the FaxFormField objects that belong to it. Each property is a plain
''' get/set over its own private field. No property checks its value or updates another, so callers
''' must keep related values consistent themselves, for example OriginalYr with OriginalTaxyear.
''' Fields reach the form only through addFaxFormField or through direct use of the public
''' arrobjfields list. The nested enums supply the codes for ModifiedState, Dirty, ModifiedYr and
''' OriginalYr, and some codes have more than one name.
''' </summary>
Public Class FaxForm
    Private intFormId As Integer
    Private strFormName As String
    Private strFaxCode As String
    Private blchecked As Boolean
    ''' <summary>
    ''' These are public String fields, not properties, and nothing here ties them to GroupTypeEnum
    ''' or TaxYearTypeEnum, so any text can be stored in them.
    ''' </summary>
    Public strGroupType As String
    Public strYearType As String
    Private strFormType As String
    ''' <summary>
    ''' The four enum-typed fields below start at 0 on a new form. Each of their enums begins at 1,
    ''' so 0 matches no named member, and reading ModifiedState before it is set returns 0, not
    ''' Normal.
    ''' </summary>
    Private _ModifiedYear As TaxYearTypeEnum
    Private _DirtyYr As IsModifiedYrEnum
    Private _DirtyState As IsModifiedState
    Private _Year As TaxYearTypeEnum

    ''' <summary>
    ''' Original is another name for Normal (1) and ModifiedRowYes is another name for Modified (2),
    ''' so a value set to Normal compares equal to Original.
    ''' </summary>
    Public Enum IsModifiedState
        Normal = 1
        Modified = 2
        Copy = 3
        Original = Normal
        ModifiedRowYes = Modified
    End Enum

    ''' <summary>
    ''' Dirty uses this enum; ModifiedYes is another name for Modified (2), and Move (4) has no
    ''' alias.
    ''' </summary>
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
        ' Other names the views use for the same two years: the prior-year tab lists ModifiedYr,
        ' and each of the others picks the ".CY" cells.
        CurrentYear = CY
        PreviousYear = PY
        ModifiedYr = PY
        Original = CY
        Preparer_year = CY
        CurrentTaxYear = CY
    End Enum

    Public Enum GroupTypeEnum
        TaxForms = 1
        Transcript = 2
        IRS = 3
    End Enum

    Public Property ModifiedState() As IsModifiedState
        Get
            Return _DirtyState
        End Get
        Set(ByVal value As IsModifiedState)
            _DirtyState = value
        End Set
    End Property

    ''' <summary>
    ''' ModifiedYr and OriginalYr share TaxYearTypeEnum but keep separate fields, so setting one
    ''' never changes the other.
    ''' </summary>
    Public Property ModifiedYr() As TaxYearTypeEnum
        Get
            Return _ModifiedYear
        End Get
        Set(ByVal value As TaxYearTypeEnum)
            _ModifiedYear = value
        End Set
    End Property

    Public Property Dirty() As IsModifiedYrEnum
        Get
            Return _DirtyYr
        End Get
        Set(ByVal value As IsModifiedYrEnum)
            _DirtyYr = value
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

    ''' <summary>
    ''' Created together with the form, so a new form has an empty list rather than Nothing; it
    ''' keeps fields in insertion order and allows duplicates.
    ''' </summary>
    Public arrobjfields As New List(Of FaxFormField)

    ''' <summary>
    ''' Appends with no null or duplicate check, so adding the same field object twice makes it
    ''' appear twice in arrobjfields.
    ''' </summary>
    Public Sub addFaxFormField(ByVal objFaxFormField As FaxFormField)
        Me.arrobjfields.Add(objFaxFormField)
    End Sub

 
    Public Property FormId() As Integer
        Get
            Return Me.intFormId
        End Get
        Set(ByVal value As Integer)
            Me.intFormId = value
        End Set
    End Property

    Private _LinkFaxFormid As Integer
    Public Property LinkFaxFormid() As Integer
        Get
            Return _LinkFaxFormid
        End Get
        Set(ByVal value As Integer)
            _LinkFaxFormid = value
        End Set
    End Property

    Private _EffectiveRGFormid As Integer
    Public Property EffectiveRGFormidrmId() As Integer
        Get
            Return _EffectiveRGFormid
        End Get
        Set(ByVal value As Integer)
            _EffectiveRGFormid = value
        End Set
    End Property

    Private _ApplicationFaxFormId As Integer
    Public Property ApplicationFaxFormId() As Integer
        Get
            Return _ApplicationFaxFormId
        End Get
        Set(ByVal value As Integer)
            _ApplicationFaxFormId = value
        End Set
    End Property
    Public Property FormName() As String
        Get
            Return Me.strFormName
        End Get
        Set(ByVal value As String)
            Me.strFormName = value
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

    Public Property FormType() As String
        Get
            Return Me.strFormType
        End Get
        Set(ByVal value As String)
            Me.strFormType = value
        End Set
    End Property

    ''' <summary>
    ''' OriginalTaxyear and Taxyear are plain Integers kept apart from the enum-typed OriginalYr;
    ''' setting OriginalYr to PY leaves both numbers unchanged.
    ''' </summary>
    Private intOriginalTaxyear As Integer
    Public Property OriginalTaxyear() As Integer
        Get
            Return Me.intOriginalTaxyear
        End Get
        Set(ByVal value As Integer)
            Me.intOriginalTaxyear = value
        End Set
    End Property


    Private intTaxyear As Integer
    Public Property Taxyear() As Integer
        Get
            Return Me.intTaxyear
        End Get
        Set(ByVal value As Integer)
            Me.intTaxyear = value
        End Set
    End Property

    Private _SetID As Integer
    ''' <summary>
    ''' SetID and ApplicationSetID are stored as given; nothing here checks them against FormId or
    ''' ApplicationFaxFormId.
    ''' </summary>
    Public Property SetID() As Integer
        Get
            Return _SetID
        End Get
        Set(ByVal value As Integer)
            _SetID = value
        End Set
    End Property

    Private _ApplicationSetID As Integer
    Public Property ApplicationSetID() As Integer
        Get
            Return _ApplicationSetID
        End Get
        Set(ByVal value As Integer)
            _ApplicationSetID = value
        End Set
    End Property
End Class
