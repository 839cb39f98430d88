''' <summary>
''' Pairs an integer ID with a message string, both set once by the constructor and read-only
''' afterwards. The constructor stores the values without checking either one.
''' </summary>
<Serializable()>
Public Class RENVIVANDisplayInfo

#Region "RENVIVANDisplayInfo"

    Private intID As Integer
    Public ReadOnly Property ID() As Integer
        Get
            Return intID
        End Get
    End Property

    ''' <summary>
    ''' The message is returned exactly as stored, including Nothing.
    ''' </summary>
    Private strDisplayMessage As String

    Public ReadOnly Property DisplayMessage() As String
        Get
            Return strDisplayMessage
        End Get
    End Property

#End Region

#Region "New Constructor"

    Public Sub New(ByVal intID As Integer, ByVal strDisplayMessage As String)
        Try
            Me.intID = intID
            Me.strDisplayMessage = strDisplayMessage
        Catch excep As Exception
            Throw excep
        End Try
    End Sub

#End Region

End Class
