''' <summary>
''' Groups the fields of one repeatable block into numbered entities, one per distinct
''' ApplicationFaxFormSetID, and holds the block's layout: range name, data range, orientation,
''' offset, sheet, and the from and to rows and columns. Add gives each new set ID the next number
''' in arrival order, starting at 1. It writes that number to the field's RepeatableEntityNo and
''' appends the field to that entity's list in EntitySets. EntityCount reports how many entities
''' exist so far.
''' </summary>
<Serializable()> Public Class LBRepeatable
    Private _RepeatableGroupID As Integer
    Private _RepeatableRangeName As String

    Private _DataRange As String
    Private _Orientation As String
    Private _Offset As Integer
    Private _FromRow As Integer
    Private _FromCol As Integer
    Private _ToRow As Integer
    Private _ToCol As Integer
    Private _SheetName As String
    Public Property FaxFormSetID As Integer

    ''' <summary>
    ''' Maps ApplicationFaxFormSetID to entity number; Add grows this dictionary and EntitySets
    ''' together, one entry each per new set ID.
    ''' </summary>
    Private _dictEntity As New Dictionary(Of Integer, Integer)
    Public EntitySets As New Dictionary(Of Integer, ArrayList)

    Public Sub Add(ByVal item As LBField)
        ' Once any entity exists, a field with ApplicationFaxFormSetID 0 is skipped and keeps its
        ' RepeatableEntityNo. If set IDs 7, 0 and 9 arrive in that order, 7 becomes entity 1, 0 is
        ' skipped and 9 becomes entity 2. A field with set ID 0 is accepted only when it arrives
        ' first, and it then becomes entity 1.
        If EntityCount > 0 And item.ApplicationFaxFormSetID = 0 Then
            'do nothing
        Else
            Dim EntityNo As Integer
            Dim EntityList As ArrayList
            If _dictEntity.ContainsKey(item.ApplicationFaxFormSetID) = False Then
                ''add new entity
                EntityNo = _dictEntity.Count + 1
                _dictEntity.Add(item.ApplicationFaxFormSetID, EntityNo)
                EntityList = New ArrayList

                EntitySets.Add(EntityNo, EntityList)
            Else
                EntityNo = _dictEntity(item.ApplicationFaxFormSetID)
                EntityList = EntitySets(EntityNo)
            End If
            ' Writes to the caller's object, so the field itself records which entity it joined.
            item.RepeatableEntityNo = EntityNo
            EntityList.Add(item)
        End If

    End Sub

    ''' <summary>
    ''' Counts EntitySets, so it reads 0 until the first field is accepted.
    ''' </summary>
    Public ReadOnly Property EntityCount() As Integer
        Get
            Return EntitySets.Count
        End Get
    End Property


    Public Property RepeatableGroupID() As Integer
        Get
            Return _RepeatableGroupID
        End Get
        Set(ByVal value As Integer)
            _RepeatableGroupID = value
        End Set
    End Property

    Public Property RepeatableRangeName() As String
        Get
            Return _RepeatableRangeName
        End Get
        Set(ByVal value As String)
            _RepeatableRangeName = value
        End Set
    End Property


    Public Property DataRange() As String
        Get
            Return _DataRange
        End Get
        Set(ByVal value As String)
            _DataRange = value
        End Set
    End Property

    Public Property Orientation() As String
        Get
            Return _Orientation
        End Get
        Set(ByVal value As String)
            _Orientation = value
        End Set
    End Property

    ''' <summary>
    ''' Offset is stored as given; nothing in this class applies it.
    ''' </summary>
    Public Property Offset() As Integer
        Get
            Return _Offset
        End Get
        Set(ByVal value As Integer)
            _Offset = value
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

    Public Property FromRow() As Integer
        Get
            Return _FromRow
        End Get
        Set(ByVal value As Integer)
            _FromRow = value
        End Set
    End Property

    Public Property FromColumn() As Integer
        Get
            Return _FromCol
        End Get
        Set(ByVal value As Integer)
            _FromCol = value
        End Set
    End Property

    Public Property ToRow() As Integer
        Get
            Return _ToRow
        End Get
        Set(ByVal value As Integer)
            _ToRow = value
        End Set
    End Property

    Public Property ToColumn() As Integer
        Get
            Return _ToCol
        End Get
        Set(ByVal value As Integer)
            _ToCol = value
        End Set
    End Property

End Class
