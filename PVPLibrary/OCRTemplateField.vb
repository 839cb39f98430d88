''' <summary>
''' Describes one field within an OCR template and cannot be changed once built. Every value is
''' passed to the constructor and exposed only through read-only properties, with no setters or
''' methods to alter it later. It carries the same kinds of keys that OCRData holds: the template
''' and fax form field IDs, FaxDWPCode, table and field names, row numbers and rule text.
''' </summary>
<Serializable()> _
Public Class OCRTemplateField

#Region "OCRTemplateField Properties:"
#Region "ID RELATED:"
    Private intID As Integer
    Public ReadOnly Property ID() As Integer
        Get
            Return intID
        End Get
    End Property

    Private intTemplateID As Integer
    Public ReadOnly Property TemplateID() As Integer
        Get
            Return intTemplateID
        End Get
    End Property

    Private intFaxFormFieldID As Integer
    Public ReadOnly Property FaxFormFieldID() As Integer
        Get
            Return intFaxFormFieldID
        End Get
    End Property

    Private strFaxDWPCode As String
    Public ReadOnly Property FaxDWPCode() As String
        Get
            Return strFaxDWPCode
        End Get
    End Property

    Private strTableName As String
    Public ReadOnly Property TableName() As String
        Get
            Return strTableName
        End Get
    End Property

    Private strFieldName As String
    Public ReadOnly Property FieldName() As String
        Get
            Return strFieldName
        End Get
    End Property

    ''' <summary>
    ''' RowNo and FaxRowNumber are separate values supplied independently, and the constructor does
    ''' not derive one from the other.
    ''' </summary>
    Private intRowNo As Integer
    Public ReadOnly Property RowNo() As Integer
        Get
            Return intRowNo
        End Get
    End Property

    Private intFaxRowNumber As Integer
    Public ReadOnly Property FaxRowNumber() As Integer
        Get
            Return intFaxRowNumber
        End Get
    End Property

    ''' <summary>
    ''' Rule is held as plain text, and nothing here parses or applies it.
    ''' </summary>
    Private strRule As String
    Public ReadOnly Property Rule() As String
        Get
            Return strRule
        End Get
    End Property
#End Region

#End Region

#Region "New Constructor:"
    ''' <summary>
    ''' Parameters are assigned straight to their fields without checks, so Nothing strings and zero
    ''' or negative numbers are kept exactly as given.
    ''' </summary>
    Public Sub New(ByVal intID As Integer, _
                     ByVal intTemplateID As Integer, _
                     ByVal intFaxFormFieldID As Integer, _
                     ByVal strFaxDWPCode As String, _
                     ByVal strTableName As String, _
                     ByVal strFieldName As String, _
                     ByVal intRowNo As Integer, _
                     ByVal intFaxRowNumber As Integer, _
                     ByVal strRule As String)

        Me.intID = intID
        Me.intTemplateID = intTemplateID
        Me.intFaxFormFieldID = intFaxFormFieldID
        Me.strFaxDWPCode = strFaxDWPCode
        Me.strTableName = strTableName
        Me.strFieldName = strFieldName
        Me.intRowNo = intRowNo
        Me.intFaxRowNumber = intFaxRowNumber
        Me.strRule = strRule
    End Sub
#End Region
End Class
