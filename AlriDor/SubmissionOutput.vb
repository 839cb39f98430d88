''' <summary>
''' Carries one output record's account and application IDs, template ID, three template names, file
''' path and email domain, and raises PropertyChanged after each property assignment. Its GetBinders
''' and GetBindings pair works as in SubmissionFile: the binder strings are parsed once into
''' DataToClassBinding items that are cached on the instance. Every binder here maps a column to the
''' property of the same name.
''' </summary>
<Serializable()>
Public Class SubmissionOutput
    Implements System.ComponentModel.INotifyPropertyChanged, IBindable


    ''' <summary>
    ''' All eight entries have two parts, so none of the resulting bindings gets ParseAsBoolean or
    ''' TrueValue assigned.
    ''' </summary>
    Private Function GetBinders() As System.Collections.Generic.List(Of String) Implements IBindable.GetBinders
        Dim _binders As New System.Collections.Generic.List(Of String)
        _binders.Add("{AccountID:AccountID}")
        _binders.Add("{ApplicationID:ApplicationID}")
        _binders.Add("{TemplateID:TemplateID}")
        _binders.Add("{TemplateName:TemplateName}")
        _binders.Add("{InputTemplateName:InputTemplateName}")
        _binders.Add("{OutputTemplateName:OutputTemplateName}")
        _binders.Add("{FilePath:FilePath}")
        _binders.Add("{EmailDomain:EmailDomain}")
        Return _binders
    End Function

    ''' <summary>
    ''' Not serialized, so a deserialized instance starts with Nothing here and rebuilds it on the
    ''' first GetBindings call.
    ''' </summary>
    <NonSerialized()> Private ocBindings As System.Collections.ObjectModel.ObservableCollection(Of DataToClassBinding)

    Public Function GetBindings() As System.Collections.ObjectModel.ObservableCollection(Of DataToClassBinding) Implements IBindable.GetBindings
        ' Builds only once per instance. Later calls return the same collection object, so any
        ' change a caller makes to it persists.
        If ocBindings Is Nothing Then
            ocBindings = New System.Collections.ObjectModel.ObservableCollection(Of DataToClassBinding)
            For Each _binder As String In Me.GetBinders
                Dim _b As String = _binder.Replace("{", "").Replace("}", "")
                ' Example: "{TemplateID:TemplateID}" splits into "TemplateID" and "TemplateID",
                ' which gives the two-item case below.
                Dim _items() As String = _b.Split(New String() {":"}, StringSplitOptions.RemoveEmptyEntries)
                Dim _dtc As New DataToClassBinding
                ' The tests run from the highest index down, but each one reads a fixed position.
                ' So a four-part entry fills all four fields, and a one-part entry fills only
                ' ColumnName.
                If _items.Count > 3 Then _dtc.TrueValue = _items(3) 'In case its boolean field value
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
    ''' Handlers are excluded from serialization, so subscribers of the original object are not
    ''' attached to a deserialized copy.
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
            ' The value is assigned before the notification, so handlers that read AccountID see
            ' the new value.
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

    Private _TemplateID As Integer
    Public Property TemplateID() As Integer
        Get
            Return _TemplateID
        End Get
        Set(ByVal value As Integer)
            _TemplateID = value
            OnPropertyChanged("TemplateID")
        End Set
    End Property

    Private _TemplateName As String
    Public Property TemplateName() As String
        Get
            Return _TemplateName
        End Get
        Set(ByVal value As String)
            _TemplateName = value
            OnPropertyChanged("TemplateName")
        End Set
    End Property
    Private _InputTemplateName As String
    Public Property InputTemplateName() As String
        Get
            Return _InputTemplateName
        End Get
        Set(ByVal value As String)
            _InputTemplateName = value
            OnPropertyChanged("InputTemplateName")
        End Set
    End Property
    Private _OutputTemplateName As String
    Public Property OutputTemplateName() As String
        Get
            Return _OutputTemplateName
        End Get
        Set(ByVal value As String)
            _OutputTemplateName = value
            OnPropertyChanged("OutputTemplateName")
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

End Class
