''' <summary>
''' Holds one OCR template's identity and fax-form settings, and collects the RENVIVANTemplate
''' objects attached to it. The constructor fixes the ID, the names, the fax-form code and the
''' fax-form and document-type IDs. It also seeds the attached-template array with a single slot,
''' which AddRENVIVANTemplate relies on because it sizes each append from UBound of that array.
''' FaxFormInstance, the primary and variation flags, the trade template ID and the service type ID
''' stay writable after construction. Callers build an instance first, then attach templates one at
''' a time and read them back through the public array.
''' </summary>
<Serializable()> _
Public Class SPVOCRTemplate

#Region "RENVIVANShownTemplate Properties"

#Region "ID RELATED:"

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

    Private strDisplayName As String
    Public ReadOnly Property DisplayName() As String
        Get
            Return strDisplayName
        End Get
    End Property

#End Region

#Region "FAXFORM RELATED:"

    Private strFaxFormDWPCode As String
    Public ReadOnly Property FaxFormDWPCode() As String
        Get
            Return strFaxFormDWPCode
        End Get
    End Property

    Private intFaxFormID As Integer
    Public ReadOnly Property FaxFormID() As Integer
        Get
            Return intFaxFormID
        End Get
    End Property

    Private intDocumentTypeID As Integer
    Public ReadOnly Property DocumentTypeID() As Integer
        Get
            Return intDocumentTypeID
        End Get
    End Property

    ''' <summary>
    ''' FaxFormInstance is set by the constructor but, unlike the other members in this region, can
    ''' still be changed afterwards.
    ''' </summary>
    Private strFaxFormInstance As String
    Public Property FaxFormInstance() As String
        Get
            Return strFaxFormInstance
        End Get
        Set(ByVal strValue As String)
            strFaxFormInstance = strValue
        End Set
    End Property

#End Region

#End Region

#Region "new constructor"
    ''' <summary>
    ''' Each argument is copied into its field as given, with no checks, so Nothing strings and zero
    ''' IDs are kept unchanged.
    ''' </summary>
    Public Sub New(ByVal intID As Integer, ByVal strName As String, ByVal strDisplayName As String, ByVal strFaxFormDWPCode As String, ByVal intFaxFormID As Integer, ByVal intDocumentTypeID As Integer, ByVal strFaxFormInstance As String)
        Try
            Me.intID = intID
            Me.strName = strName
            Me.strDisplayName = strDisplayName
            Me.strFaxFormDWPCode = strFaxFormDWPCode
            Me.intFaxFormID = intFaxFormID
            Me.intDocumentTypeID = intDocumentTypeID
            Me.strFaxFormInstance = strFaxFormInstance
            ' arrRENVIVANTemplate starts with a single Nothing entry at index 0, so the first template
            ' attached lands at index 1.
            ReDim arrRENVIVANTemplate(0)
        Catch excep As Exception
            ' Any exception is passed on to the caller, so a failed construction yields no
            ' instance.
            Throw excep
        End Try
    End Sub
#End Region

#Region "Public Function Added For Attaching forms with Template"
    ''' <summary>
    ''' The constructor does not set CheckPrimary, IsTypeVariation, TradeOCRTemplateID or
    ''' ServiceTypeID. Until they are assigned they read False, False, 0 and 0.
    ''' </summary>
    Private blnCheckPrimary As Boolean
    Public Property CheckPrimary() As Boolean
        Get
            Return blnCheckPrimary
        End Get
        Set(ByVal value As Boolean)
            blnCheckPrimary = value
        End Set
    End Property

    Private blnIsTypeVariation As Boolean
    Public Property IsTypeVariation() As Boolean
        Get
            Return blnIsTypeVariation
        End Get
        Set(ByVal value As Boolean)
            blnIsTypeVariation = value
        End Set
    End Property

    Private IntTradeOCRTemplateID As Integer
    Public Property TradeOCRTemplateID() As Integer
        Get
            Return IntTradeOCRTemplateID
        End Get
        Set(ByVal Value As Integer)
            IntTradeOCRTemplateID = Value
        End Set
    End Property

    Private IntServiceTypeID As Integer
    Public Property ServiceTypeID() As Integer
        Get
            Return IntServiceTypeID
        End Get
        Set(ByVal Value As Integer)
            IntServiceTypeID = Value
        End Set
    End Property

    ''' <summary>
    ''' This is a public field, so callers read attached templates straight from it, and index 0
    ''' holds the constructor's placeholder. If a caller replaces the array with Nothing, the UBound
    ''' call in AddRENVIVANTemplate throws.
    ''' </summary>
    Public arrRENVIVANTemplate() As RENVIVANTemplate
    Public Sub AddRENVIVANTemplate(ByVal oTemplate As RENVIVANTemplate)
        Try
            ' Each call reallocates the array and copies every existing entry.
            Dim intCount As Integer = UBound(arrRENVIVANTemplate) + 1
            ' Preserve keeps the earlier entries; without it every slot, the placeholder included,
            ' would be reset to its default.
            ReDim Preserve arrRENVIVANTemplate(intCount)
            ' No duplicate check is made, so attaching the same template twice gives it two slots.
            arrRENVIVANTemplate(intCount) = oTemplate
        Catch excep As Exception
            Throw excep
        End Try
    End Sub

#End Region

End Class
