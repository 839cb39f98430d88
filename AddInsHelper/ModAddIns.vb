Imports System.Net
Module ModAddIns
    ''' <summary>
    ''' Kept in a module, so one cookie container serves all callers.
    ''' </summary>
    Public spwscookie As CookieContainer

    Dim _WSURL As String
End Module
