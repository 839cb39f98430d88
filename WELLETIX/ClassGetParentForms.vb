''' <summary>
''' Holds one parent-form record as a plain value object: fax form ids, the parent id and name, a
''' display name, instance and code strings, the engagement id, and primary and secondary identifier
''' ids with their name and value pairs. The single constructor takes all fifteen values and stores
''' them through the public properties. Operation records the state of the record against the
''' database, using OperationEnum. No property validates or changes its input, so callers are
''' responsible for keeping the ids they pass consistent.
''' </summary>
Public Class ClassGetParentForms

#Region "Operation Property Methods"
    Private IntFaxFormFdtID As Integer
    Private IntFaxFormID As Integer
    Private IntParentID As Integer
    Private StrDisplayName As String
    Private StrFaxFormInstance As String
    Private StrFaxFormDWPCode As String
    Private IntEngagementID As Integer
    Private IntPriIdentifierID As Integer
    Private StrPiName As String
    Private StrPiValue As String
    Private IntSecondaryIdentifier As Integer
    Private StrSecName As String
    Private StrSecValue As String
    Private StrParentFormName As String
    ''' <summary>
    ''' Typed as OperationEnum, whose members start at 1, so the field's default of 0 matches no
    ''' named member. The only constructor always assigns it.
    ''' </summary>
    Private IntOperation As OperationEnum

    ''' <summary>
    ''' The numbers are given explicitly, so each member's stored value stays the same even if the
    ''' members are reordered.
    ''' </summary>
    Enum OperationEnum
        Unaffected = 1 'When details loaded
        Inserted = 2 ' After inserted in database
        Modified = 3 'When record is modified
        Deleted = 4 'When record is Deleted, Also do not show all deleted here
    End Enum
#End Region

#Region "Public Method And Properties"
    ''' <summary>
    ''' These properties are implicitly Public and only wrap the fields declared above, with no
    ''' checks on the values they store.
    ''' </summary>
    Property ParentID() As Integer
        Get
            Return IntParentID
        End Get
        Set(ByVal value As Integer)
            IntParentID = value
        End Set
    End Property
    Property FaxFormFdtID() As Integer
        Get
            Return IntFaxFormFdtID
        End Get
        Set(ByVal value As Integer)
            IntFaxFormFdtID = value
        End Set
    End Property
    Property FaxFormID() As Integer
        Get
            Return IntFaxFormID
        End Get
        Set(ByVal value As Integer)
            IntFaxFormID = value
        End Set
    End Property
    Property DisplayName() As String
        Get
            Return StrDisplayName
        End Get
        Set(ByVal value As String)
            StrDisplayName = value
        End Set
    End Property
    Property FaxFormInstance() As String
        Get
            Return StrFaxFormInstance
        End Get
        Set(ByVal value As String)
            StrFaxFormInstance = value
        End Set
    End Property
    Property FaxFormDWPCode() As String
        Get
            Return StrFaxFormDWPCode
        End Get
        Set(ByVal value As String)
            StrFaxFormDWPCode = value
        End Set
    End Property
    Property EngagementID() As Integer
        Get
            Return IntEngagementID
        End Get
        Set(ByVal value As Integer)
            IntEngagementID = value
        End Set
    End Property
    Property PrimaryIdentifierID() As Integer
        Get
            Return IntPriIdentifierID
        End Get
        Set(ByVal value As Integer)
            IntPriIdentifierID = value
        End Set
    End Property
    Property PrimaryName() As String
        Get
            Return StrPiName
        End Get
        Set(ByVal value As String)
            StrPiName = value
        End Set
    End Property
    Property PrimaryValue() As String
        Get
            Return StrPiValue
        End Get
        Set(ByVal value As String)
            StrPiValue = value
        End Set
    End Property
    Property SecondaryIdentifierID() As Integer
        Get
            Return IntSecondaryIdentifier
        End Get
        Set(ByVal value As Integer)
            IntSecondaryIdentifier = value
        End Set
    End Property
    Property SecondaryName() As String
        Get
            Return StrSecName
        End Get
        Set(ByVal value As String)
            StrSecName = value
        End Set
    End Property
    Property SecondaryValue() As String
        Get
            Return StrSecValue
        End Get
        Set(ByVal value As String)
            StrSecValue = value
        End Set
    End Property
    Property Operation() As OperationEnum
        Get
            Return IntOperation
        End Get
        Set(ByVal value As OperationEnum)
            IntOperation = value
        End Set
    End Property
    Property ParentName() As String
        Get
            Return StrParentFormName
        End Get
        Set(ByVal value As String)
            StrParentFormName = value
        End Set
    End Property
    ''' <summary>
    ''' Several parameter names repeat field or property names. Inside this constructor an
    ''' unqualified name refers to the parameter, which is why each assignment writes through Me to
    ''' reach the property.
    ''' </summary>
    Sub New(ByVal IntFaxFormFdtID As Integer, ByVal IntFaxFormID As Integer, ByVal IntParentID As Integer, ByVal StrDisplayName As String, _
            ByVal StrFaxFormInstance As String, ByVal StrFaxFormDWPCode As String, ByVal IntEngagementID As Integer, ByVal PrimaryIdentifierID As Integer, _
            ByVal PrimaryName As String, ByVal PrimaryValue As String, ByVal SecondaryIdentifierID As Integer, ByVal SecondaryName As String, _
            ByVal SecondaryValue As String, ByVal strParentname As String, ByVal Operation As OperationEnum)
        ' Names on the right are the parameters. Here IntFaxFormFdtID is the argument, not the
        ' field of the same name, and the property setter then writes it into that field.
        Me.FaxFormFdtID = IntFaxFormFdtID
        Me.FaxFormID = IntFaxFormID
        Me.ParentID = IntParentID
        Me.DisplayName = StrDisplayName
        Me.FaxFormInstance = StrFaxFormInstance
        Me.FaxFormDWPCode = StrFaxFormDWPCode
        Me.EngagementID = IntEngagementID
        Me.PrimaryIdentifierID = PrimaryIdentifierID
        Me.PrimaryName = PrimaryName
        Me.PrimaryValue = PrimaryValue
        Me.SecondaryIdentifierID = SecondaryIdentifierID
        Me.SecondaryName = SecondaryName
        Me.SecondaryValue = SecondaryValue
        ' The lower-case strParentname parameter feeds ParentName, which is stored in
        ' StrParentFormName.
        Me.ParentName = strParentname
        ' Operation on the right is the parameter and Me.Operation is the property. A record
        ' therefore starts in whatever state the caller passes, not automatically as Unaffected.
        Me.Operation = Operation
    End Sub

#End Region

End Class
