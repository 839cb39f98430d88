' Holds shared settings plus an Engagement object from PVPLibrary, with no logic of its own; each
' property only stores and returns its private field, and the public fields are read and written
' directly.
Imports PVPLibrary
Public Class EMAContainer
    Public TempArea As String
    Private intOpenMultipleApp As Integer
    Private strWebServicePath As String
    Private blnFromServiceCenter As Boolean

    ''' <summary>
    ''' Nothing here creates this object, so it stays Nothing until a caller assigns one.
    ''' </summary>
    Public objEngagement As Engagement

    Public Property OpenMultipleApp() As Int32
        Get
            Return intOpenMultipleApp
        End Get
        Set(ByVal Value As Int32)
            intOpenMultipleApp = Value
        End Set
    End Property

    Public Property WebServicePath() As String
        Get
            Return strWebServicePath
        End Get
        Set(ByVal Value As String)
            strWebServicePath = Value
        End Set
    End Property

    Public Property FromServiceCenter() As Boolean
        Get
            Return blnFromServiceCenter
        End Get
        Set(ByVal Value As Boolean)
            blnFromServiceCenter = Value
        End Set
    End Property


End Class
