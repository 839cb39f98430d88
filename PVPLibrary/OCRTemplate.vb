''' <summary>
''' Describes one OCR template by its ID, name and fax form ID, all fixed at construction, and
''' gathers its OCRTemplateField entries in a public array. The array starts with an unused slot at
''' index 0, so fields added through AddOCRTemplateField occupy indexes 1 upward.
''' </summary>
<Serializable()> _
Public Class OCRTemplate

#Region "OCRTemplate Properties:"

#Region "ID RELATED:"
    Private intID As Integer
    Public ReadOnly Property ID() As Integer
        Get
            Return intID
        End Get
    End Property

    Private strTemplateName As String
    Public ReadOnly Property TemplateName() As String
        Get
            Return strTemplateName
        End Get
    End Property

    Private intFaxFormID As Integer
    Public ReadOnly Property FaxFormID() As Integer
        Get
            Return intFaxFormID
        End Get
    End Property
#End Region

#End Region

#Region "New Constructor:"
    Public Sub New(ByVal intID As Integer, _
                  ByVal strTemplateName As String, _
                  ByVal intFaxFormID As Integer)

        Me.intID = intID
        Me.strTemplateName = strTemplateName
        Me.intFaxFormID = intFaxFormID

        ReDim arrOCRTemplateField(0)

    End Sub
#End Region

#Region "OCR Template Field:"
    Public arrOCRTemplateField() As OCRTemplateField
    Public Sub AddOCRTemplateField(ByVal oOCRTemplateField As OCRTemplateField)
        Try
            ' The first call computes intCount as 1 from the initial upper bound of 0. Each call
            ' copies the whole array to grow it by one slot.
            Dim intCount As Integer = UBound(arrOCRTemplateField) + 1
            ReDim Preserve arrOCRTemplateField(intCount)
            arrOCRTemplateField(intCount) = oOCRTemplateField
        Catch excep As Exception
            Throw excep
        End Try
    End Sub
#End Region

End Class
