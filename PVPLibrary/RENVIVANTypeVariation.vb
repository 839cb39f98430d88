''' <summary>
''' One broker's variation of an OCR template: the engagement lists them in arrRENVIVANTypeVariation
''' (found by ID through GetRENVIVANTypeVariationIndex) and the form-type lists show BrokerName for
''' the template OCRTemplateID.
''' </summary>
<Serializable()> _
Public Class RENVIVANTypeVariation

#Region "Type Variation Variables "

    Private intID As Integer
    Public ReadOnly Property ID() As Integer
        Get
            Return intID
        End Get
    End Property

    Private intOCRTemplateID As Integer
    Public ReadOnly Property OCRTemplateID() As Integer
        Get
            Return intOCRTemplateID
        End Get
    End Property

    Private strBrokerName As String
    Public ReadOnly Property BrokerName() As String
        Get
            Return strBrokerName
        End Get
    End Property
#End Region

#Region "New Constructor:"
    Public Sub New(ByVal intID As Integer, ByVal intOCRTemplateID As Integer, ByVal strBrokerName As String)
        Me.intID = intID
        Me.intOCRTemplateID = intOCRTemplateID
        Me.strBrokerName = strBrokerName
    End Sub
#End Region

End Class
