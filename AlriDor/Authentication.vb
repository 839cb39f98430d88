''' <summary>
''' Answer of the user service's LoginAuthentication, sent as BinaryFormatter bytes and unpacked by
''' Marshalling.UnPackAuthentication_ByteArray.
''' </summary>
<Serializable()>
Public Class Authentication

    Public Property IsAuthenticatedUser As Boolean
    Public Property IsUserLocked As Boolean
    Public Property LoginAttemptCount As Integer
    Public Property ForcePasswordReset As Boolean
    Public Property UserID As Integer
    Public Property AccountID As Integer
    Public Property UserType As UserType = AlriDor.UserType.None
    Public Property EncryptedPassword As String
    Public Property EmailDomain As String
    Public Property ErrorMessege As String

End Class
