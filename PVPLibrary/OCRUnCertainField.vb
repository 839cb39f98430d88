''' <summary>
''' All properties are read-only with no setters, so a value can only reach an instance through the
''' constructor.
''' </summary>
<Serializable()> _
Public Class OCRUnCertainField

#Region "OCRUnCertainField Properties:"
#Region "ID RELATED:"
    Private intID As Integer

    Public ReadOnly Property ID() As Integer
        Get
            Return intID
        End Get
    End Property

    Private intCount As Integer

    Public ReadOnly Property Count() As Integer
        Get
            Return intCount
        End Get
    End Property

    Private intLeft As Integer

    ''' <summary>
    ''' Left, Top, Right and Bottom are independent integers, and nothing here checks that Left is
    ''' at most Right or that Top is at most Bottom.
    ''' </summary>
    Public ReadOnly Property Left() As Integer
        Get
            Return intLeft
        End Get
    End Property

    Private intTop As Integer

    Public ReadOnly Property Top() As Integer
        Get
            Return intTop
        End Get
    End Property

    Private intRight As Integer
    Public ReadOnly Property Right() As Integer
        Get
            Return intRight
        End Get
    End Property

    Private intBottom As Integer
    Public ReadOnly Property Bottom() As Integer
        Get
            Return intBottom
        End Get
    End Property

    Private intPosition As Integer
    Public ReadOnly Property Position() As Integer
        Get
            Return intPosition
        End Get
    End Property

    Private strValue As String
    ''' <summary>
    ''' Value returns Nothing when the constructor was given Nothing, so a caller should check it
    ''' before using string members on it.
    ''' </summary>
    Public ReadOnly Property Value() As String
        Get
            Return strValue
        End Get
    End Property
#End Region

#End Region
#Region "New Constructor:"
    Public Sub New(ByVal strDetailName As String, _
                     ByVal strValue As String, _
                     ByVal intSequence As Integer)
        Me.intID = intID
        Me.intCount = intCount
        Me.intLeft = intLeft
        Me.intTop = intTop
        Me.intRight = intRight
        Me.intBottom = intBottom
        Me.intPosition = intPosition
        ' Inside the constructor the parameter strValue shadows the field of the same name, so Me.
        ' is what routes the argument into the field that Value returns; without it the parameter
        ' would only be assigned to itself.
        Me.strValue = strValue
    End Sub
#End Region
End Class
