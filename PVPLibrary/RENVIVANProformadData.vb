''' <summary>
''' Carries one string value keyed by its FieldDWPCode, plus a record ID; the constructor sets all
''' three fields and the read-only properties only return them, so an instance never changes after
''' it is created.
''' </summary>
<Serializable()> Public Class RENVIVANProformadData
    Private intID As Integer
    Private strFieldDWPCode As String
    Private strValue As String

    Public ReadOnly Property ID() As Integer
        Get
            Return intID
        End Get
    End Property

    Public ReadOnly Property FieldDWPCode() As String
        Get
            Return strFieldDWPCode
        End Get
    End Property

    Public ReadOnly Property Value() As String
        Get
            Return strValue
        End Get
    End Property

    Public Sub New(ByVal intID As Integer, ByVal strFieldDWPCode As String, ByVal strValue As String)
        Try
            Me.intID = intID
            Me.strFieldDWPCode = strFieldDWPCode
            Me.strValue = strValue
        Catch oEx As Exception
            Throw oEx
        End Try
    End Sub
End Class
