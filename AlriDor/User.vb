''' <summary>
''' Represents one user of an account: IDs, login, name, job title, role, time zone, status, contact
''' and audit fields, a lock flag, and password and secret-question data. Every setter stores the
''' value and then raises PropertyChanged. GetBinders and GetBindings turn a fixed list of
''' column-to-property strings into cached DataToClassBinding items, and the one four-part entry
''' maps a column to a boolean. Password, SecretQuestionID and SecretAnswer have no binder, so a
''' caller that fills the object from these bindings never sets them.
''' </summary>
<Serializable()>
Public Class User
    Implements System.ComponentModel.INotifyPropertyChanged, IBindable

    ''' <summary>
    ''' The order here sets the order of items in the bindings collection.
    ''' </summary>
    Private Function GetBinders() As System.Collections.Generic.List(Of String) Implements IBindable.GetBinders
        Dim _binders As New System.Collections.Generic.List(Of String)
        _binders.Add("{UserID:UserID}")
        _binders.Add("{AccountID:AccountID}")
        _binders.Add("{AccountName:AccountName}")
        _binders.Add("{UserLogin:UserLogin}")
        _binders.Add("{FirstName:FirstName}")
        _binders.Add("{LastName:LastName}")
        _binders.Add("{JobTitle:JobTitle}")
        _binders.Add("{UserType:UserType}")
        _binders.Add("{TimeZone:TimeZone}")
        _binders.Add("{TimeZoneText:TimeZoneText}")
        _binders.Add("{Status:Status}")
        _binders.Add("{ContactEmail:ContactEmail}")
        _binders.Add("{CreatedOn:CreatedOn}")
        _binders.Add("{CreatedBy:CreatedBy}")
        ' Example: this splits into IsLocked, IsUserLocked, True and 1. That gives ColumnName
        ' IsLocked, PropertyName IsUserLocked, ParseAsBoolean = CBool("True") = True, and
        ' TrueValue "1".
        _binders.Add("{IsLocked:IsUserLocked:True:1}")
        Return _binders
    End Function

    ''' <summary>
    ''' Per-instance cache for GetBindings, skipped by serialization and rebuilt after it.
    ''' </summary>
    <NonSerialized()> Private ocBindings As System.Collections.ObjectModel.ObservableCollection(Of DataToClassBinding)

    Public Function GetBindings() As System.Collections.ObjectModel.ObservableCollection(Of DataToClassBinding) Implements IBindable.GetBindings
        If ocBindings Is Nothing Then
            ocBindings = New System.Collections.ObjectModel.ObservableCollection(Of DataToClassBinding)
            For Each _binder As String In Me.GetBinders
                Dim _b As String = _binder.Replace("{", "").Replace("}", "")
                ' The split on the colon happens only after the braces are removed, so brace
                ' characters never reach a name.
                Dim _items() As String = _b.Split(New String() {":"}, StringSplitOptions.RemoveEmptyEntries)
                Dim _dtc As New DataToClassBinding
                ' Only entries with four segments set TrueValue, and in this list that is the
                ' IsLocked entry alone.
                If _items.Count > 3 Then _dtc.TrueValue = _items(3) 'In case its boolean field value
                ' A third segment that is not boolean text makes CBool throw.
                If _items.Count > 2 Then _dtc.ParseAsBoolean = CBool(_items(2))
                If _items.Count > 1 Then _dtc.PropertyName = _items(1)
                If _items.Count > 0 Then
                    _dtc.ColumnName = _items(0)
                    ocBindings.Add(_dtc)
                End If
            Next
        End If
        Return ocBindings
    End Function

    ''' <summary>
    ''' Handlers are not serialized with the object, so listeners must subscribe again on a
    ''' deserialized copy.
    ''' </summary>
    <NonSerialized()> Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Protected Sub OnPropertyChanged(ByVal strPropertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(strPropertyName))
    End Sub

    Private _UserID As Integer
    ''' <summary>
    ''' An unset Integer field reads as 0, since that is the type's default.
    ''' </summary>
    Public Property UserID() As Integer
        Get
            If CObj(_UserID) Is Nothing Then
                Return 0
            Else
                Return _UserID
            End If
        End Get
        Set(ByVal value As Integer)
            _UserID = value
            OnPropertyChanged("UserID")
        End Set
    End Property

    Private _AccountID As Integer
    Public Property AccountID() As Integer
        Get
            If CObj(_AccountID) Is Nothing Then
                Return 0
            Else
                Return _AccountID
            End If
        End Get
        Set(ByVal value As Integer)
            _AccountID = value
            OnPropertyChanged("AccountID")
        End Set
    End Property
    Private _AccountName As String
    ''' <summary>
    ''' While unset, this returns the text "0", not an empty string as the other name getters do.
    ''' </summary>
    Public Property AccountName() As String
        Get
            If _AccountName Is Nothing Then
                Return CStr(0)
            Else
                Return _AccountName
            End If
        End Get
        Set(ByVal value As String)
            _AccountName = value
            OnPropertyChanged("AccountName")
        End Set
    End Property


    Private _UserLogin As String
    ''' <summary>
    ''' Returns "" rather than Nothing while unset. FirstName, LastName, JobTitle, Password and
    ''' SecretAnswer do the same.
    ''' </summary>
    Public Property UserLogin() As String
        Get
            If _UserLogin Is Nothing Then
                Return ""
            Else
                Return _UserLogin
            End If
        End Get
        Set(ByVal value As String)
            _UserLogin = value
            OnPropertyChanged("UserLogin")
        End Set
    End Property

    Private _FirstName As String
    Public Property FirstName() As String
        Get
            If _FirstName Is Nothing Then
                Return ""
            Else
                Return _FirstName
            End If
        End Get
        Set(ByVal value As String)
            _FirstName = value
            OnPropertyChanged("FirstName")
        End Set
    End Property

    Private _LastName As String
    Public Property LastName() As String
        Get
            If _LastName Is Nothing Then
                Return ""
            Else
                Return _LastName
            End If
        End Get
        Set(ByVal value As String)
            _LastName = value
            OnPropertyChanged("LastName")
        End Set
    End Property

    Private _JobTitle As String
    Public Property JobTitle() As String
        Get
            If _JobTitle Is Nothing Then
                Return ""
            Else
                Return _JobTitle
            End If
        End Get
        Set(ByVal value As String)
            _JobTitle = value
            OnPropertyChanged("JobTitle")
        End Set
    End Property

    Private _Password As String
    ''' <summary>
    ''' Stored and returned as given; the getter only substitutes "" while unset.
    ''' </summary>
    Public Property Password() As String
        Get
            If _Password Is Nothing Then
                Return ""
            Else
                Return _Password
            End If
        End Get
        Set(ByVal value As String)
            _Password = value
            OnPropertyChanged("Password")
        End Set
    End Property

    ''' <summary>
    ''' Starts at None, so a new user has no role until one is assigned.
    ''' </summary>
    Private _UserType As UserType = AlriDor.UserType.None
    Public Property UserType() As UserType
        Get
            If CObj(_UserType) Is Nothing Then
                Return AlriDor.UserType.None
            Else
                Return _UserType
            End If
        End Get
        Set(ByVal value As UserType)
            _UserType = value
            OnPropertyChanged("UserType")
        End Set
    End Property

    Private _TimeZone As Integer
    ''' <summary>
    ''' The numeric zone value. TimeZoneText is bound separately from its own column.
    ''' </summary>
    Public Property TimeZone() As Integer
        Get
            If CObj(_TimeZone) Is Nothing Then
                Return 0
            Else
                Return _TimeZone
            End If
        End Get
        Set(ByVal value As Integer)
            _TimeZone = value
            OnPropertyChanged("TimeZone")
        End Set
    End Property

    Private _TimeZoneText As String
    ''' <summary>
    ''' Has no null fallback, so it reads as Nothing until assigned, as do ContactEmail and
    ''' CreatedBy.
    ''' </summary>
    Public Property TimeZoneText() As String
        Get
            Return _TimeZoneText
        End Get
        Set(ByVal value As String)
            _TimeZoneText = value
            OnPropertyChanged("TimeZoneText")
        End Set
    End Property

    Private _SecretQuestionID As Integer
    ''' <summary>
    ''' No binder maps SecretQuestionID, so it is set only through this property.
    ''' </summary>
    Public Property SecretQuestionID() As Integer
        Get
            If CObj(_SecretQuestionID) Is Nothing Then
                Return 0
            Else
                Return _SecretQuestionID
            End If
        End Get
        Set(ByVal value As Integer)
            _SecretQuestionID = value
            OnPropertyChanged("SecretQuestionID")
        End Set
    End Property

    Private _SecretAnswer As String
    Public Property SecretAnswer() As String
        Get
            If _SecretAnswer Is Nothing Then
                Return ""
            Else
                Return _SecretAnswer
            End If
        End Get
        Set(ByVal value As String)
            _SecretAnswer = value
            OnPropertyChanged("SecretAnswer")
        End Set
    End Property


    Private _Status As Integer
    ''' <summary>
    ''' A plain Integer, separate from the RAFBasicInfo.Status enum. It reads 0 while unset.
    ''' </summary>
    Public Property Status() As Integer
        Get
            If CObj(_Status) Is Nothing Then
                Return 0
            Else
                Return _Status
            End If
        End Get
        Set(ByVal value As Integer)
            _Status = value
            OnPropertyChanged("Status")
        End Set
    End Property

    Private _ContactEmail As String
    Public Property ContactEmail() As String
        Get
            Return _ContactEmail
        End Get
        Set(ByVal value As String)
            _ContactEmail = value
            OnPropertyChanged("ContactEmail")
        End Set
    End Property


    Private _CreatedOn As DateTime
    ''' <summary>
    ''' An unset value is DateTime.MinValue.
    ''' </summary>
    Public Property CreatedOn() As DateTime
        Get
            Return _CreatedOn
        End Get
        Set(ByVal value As DateTime)
            _CreatedOn = value
            OnPropertyChanged("CreatedOn")
        End Set
    End Property

    Private _CreatedBy As String
    Public Property CreatedBy() As String
        Get
            Return _CreatedBy
        End Get
        Set(ByVal value As String)
            _CreatedBy = value
            OnPropertyChanged("CreatedBy")
        End Set
    End Property

    Private _IsUserLocked As Boolean
    ''' <summary>
    ''' Bound from the IsLocked column by the four-part binder, which carries ParseAsBoolean True
    ''' and TrueValue "1".
    ''' </summary>
    Public Property IsUserLocked() As Boolean
        Get
            Return _IsUserLocked
        End Get
        Set(ByVal value As Boolean)
            _IsUserLocked = value
            OnPropertyChanged("IsUserLocked")
        End Set
    End Property

    ''' <summary>
    ''' Writes the field directly, so constructing a User raises no PropertyChanged event.
    ''' </summary>
    Sub New(ByVal intAccountID As Integer)
        _AccountID = intAccountID
    End Sub

    ''' <summary>
    ''' AccountID is already 0 by default. The explicit assignment keeps both constructors setting
    ''' it.
    ''' </summary>
    Sub New()
        _AccountID = 0
    End Sub

    ''' <summary>
    ''' Enum.GetValues returns a UserType array, which the cast exposes as a sequence in value
    ''' order: None, Admin, Standard. None is included.
    ''' </summary>
    Public Function GetUserTypes() As IEnumerable(Of UserType)
        Return CType([Enum].GetValues(GetType(UserType)), IEnumerable(Of UserType))
    End Function

End Class
