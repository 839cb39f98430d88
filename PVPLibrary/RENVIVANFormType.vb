''' <summary>
''' Describes a form type by ID, name and a MultiInstance setting, all fixed at construction. It
''' collects RENVIVANProformaForms objects for that type through AddRENVIVANProformaForm.
''' </summary>
<Serializable()> _
Public Class RENVIVANFormType

#Region "Form Type RENVIVAN Variables "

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

    ''' <summary>
    ''' MultiInstance is kept as a String rather than a Boolean and is returned exactly as passed.
    ''' Nothing here interprets its content.
    ''' </summary>
    Private strMultiInstance As String
    Public ReadOnly Property MultiInstance() As String
        Get
            Return strMultiInstance
        End Get
    End Property

#End Region

#Region "New Constructor:"
    Public Sub New(ByVal intID As Integer, ByVal strName As String, ByVal strMultiInstance As String)

        Try
            Me.intID = intID
            Me.strName = strName
            Me.strMultiInstance = strMultiInstance
            ' Index 0 stays Nothing; forms added through AddRENVIVANProformaForm begin at index 1, and
            ' UBound equals the number added.
            ReDim arrRENVIVANProformaForms(0)

        Catch excep As Exception
            Throw excep
        End Try
    End Sub
#End Region

#Region "Form Add"
    Public arrRENVIVANProformaForms() As RENVIVANProformaForms
    Public Sub AddRENVIVANProformaForm(ByVal objForm As RENVIVANProformaForms)
        Try
            ' Each call reallocates the array one slot larger and copies the existing forms into
            ' it. Adding n forms one by one therefore copies on the order of n squared elements in
            ' total.
            Dim intCount As Integer = UBound(arrRENVIVANProformaForms) + 1
            ReDim Preserve arrRENVIVANProformaForms(intCount)
            arrRENVIVANProformaForms(intCount) = objForm
        Catch excep As Exception
            Throw excep
        End Try
    End Sub
#End Region

End Class
