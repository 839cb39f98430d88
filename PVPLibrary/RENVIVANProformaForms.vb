''' <summary>
''' Holds one form record as read-only values: an ID, a name, a form type ID and a Proformad value,
''' all fixed by the constructor, since no property has a setter.
''' </summary>
<Serializable()> Public Class RENVIVANProformaForms
    Private intID As Integer
    Private strName As String
    Private intFormTypeID As Integer
    Private intProformad As Integer

    Public ReadOnly Property ID() As Integer
        Get
            Return intID
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            Return strName
        End Get
    End Property
    ''' <summary>
    ''' The Integer field is returned as a String through implicit conversion, so a form type ID of
    ''' 7 reads as "7"; Proformad below converts the same way.
    ''' </summary>
    Public ReadOnly Property FormTypeID() As String
        Get
            Return intFormTypeID
        End Get
    End Property
    Public ReadOnly Property Proformad() As String
        Get
            Return intProformad
        End Get
    End Property

    Public Sub New(ByVal intID As Integer, ByVal strName As String, ByVal intFormTypeID As Integer, ByVal intProformad As Integer)
        Try
            Me.intID = intID
            Me.strName = strName
            Me.intFormTypeID = intFormTypeID
            Me.intProformad = intProformad
        Catch oEx As Exception
            Throw oEx
        End Try

    End Sub

End Class
