''' <summary>
''' Names a document type by ID and name, and collects SPVOCRTemplate objects for it in a public
''' array that starts with an unused slot at index 0.
''' </summary>
<Serializable()> _
Public Class RENVIVANDocumentType

#Region "Document Type RENVIVAN Variables "

    Private intID As Integer
    Public ReadOnly Property ID() As Integer
        Get
            Return intID
        End Get
    End Property

    Private strName As String
    Public ReadOnly Property Name() As String
        Get
            Return strName
        End Get
    End Property
#End Region

#Region "New Constructor:"
    Public Sub New(ByVal intID As Integer, ByVal strName As String)

        Try
            Me.intID = intID
            Me.strName = strName
            ReDim arrSPVOCRTemplate(0)

        Catch excep As Exception
            Throw excep
        End Try
    End Sub
#End Region

#Region "OCR Templates "
    Public arrSPVOCRTemplate() As SPVOCRTemplate
    Public Sub AddSPVOCRTemplate(ByVal oTemplate As SPVOCRTemplate)
        Try
            ' Templates are appended at UBound + 1, so the nth template added sits at index n and
            ' the array's upper bound equals the count.
            Dim intCount As Integer = UBound(arrSPVOCRTemplate) + 1
            ReDim Preserve arrSPVOCRTemplate(intCount)
            arrSPVOCRTemplate(intCount) = oTemplate
        Catch excep As Exception
            Throw excep
        End Try
    End Sub
#End Region

End Class
