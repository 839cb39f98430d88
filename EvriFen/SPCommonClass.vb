''' <summary>
''' Exposes the process-wide error state in Cookievariable as instance properties and shows the
''' ErrorDisplay dialog. LogOff, Retry, Cancel, ErrorOccured, ImageValue, ErrorHeading and
''' ErrorDetail read and write module fields, so all instances see the same values. UserID,
''' DomainID, EngagementID and FromServicecenter are per instance. The base URL is a Shared field
''' set through SetUrl and joined to a service name by GetPathURL. ResetVariable clears the choice
''' flags, and each ShowErrorLogForm call builds, shows and disposes a fresh dialog.
''' </summary>
Public Class SPCommonClass
    ''' <summary>
    ''' Shared, so a value set through SetUrl on any instance is the one GetPathURL uses on every
    ''' instance.
    ''' </summary>
    Private Shared strUrl As String
    Private strguid As String
    Private intEngID As Integer
    Private strFromServiceCenter As String
    Private intUserID As Integer
    Private intDomainID As Integer
    ''' <summary>
    ''' This is a separate field from the module field of the same name, and inside this class it
    ''' hides that field.
    ''' </summary>
    Public Shared spwscookie As System.Net.CookieContainer
    Public Property SetUrl() As String
        Get
            Return strUrl
        End Get
        Set(ByVal Value As String)
            strUrl = Value
        End Set
    End Property
    Public Property UserID() As Integer
        Get
            Return intUserID
        End Get
        Set(ByVal Value As Integer)
            intUserID = Value
        End Set
    End Property
    Public Property DomainID() As Integer
        Get
            Return intDomainID
        End Get
        Set(ByVal Value As Integer)
            intDomainID = Value
        End Set
    End Property
    Public Property EngagementID() As Integer
        Get
            Return intEngID
        End Get
        Set(ByVal Value As Integer)
            intEngID = Value
        End Set
    End Property
    Public Property FromServicecenter() As String
        Get
            Return strFromServiceCenter
        End Get
        Set(ByVal Value As String)
            strFromServiceCenter = Value
        End Set
    End Property
    ''' <summary>
    ''' Plain concatenation with no separator: base "A/" and name "B.asmx" give "A/B.asmx", so the
    ''' base must carry its own trailing slash. If no base was set, only the service name is
    ''' returned.
    ''' </summary>
    Friend Shared Function GetPathURL(ByVal strServicename As String) As String
        Return strUrl + strServicename
    End Function
    Public Property LogOff() As Boolean
        Get
            Return blnLogOff
        End Get
        Set(ByVal Value As Boolean)
            blnLogOff = Value
        End Set
    End Property
    Public Property Retry() As Boolean
        Get
            Return blnRetry
        End Get
        Set(ByVal Value As Boolean)
            blnRetry = Value
        End Set
    End Property
    Public Property Cancel() As Boolean
        Get
            Return blnCancel
        End Get
        Set(ByVal Value As Boolean)
            blnCancel = Value
        End Set
    End Property
    ''' <summary>
    ''' The value is stored in the module flag blnNoError, and ResetVariable sets that flag back to
    ''' False.
    ''' </summary>
    Public Property ErrorOccured() As Boolean
        Get
            Return blnNoError
        End Get
        Set(ByVal Value As Boolean)
            blnNoError = Value
        End Set
    End Property
    Public Property ImageValue() As Integer
        Get
            Return intImageDisplayValue
        End Get
        Set(ByVal Value As Integer)
            intImageDisplayValue = Value
        End Set
    End Property
    Public Property ErrorHeading() As String
        Get
            Return strErrorHeading
        End Get
        Set(ByVal Value As String)

            strErrorHeading = Value
        End Set
    End Property
    Public Property ErrorDetail() As String
        Get
            Return strErrorDetail
        End Get
        Set(ByVal Value As String)

            strErrorDetail = Value
        End Set
    End Property
    ''' <summary>
    ''' This overload passes ex to ShowButtons, while the others pass the detail text there. A call
    ''' with exactly seven arguments binds to the overload below, because it needs no defaulted
    ''' parameter.
    ''' </summary>
    Public Sub ShowErrorLogForm(ByVal ShowLogOff As Boolean, ByVal ShowRetry As Boolean, ByVal ShowCancel As Boolean, ByVal IsAdminLogin As Boolean, ByVal strErrorHeading As String, ByVal strErrorDetail As String, Optional ByVal intImage As Integer = 0, Optional ByVal ex As Object = Nothing)
        Dim ED As New ErrorDisplay
        ED.ShowButtons(ShowLogOff, ShowRetry, ShowCancel, IsAdminLogin, ex)
        ED.ResetHeading(strErrorHeading)
        ED.ResetDescription(strErrorDetail)
        ED.ResetImage(intImage)
        ' ShowDialog is modal, so the dialog is disposed only after it closes.
        ED.ShowDialog()
        ED.Dispose()
        ED = Nothing
    End Sub
    ''' <summary>
    ''' Runs the same steps as above, but ShowButtons receives strErrorDetail as its last argument
    ''' instead of an exception.
    ''' </summary>
    Public Sub ShowErrorLogForm(ByVal ShowLogOff As Boolean, ByVal ShowRetry As Boolean, ByVal ShowCancel As Boolean, ByVal IsAdminLogin As Boolean, ByVal strErrorHeading As String, ByVal strErrorDetail As String, ByVal intImage As Integer)
        Dim ED As New ErrorDisplay
        ED.ShowButtons(ShowLogOff, ShowRetry, ShowCancel, IsAdminLogin, strErrorDetail)
        ED.ResetHeading(strErrorHeading)
        ED.ResetDescription(strErrorDetail)
        ED.ResetImage(intImage)
        ED.ShowDialog()
        ED.Dispose()
        ED = Nothing
    End Sub
    ''' <summary>
    ''' Also sets a separate message through ResetMessage before showing the dialog.
    ''' </summary>
    Public Sub ShowSaveErrorLogForm(ByVal ShowLogOff As Boolean, ByVal ShowRetry As Boolean, ByVal ShowCancel As Boolean, ByVal IsAdminLogin As Boolean, ByVal strErrorHeading As String, ByVal strErrorDetail As String, ByVal intImage As Integer, ByVal strMessage As String)
        Dim ED As New ErrorDisplay
        ED.ShowButtons(ShowLogOff, ShowRetry, ShowCancel, IsAdminLogin, strErrorDetail)
        ED.ResetHeading(strErrorHeading)
        ED.ResetDescription(strErrorDetail)
        ED.ResetMessage(strMessage)
        ED.ResetImage(intImage)
        ' This runs after the Reset calls, so Label1 is empty when the dialog opens even if one of
        ' those calls set it.
        ED.Label1.Text = ""
        ED.ShowDialog()
        ED.Dispose()
        ED = Nothing
    End Sub
    ''' <summary>
    ''' Only the four choice flags are cleared. Heading, detail and image value keep their last
    ''' values.
    ''' </summary>
    Public Sub ResetVariable()
        blnCancel = False
        blnLogOff = False
        blnRetry = False
        blnNoError = False

    End Sub
End Class
