''' <summary>
''' Carries error details in a serializable object: a numeric error number, a custom number, system
''' and custom descriptions, an error category, the caught exception and an admin-login flag. Every
''' value is set through a property after construction, except the error number, which the Long
''' constructor can also supply.
''' </summary>
<Serializable()> _
Public Class SPErrorObject
    Private lngErrorNumber As Long
    Private strCustomDescription As String
    Private strErrorDescription As String
    Private lngCustomerErrorNumber As Integer
    Private enmErrorType As TypeofError
    Private exErrorObj As Exception
    Private blnAdminLogin As Boolean

    Public Enum TypeofError
        NoError = 0
        ServerBusy = 1
        InvalidSession = 2
        SessionTimeOut = 3
        InternalError = 4
        Exiterrors = 5
    End Enum

    Public Sub New(ByVal Errornumber As Long)
        lngErrorNumber = Errornumber
    End Sub

    ''' <summary>
    ''' This constructor leaves every field at its default: ErrorType is NoError, both numbers are
    ''' 0, and both descriptions are Nothing.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Property IsAdminLogin() As Boolean
        Get
            Return blnAdminLogin
        End Get
        Set(ByVal Value As Boolean)
            blnAdminLogin = Value
        End Set
    End Property

    Public Property ErrorObject() As Exception
        Get
            Return exErrorObj
        End Get
        Set(ByVal Value As Exception)
            exErrorObj = Value
        End Set
    End Property

    ''' <summary>
    ''' The number is stored as a Long but read back through CInt. If the Long constructor is given
    ''' a value above Integer.MaxValue or below Integer.MinValue, reading this property raises
    ''' OverflowException.
    ''' </summary>
    Public Property ErrorNumber() As Integer
        Get
            Return CInt(lngErrorNumber)
        End Get
        Set(ByVal Value As Integer)
            lngErrorNumber = Value
        End Set
    End Property

    ''' <summary>
    ''' This property is backed by an Integer field, so no conversion happens here, unlike in
    ''' ErrorNumber.
    ''' </summary>
    Public Property CustomErrorNumber() As Integer
        Get
            Return lngCustomerErrorNumber
        End Get
        Set(ByVal Value As Integer)
            lngCustomerErrorNumber = Value
        End Set
    End Property

    Public Property ErrorDescription() As String
        Get
            Return strErrorDescription
        End Get
        Set(ByVal Value As String)
            strErrorDescription = Value
        End Set
    End Property

    Public Property ErrorType() As TypeofError
        Get
            Return enmErrorType
        End Get
        Set(ByVal Value As TypeofError)
            enmErrorType = Value
        End Set
    End Property

    Public Property CustomErrorDescription() As String
        Get
            Return strCustomDescription
        End Get
        Set(ByVal Value As String)
            strCustomDescription = Value
        End Set
    End Property

End Class
