''' <summary>
''' One parsed "{Column:Property[:ParseAsBoolean[:TrueValue]]}" entry of an IBindable's GetBinders.
''' </summary>
<Serializable()>
Public Class DataToClassBinding

    ''' <summary>
    ''' BinaryFormatter writes these private backing fields by name. Renaming one changes the
    ''' serialized form that packed messages carry.
    ''' </summary>
    Private _ColumnName As String
    Public Property ColumnName() As String
        Get
            Return _ColumnName
        End Get
        Set(ByVal value As String)
            _ColumnName = value
        End Set
    End Property

    Private _PropertyName As String
    Public Property PropertyName() As String
        Get
            Return _PropertyName
        End Get
        Set(ByVal value As String)
            _PropertyName = value
        End Set
    End Property

    Private _ParseAsBoolean As Boolean
    Public Property ParseAsBoolean() As Boolean
        Get
            Return _ParseAsBoolean
        End Get
        Set(ByVal value As Boolean)
            _ParseAsBoolean = value
        End Set
    End Property

    ''' <summary>
    ''' This stays Nothing until it is set, even when ParseAsBoolean is True. Nothing in this class
    ''' ties the two properties together.
    ''' </summary>
    Private _TrueValue As String
    Public Property TrueValue() As String
        Get
            Return _TrueValue
        End Get
        Set(ByVal value As String)
            _TrueValue = value
        End Set
    End Property

End Class
