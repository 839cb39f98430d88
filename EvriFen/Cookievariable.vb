''' <summary>
''' Process-wide state: error-dialog choice flags, error heading and detail, an image selector and a
''' cookie container.
''' </summary>
Module Cookievariable
    Public blnNoError As Boolean = False

    Public blnLogOff As Boolean
    Public blnRetry As Boolean
    Public blnCancel As Boolean

    Public intImageDisplayValue As Integer

    Public strErrorHeading As String
    Public strErrorDetail As String
    Public spwscookie As System.Net.CookieContainer
End Module
