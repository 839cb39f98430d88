''' <summary>
''' Carries one uploaded file's account and application IDs, name, extension, email domain, path and
''' page count, and raises PropertyChanged on every assignment. GetBinders lists column-to-property
''' pairs as brace-wrapped strings. GetBindings parses them once into DataToClassBinding items and
''' caches them for later calls. The data column UploadPath feeds the FilePath property, the only
''' pair here whose two names differ.
''' </summary>
<Serializable()>
Public Class SubmissionFile
    Implements System.ComponentModel.INotifyPropertyChanged, IBindable


    ''' <summary>
    ''' Each entry is ColumnName:PropertyName, optionally followed by a boolean-parse flag and the
    ''' text that counts as true. It is private here but reachable through an IBindable reference.
    ''' </summary>
    Private Function GetBinders() As System.Collections.Generic.List(Of String) Implements IBindable.GetBinders
        Dim _binders As New System.Collections.Generic.List(Of String)
        _binders.Add("{AccountID:AccountID}")
        _binders.Add("{ApplicationID:ApplicationID}")
        _binders.Add("{FileName:FileName}")
        _binders.Add("{FileExtension:FileExtension}")
        _binders.Add("{EmailDomain:EmailDomain}")
        _binders.Add("{UploadPath:FilePath}")
        _binders.Add("{NoOfPages:NoOfPages}")
        Return _binders
    End Function

    ''' <summary>
    ''' Cache built by GetBindings. Because it is NonSerialized, it is Nothing after
    ''' deserialization, so the list is rebuilt on the next call.
    ''' </summary>
    <NonSerialized()> Private ocBindings As System.Collections.ObjectModel.ObservableCollection(Of DataToClassBinding)

    Public Function GetBindings() As System.Collections.ObjectModel.ObservableCollection(Of DataToClassBinding) Implements IBindable.GetBindings
        If ocBindings Is Nothing Then
            ocBindings = New System.Collections.ObjectModel.ObservableCollection(Of DataToClassBinding)
            For Each _binder As String In Me.GetBinders
                ' Example: "{UploadPath:FilePath}" becomes "UploadPath:FilePath", splits into two
                ' items, and yields ColumnName UploadPath and PropertyName FilePath with the
                ' boolean fields left untouched.
                Dim _b As String = _binder.Replace("{", "").Replace("}", "")
                ' RemoveEmptyEntries drops blank segments, so in "A::B" the B moves into the
                ' PropertyName slot.
                Dim _items() As String = _b.Split(New String() {":"}, StringSplitOptions.RemoveEmptyEntries)
                Dim _dtc As New DataToClassBinding
                If _items.Count > 3 Then _dtc.TrueValue = _items(3) 'In case its boolean field value
                ' CBool throws on a third segment that is not boolean or numeric text.
                If _items.Count > 2 Then _dtc.ParseAsBoolean = CBool(_items(2))
                If _items.Count > 1 Then _dtc.PropertyName = _items(1)
                ' An entry with no segments adds nothing, so the collection can hold fewer items
                ' than GetBinders returns.
                If _items.Count > 0 Then
                    _dtc.ColumnName = _items(0)
                    ocBindings.Add(_dtc)
                End If
            Next
        End If
        Return ocBindings
    End Function

    ''' <summary>
    ''' NonSerialized keeps handlers out of the serialized graph, so listeners must subscribe again
    ''' on a deserialized copy.
    ''' </summary>
    <NonSerialized()> Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Protected Sub OnPropertyChanged(ByVal strPropertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(strPropertyName))
    End Sub

    Private _AccountID As Integer
    Public Property AccountID() As Integer
        Get
            Return _AccountID
        End Get
        Set(ByVal value As Integer)
            ' The event fires on every assignment, even when the new value equals the old one.
            _AccountID = value
            OnPropertyChanged("AccountID")
        End Set
    End Property


    Private _ApplicationID As Integer
    Public Property ApplicationID() As Integer
        Get
            Return _ApplicationID
        End Get
        Set(ByVal value As Integer)
            _ApplicationID = value
            OnPropertyChanged("ApplicationID")
        End Set
    End Property

    Private _FileName As String
    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal value As String)
            _FileName = value
            OnPropertyChanged("FileName")
        End Set
    End Property

    Private _FileExtension As String
    Public Property FileExtension() As String
        Get
            Return _FileExtension
        End Get
        Set(ByVal value As String)
            _FileExtension = value
            OnPropertyChanged("FileExtension")
        End Set
    End Property

    Private _EmailDomain As String
    Public Property EmailDomain() As String
        Get
            Return _EmailDomain
        End Get
        Set(ByVal value As String)
            _EmailDomain = value
            OnPropertyChanged("EmailDomain")
        End Set
    End Property

    Private _FilePath As String
    Public Property FilePath() As String
        Get
            Return _FilePath
        End Get
        Set(ByVal value As String)
            _FilePath = value
            OnPropertyChanged("FilePath")
        End Set
    End Property

    Private _NoOfPages As Integer
    Public Property NoOfPages() As Integer
        Get
            Return _NoOfPages
        End Get
        Set(ByVal value As Integer)
            _NoOfPages = value
            OnPropertyChanged("NoOfPages")
        End Set
    End Property

End Class
