''' <summary>
''' Holds one recognized field value read from a scanned page, along with the batch, table and field
''' it belongs to, its page and edge coordinates, the fax-form and template references it was
''' matched against, and the rule text attached to it. The constructor fixes every identifying
''' value. Afterwards only Value, CorrectedValue, Operation, DeleteFlag and WSReturnObject can
''' change. Two public arrays collect ListValues and OCRUnCertainField items, and each Add method
''' grows its array by one slot at a time. Both arrays begin with an unused slot at index 0, so
''' their upper bound equals the number of items added.
''' </summary>
<Serializable()> _
Public Class OCRData
    ''' <summary>
    ''' Numbering starts at 1, and the constructor never sets Operation. A freshly built object
    ''' therefore reports 0, which matches none of these members until a caller assigns one.
    ''' </summary>
    Public Enum OperationEnum
        Unaffected = 1
        Inserted = 2
        Modified = 3
        Deleted = 4
    End Enum

    ''' <summary>
    ''' NotDeleted is 0, the field's default value, so every new object starts as NotDeleted even
    ''' though the constructor never sets DeleteFlag.
    ''' </summary>
    Public Enum DeletedEnum
        NotDeleted = 0
        SuccessfullyDeleted = 1
    End Enum

#Region "MAIN OCRDATA TABLE PROPERTIES:"
#Region "ID RELATED:"
    Private intID As Integer
    Public ReadOnly Property ID() As Integer
        Get
            Return intID
        End Get
    End Property

    Private strBatchID As String
    Public ReadOnly Property BatchID() As String
        Get
            Return strBatchID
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

    Private intRowNo As Integer
    Public ReadOnly Property RowNo() As Integer
        Get
            Return intRowNo
        End Get
    End Property

    Private intPageNo As Integer
    Public ReadOnly Property PageNo() As Integer
        Get
            Return intPageNo
        End Get
    End Property
#End Region

#Region "OCR AND HITL VALUES:"
    ''' <summary>
    ''' The four edge values are stored exactly as passed, and nothing checks that Left is below
    ''' Right or that Top is below Bottom.
    ''' </summary>
    Private intLeft As Integer
    Public ReadOnly Property Left() As Integer
        Get
            Return intLeft
        End Get
    End Property

    Private intTop As Integer
    Public ReadOnly Property Top() As Integer
        Get
            Return intTop
        End Get
    End Property

    Private intRight As Integer
    Public ReadOnly Property Right() As Integer
        Get
            Return intRight
        End Get
    End Property

    Private intBottom As Integer
    Public ReadOnly Property Bottom() As Integer
        Get
            Return intBottom
        End Get
    End Property

    Private strValue As String
    ''' <summary>
    ''' Value and CorrectedValue are kept in separate fields and both stay writable, so a correction
    ''' can be stored without overwriting the value given to the constructor.
    ''' </summary>
    Public Property Value() As String
        Get
            Return strValue
        End Get
        Set(ByVal Value As String)
            strValue = Value
        End Set
    End Property

    Private strCorrectedValue As String
    Public Property CorrectedValue() As String
        Get
            Return strCorrectedValue
        End Get
        Set(ByVal Value As String)
            strCorrectedValue = Value
        End Set
    End Property
#End Region

#Region "FAXFORM RELATED:"
    Private strFaxDWPCode As String
    Public ReadOnly Property FaxDWPCode() As String
        Get
            Return strFaxDWPCode
        End Get
    End Property
    Private intFaxRowNumber As Integer
    Public ReadOnly Property FaxRowNumber() As Integer
        Get
            Return intFaxRowNumber
        End Get
    End Property
#End Region

#Region "TEMPLATE RELATED:"
    Private intTemplateID As Integer
    Public ReadOnly Property TemplateID() As Integer
        Get
            Return intTemplateID
        End Get
    End Property
#End Region

    Private intTemplateFieldID As Integer
    Public ReadOnly Property TemplateFieldID() As Integer
        Get
            Return intTemplateFieldID
        End Get
    End Property

    Private intFaxFormFieldID As Integer
    Public ReadOnly Property FaxFormFieldID() As Integer
        Get
            Return intFaxFormFieldID
        End Get
    End Property

    Private strRule As String
    Public ReadOnly Property Rule() As String
        Get
            Return strRule
        End Get
    End Property

    Private enmOperation As OperationEnum
    Public Property Operation() As OperationEnum
        Get
            Return enmOperation
        End Get
        Set(ByVal value As OperationEnum)
            enmOperation = value
        End Set
    End Property

    ''' <summary>
    ''' The property is typed as Object, so anything can be stored here. When this object is
    ''' serialized, whatever is held here must itself be serializable or serialization fails.
    ''' </summary>
    Private objWSReturnObject As Object
    Public Property WSReturnObject() As Object
        Get
            Return objWSReturnObject
        End Get
        Set(ByVal Value As Object)
            objWSReturnObject = Value
        End Set
    End Property

    Private enmDeleteFlag As DeletedEnum
    Public Property DeleteFlag() As DeletedEnum
        Get
            Return enmDeleteFlag
        End Get
        Set(ByVal Value As DeletedEnum)
            enmDeleteFlag = Value
        End Set
    End Property

#Region "New Constructor:"
    ''' <summary>
    ''' Only the first eighteen parameters are required. If a caller omits objWSReturnObject, that
    ''' field stays Nothing.
    ''' </summary>
    Public Sub New(ByVal intID As Integer, _
                  ByVal strBatchID As String, _
                  ByVal strTableName As String, _
                  ByVal strFieldName As String, _
                  ByVal intRowNo As Integer, _
                  ByVal intPageNo As Integer, _
                  ByVal intLeft As Integer, _
                  ByVal intTop As Integer, _
                  ByVal intRight As Integer, _
                  ByVal intBottom As Integer, _
                  ByVal strValue As String, _
                  ByVal strCorrectedValue As String, _
                  ByVal strFaxDWPCode As String, _
                  ByVal intFaxRowNumber As Integer, _
                  ByVal intTemplateID As Integer, _
                  ByVal intTemplateFieldID As Integer, _
                  ByVal intFaxFormFieldID As Integer, _
                  ByVal strRule As String, _
                  Optional ByVal objWSReturnObject As Object = Nothing)

        Me.intID = intID
        Me.strBatchID = strBatchID
        Me.strTableName = strTableName
        Me.strFieldName = strFieldName
        Me.intRowNo = intRowNo
        Me.intPageNo = intPageNo
        Me.intLeft = intLeft
        Me.intTop = intTop
        Me.strValue = strValue
        Me.intRight = intRight
        Me.intBottom = intBottom
        Me.strValue = strValue
        Me.strCorrectedValue = strCorrectedValue
        Me.strFaxDWPCode = strFaxDWPCode
        Me.intFaxRowNumber = intFaxRowNumber
        Me.intTemplateID = intTemplateID
        Me.intTemplateFieldID = intTemplateFieldID
        Me.intFaxFormFieldID = intFaxFormFieldID
        Me.strRule = strRule
        Me.objWSReturnObject = objWSReturnObject

        ' Both arrays must exist before the Add methods run, because UBound on an unallocated
        ' array raises an exception. Sizing them to 0 leaves one empty slot at index 0.
        ReDim arrListValues(0)
        ReDim arrOCRUnCertainField(0)

    End Sub
#End Region
#End Region

#Region "ListValues:"
    Public arrListValues() As ListValues
    Public Sub AddListValues(ByVal oListValues As ListValues)
        Try
            ' The method reads the current upper bound and grows the array by one. Starting from
            ' the initial single slot, the first call gives intCount 1 and the second gives 2, so
            ' item n lands at index n and index 0 stays Nothing.
            Dim intCount As Integer = UBound(arrListValues) + 1
            ' ReDim Preserve allocates a new array and copies the existing elements into it, so
            ' each call costs time proportional to the current length.
            ReDim Preserve arrListValues(intCount)
            arrListValues(intCount) = oListValues
        Catch excep As Exception
            Throw excep
        End Try
    End Sub
#End Region

#Region "OCRUnCertainFields:"
    Public arrOCRUnCertainField() As OCRUnCertainField
    Public Sub AddOCRUnCertainField(ByVal oOCRUnCertainField As OCRUnCertainField)
        Try
            ' This uses the same append pattern as AddListValues, so item n is stored at index n.
            ' Loops over the array should start at 1 or skip the Nothing at index 0.
            Dim intCount As Integer = UBound(arrOCRUnCertainField) + 1
            ReDim Preserve arrOCRUnCertainField(intCount)
            arrOCRUnCertainField(intCount) = oOCRUnCertainField
        Catch excep As Exception
            Throw excep
        End Try
    End Sub
#End Region
End Class
