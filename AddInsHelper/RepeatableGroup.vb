''' <summary>
''' Holds one repeatable group's settings: its name, comments, range, offset, orientation, sheet and
''' form ids, and row and column bounds for the group and for its data. Name, comments, range,
''' offset and orientation act as the group's identity. ToString and FromString carry only these
''' five as one "|~|"-joined text, and Equals, IsEmpty, Reset and CopyTo look only at them. Because
''' the class is Serializable, BinaryFormatter writes its private fields by name, so renaming or
''' retyping a field changes the stored form.
''' </summary>
<Serializable()> _
Public Class RepeatableGroup

    Private m_RepeatableName As String
    Private m_Comments As String
    Private m_Range As String
    Private m_startRow As Integer
    Private m_StartColumn As Integer
    ''' <summary>
    ''' The end row is kept as text, but its property reads and writes Integer through CInt and
    ''' CStr. Setting 12 stores "12", and reading converts it back to 12.
    ''' </summary>
    Private m_EndRow As String
    Private m_EndColumn As Integer
    Private m_Offset As String
    Private m_Orientation As String
    Private m_OrientationName As String
    Private m_SheetName As String
    Private m_FaxFormID As String
    Private m_DataRange As String
    Private m_DatastartRow As Integer
    Private m_DataStartColumn As Integer
    ''' <summary>
    ''' This is kept as text like m_EndRow, with the same CInt/CStr conversion in DataEndRow.
    ''' </summary>
    Private m_DataEndRow As String
    Private m_DataEndColumn As Integer
    ' The following added to track sub-groups
    Private m_IsSubGroupExist As Boolean

    ''' <summary>
    ''' This separator is used by ToString and FromString. If a field's text contains "|~|", every
    ''' later field shifts by one place when it is read back.
    ''' </summary>
    Public Const DELIMITER As String = "|~|"

    ''' <summary>
    ''' Every field stays Nothing or 0. VB's = treats a Nothing string as equal to String.Empty, so
    ''' such an instance reports IsEmpty as True.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' This sets the five identity fields plus OrientationName. Sheet, form id and all row and
    ''' column bounds stay at their defaults.
    ''' </summary>
    Public Sub New(ByVal _RepeatableName As String, ByVal _Comments As String, ByVal _Range As String, ByVal _Offset As String, ByVal _Orientation As String, ByVal _OrientationName As String)

        m_RepeatableName = _RepeatableName
        m_Comments = _Comments
        m_Range = _Range
        m_Offset = _Offset
        m_Orientation = _Orientation
        m_OrientationName = _OrientationName

    End Sub

    Public Enum EnumOrientation

        VerticalArray = 1
        VerticalRows = 2
        HorizontalArray = 3
        HorizontalColumn = 4
        RepeatSheet = 5

    End Enum

    Public Property SheetName() As String

        Get
            Return m_SheetName
        End Get
        Set(ByVal Value As String)
            m_SheetName = Value
        End Set

    End Property

    Public Property FaxFormID() As String

        Get
            Return m_FaxFormID
        End Get
        Set(ByVal Value As String)
            m_FaxFormID = Value
        End Set

    End Property

    Public Property RepeatableName() As String

        Get
            Return m_RepeatableName
        End Get
        Set(ByVal Value As String)
            m_RepeatableName = Value
        End Set

    End Property

    Public Property Comments() As String

        Get
            Return m_Comments
        End Get
        Set(ByVal Value As String)
            m_Comments = Value
        End Set

    End Property

    Public ReadOnly Property Name() As String
        Get
            Return m_RepeatableName
        End Get
    End Property

    Property Range() As String

        Get
            Return m_Range
        End Get
        Set(ByVal Value As String)
            m_Range = Value
        End Set

    End Property

    Property startRow() As Integer

        Get
            Return m_startRow
        End Get
        Set(ByVal Value As Integer)
            m_startRow = Value
        End Set

    End Property

    Property EndRow() As Integer

        Get
            Return CInt(Me.m_EndRow)
        End Get
        Set(ByVal Value As Integer)
            Me.m_EndRow = CStr(Value)
        End Set

    End Property

    Property startColumn() As Integer

        Get
            Return m_StartColumn
        End Get
        Set(ByVal Value As Integer)
            m_StartColumn = Value
        End Set

    End Property

    Property EndColumn() As Integer

        Get
            Return m_EndColumn
        End Get
        Set(ByVal Value As Integer)
            m_EndColumn = Value
        End Set

    End Property

    Property Offset() As String

        Get
            Return m_Offset
        End Get
        Set(ByVal Value As String)
            m_Offset = Value
        End Set

    End Property

    Property Orientation() As String

        Get
            Return m_Orientation
        End Get
        Set(ByVal Value As String)
            m_Orientation = Value
        End Set

    End Property

    Property OrientationName() As String

        Get
            Return m_OrientationName
        End Get
        Set(ByVal Value As String)
            m_OrientationName = Value
        End Set

    End Property

    Property DataRange() As String

        Get
            Return m_DataRange
        End Get
        Set(ByVal Value As String)
            m_DataRange = Value
        End Set

    End Property

    Property DatastartRow() As Integer

        Get
            Return m_DatastartRow
        End Get
        Set(ByVal Value As Integer)
            m_DatastartRow = Value
        End Set

    End Property
    Property DataEndRow() As Integer

        Get
            Return CInt(Me.m_DataEndRow)
        End Get
        Set(ByVal Value As Integer)
            Me.m_DataEndRow = CStr(Value)
        End Set

    End Property
    Property DatastartColumn() As Integer

        Get
            Return m_DataStartColumn
        End Get
        Set(ByVal Value As Integer)
            m_DataStartColumn = Value
        End Set

    End Property

    Property DataEndColumn() As Integer

        Get
            Return m_DataEndColumn
        End Get
        Set(ByVal Value As Integer)
            m_DataEndColumn = Value
        End Set

    End Property

    Property IsSubGroupExist() As Boolean

        Get
            Return m_IsSubGroupExist
        End Get
        Set(ByVal Value As Boolean)
            m_IsSubGroupExist = Value
        End Set

    End Property

    ReadOnly Property IsEmpty() As Boolean

        Get
            ' Val reads only leading digits. A Range of "A1:C5" gives 0 and counts as empty, while
            ' "12" gives 12 and makes IsEmpty False.
            Return ((m_RepeatableName = String.Empty) And (m_Comments = String.Empty) And (Val(m_Range) = 0) And (m_Offset = String.Empty) And (m_Orientation = String.Empty))
        End Get

    End Property

    ''' <summary>
    ''' Example: name "G1", comments "", range "A1:C5", offset "2" and orientation "1" give
    ''' "G1|~||~|A1:C5|~|2|~|1".
    ''' </summary>
    Public Overrides Function ToString() As String

        Return m_RepeatableName & DELIMITER & m_Comments & DELIMITER & m_Range & DELIMITER & m_Offset & DELIMITER & m_Orientation

    End Function

    ''' <summary>
    ''' The text is trimmed, split on the whole "|~|" string, and parts 0 to 4 are taken. Fewer than
    ''' five parts makes GetValue throw, and extra parts are ignored. Fields that are not in the
    ''' text keep their current values.
    ''' </summary>
    Public Sub FromString(ByVal _ConcatenatedString As String)

        m_RepeatableName = Split(Trim(_ConcatenatedString), DELIMITER).GetValue(0)
        m_Comments = Split(Trim(_ConcatenatedString), DELIMITER).GetValue(1)
        m_Range = Split(Trim(_ConcatenatedString), DELIMITER).GetValue(2)
        m_Offset = Split(Trim(_ConcatenatedString), DELIMITER).GetValue(3)
        m_Orientation = Split(Trim(_ConcatenatedString), DELIMITER).GetValue(4)

    End Sub

    ''' <summary>
    ''' The five identity fields are compared with VB's =, so Nothing and String.Empty count as
    ''' equal. Any other type, or Nothing, gives False.
    ''' </summary>
    Public Overloads Overrides Function Equals(obj As Object) As Boolean

        If TypeOf (obj) Is RepeatableGroup Then
            ' 2. here we perform the 'special comparison'
            ' and return the relevant value
            Dim objpoint As RepeatableGroup = DirectCast(obj, RepeatableGroup)
            Return ((m_RepeatableName = objpoint.m_RepeatableName) And (m_Comments = objpoint.m_Comments) And (m_Range = objpoint.m_Range) And (m_Offset = objpoint.m_Offset) And (m_Orientation = objpoint.m_Orientation))
        End If

        ' 1. if we can't compare apples to apples
        ' we can't compare, can we. return false
        Return False

    End Function

    ''' <summary>
    ''' Only the five fields that IsEmpty checks are cleared, so IsEmpty is True afterwards. Sheet,
    ''' form id, bounds and OrientationName are kept.
    ''' </summary>
    Public Sub Reset()

        m_RepeatableName = String.Empty
        m_Comments = String.Empty
        m_Range = String.Empty
        m_Offset = String.Empty
        m_Orientation = String.Empty

    End Sub

    ''' <summary>
    ''' The five identity fields are written into the existing Obj through its setters. Obj must
    ''' already exist, and its other fields keep their own values.
    ''' </summary>
    Public Sub CopyTo(ByRef Obj As RepeatableGroup)

        Obj.RepeatableName = m_RepeatableName
        Obj.Comments = m_Comments
        Obj.Range = m_Range
        Obj.Offset = m_Offset
        Obj.Orientation = m_Orientation

    End Sub

End Class
