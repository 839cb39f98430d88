''' <summary>
''' One source document (file) of the engagement, appended through Engagement.AddDocumentInfo.
''' </summary>
<Serializable()> _
Public Class DocumentInfo

    Private strFileName As String
    Public Property FileName() As String
        Get
            Return strFileName
        End Get
        Set(ByVal Value As String)
            strFileName = Value
        End Set
    End Property

    Public Sub New(ByVal strFileName As String)
        Me.strFileName = strFileName
    End Sub

End Class
