' Holds the description of one template field as a serializable record. The constructor receives
' every layout, font, data-type, display-order and validation-rule value in one call and copies
' each into a private field, and read-only properties hand those values back unchanged.
' RemoveFocus, FaxFieldInstance, FreezData, HasReference, DisplayBorder, MinPanelHeight and the
' three auto-properties are not constructor parameters. They start at their type defaults and can
' be changed afterwards through their setters. Validation rules are kept in ten fixed slots, each
' made of a type, a rule and a tip string.
Option Strict On
Option Explicit On

''' <summary>
''' Marked Serializable, so serialization writes every private field below along with the public
''' ones. Renaming, removing or retyping a field changes the serialized form, and data serialized
''' before the change may no longer read back.
''' </summary>
<System.Serializable()> Public Class RENVIVANTemplateField
    ''' <summary>
    ''' These fields are written only by the constructor unless their property has a Set accessor.
    ''' After construction, an instance therefore reflects exactly the values passed in.
    ''' </summary>
    Dim intID As Integer
    Dim intTemplateID As Integer
    Dim strName As String
    Dim intPositionX As Integer
    Dim intPositionY As Integer
    Dim intWidth As Integer
    Dim intHeight As Integer
    ''' <summary>
    ''' Several on/off settings are kept as strings rather than Booleans: Multiline, Underline,
    ''' Strikeout, AutoSize, Italic and DisplayInTaxSoftware. The class never parses them, so
    ''' consumers receive exactly the text the caller passed.
    ''' </summary>
    Dim strMultiline As String
    Dim intBorderStyle As Integer
    Dim strControlType As String
    Dim intTabIndex As Integer
    Dim strFaxDWPCode As String
    Dim strParentName As String
    Dim intGroupInstance As Integer
    Dim strFontName As String
    Dim sngFontSize As Single
    Dim strFontStyle As String
    Dim strUnderline As String
    Dim strStrikeout As String
    Dim strTextAlign As String
    Dim strForeColor As String
    Dim strBackColor As String
    Dim strAutoSize As String
    Dim strValue As String
    ''' <summary>
    ''' Stored as given. Nothing checks that it is one of the DataTypeEnum members, so any integer
    ''' converted to the enum is kept as is.
    ''' </summary>
    Dim enmDataType As DataTypeEnum
    Dim intFaxformID As Integer
    Dim intFaxformFieldID As Integer
    Dim strGroupVerification As String
    Dim strDisplaySequence As String
    Dim strDisplaySequence1 As String
    Dim strDisplaySequence2 As String
    Dim StrPanelName As String
    Dim intRotation As Integer
    Dim strItalic As String
    Dim strDisplayInTaxSoftware As String
    Dim blnShiftControls As Boolean
    Dim strPSIdentifier As String
    ''' <summary>
    ''' This field and the next two are not constructor parameters. They start at 0, Nothing and
    ''' False and change only through their public setters.
    ''' </summary>
    Dim intRemoveFocus As Integer
    Dim strFaxFieldInstance As String
    Dim blnFreezData As Boolean
    Dim intLengthBeforeDecimal As Integer
    Dim intLengthAfterDecimal As Integer
    Dim intMaxLength As Integer
    Dim blnAcceptVarious As Boolean
    ''' <summary>
    ''' Like the previous three, these two start at False and 0 and are set only through
    ''' DisplayBorder and MinPanelHeight after construction.
    ''' </summary>
    Dim blnDisplayBorder As Boolean
    Dim intMinPanelHeight As Integer
    ''' <summary>
    ''' Ten validation-rule slots follow, each a triple of type, rule text and tip. Slot N is filled
    ''' from the constructor's strRuleTypeN, strRuleN and strRuleTipN parameters. There is no
    ''' collection, so adding an eleventh slot means three new fields, three properties and three
    ''' constructor parameters in the matching positions.
    ''' </summary>
    Dim strRuleType1 As String
    Dim strRule1 As String
    Dim strRuleTip1 As String
    Dim strRuleType2 As String
    Dim strRule2 As String
    Dim strRuleTip2 As String
    Dim strRuleType3 As String
    Dim strRule3 As String
    Dim strRuleTip3 As String
    Dim strRuleType4 As String
    Dim strRule4 As String
    Dim strRuleTip4 As String
    Dim strRuleType5 As String
    Dim strRule5 As String
    Dim strRuleTip5 As String
    Dim strRuleType6 As String
    Dim strRule6 As String
    Dim strRuleTip6 As String
    Dim strRuleType7 As String
    Dim strRule7 As String
    Dim strRuleTip7 As String
    Dim strRuleType8 As String
    Dim strRule8 As String
    Dim strRuleTip8 As String
    Dim strRuleType9 As String
    Dim strRule9 As String
    Dim strRuleTip9 As String
    Dim strRuleType10 As String
    Dim strRule10 As String
    Dim strRuleTip10 As String
    ''' <summary>
    ''' The unusual casing makes no difference because VB ignores case. The constructor parameter
    ''' blnCollapsible is the same identifier, which is why the assignment there must go through Me.
    ''' </summary>
    Dim BlnCollapsiBle As Boolean
    ''' <summary>
    ''' Auto-implemented properties that the constructor never sets, so each reads Nothing until a
    ''' caller assigns it.
    ''' </summary>
    Public Property PanelMoveTo As String
    Public Property ProbableMoveToCodes As String
    Public Property PanelDisplayName As String
    ''' <summary>
    ''' Properties without a Set accessor return the value captured by the constructor. Only the
    ''' ones with a setter can change after construction.
    ''' </summary>
    Public ReadOnly Property ID() As Integer
        Get
            Return intID
        End Get
    End Property
    Public ReadOnly Property TemplateID() As Integer
        Get
            Return intTemplateID
        End Get
    End Property
    Public ReadOnly Property Name() As String
        Get
            Return strName
        End Get
    End Property
    ''' <summary>
    ''' Position and size are integers taken as given, with no check that Width or Height is
    ''' non-negative or that the field fits inside its parent.
    ''' </summary>
    Public ReadOnly Property PositionX() As Integer
        Get
            Return intPositionX
        End Get
    End Property
    Public ReadOnly Property PositionY() As Integer
        Get
            Return intPositionY
        End Get
    End Property
    Public ReadOnly Property Width() As Integer
        Get
            Return intWidth
        End Get
    End Property
    Public ReadOnly Property Height() As Integer
        Get
            Return intHeight
        End Get
    End Property
    Public ReadOnly Property Multiline() As String
        Get
            Return strMultiline
        End Get
    End Property
    Public ReadOnly Property BorderStyle() As Integer
        Get
            Return intBorderStyle
        End Get
    End Property
    Public ReadOnly Property ControlType() As String
        Get
            Return strControlType
        End Get
    End Property
    Public ReadOnly Property TabIndex() As Integer
        Get
            Return intTabIndex
        End Get
    End Property
    Public ReadOnly Property FaxDWPCode() As String
        Get
            Return strFaxDWPCode
        End Get
    End Property
    Public ReadOnly Property ParentName() As String
        Get
            Return strParentName
        End Get
    End Property
    Public ReadOnly Property GroupInstance() As Integer
        Get
            Return intGroupInstance
        End Get
    End Property
    Public ReadOnly Property FontName() As String
        Get
            Return strFontName
        End Get
    End Property
    Public ReadOnly Property FontSize() As Single
        Get
            Return sngFontSize
        End Get
    End Property
    Public ReadOnly Property Underline() As String
        Get
            Return strUnderline
        End Get
    End Property
    Public ReadOnly Property Strikeout() As String
        Get
            Return strStrikeout
        End Get
    End Property
    Public ReadOnly Property TextAlign() As String
        Get
            Return strTextAlign
        End Get
    End Property
    Public ReadOnly Property ForeColor() As String
        Get
            Return strForeColor
        End Get
    End Property
    Public ReadOnly Property BackColor() As String
        Get
            Return strBackColor
        End Get
    End Property
    Public ReadOnly Property AutoSize() As String
        Get
            Return strAutoSize
        End Get
    End Property
    Public ReadOnly Property Value() As String
        Get
            Return strValue
        End Get
    End Property
    Public ReadOnly Property FontStyle() As String
        Get
            Return strFontStyle
        End Get
    End Property
    Public ReadOnly Property DataType() As DataTypeEnum
        Get
            Return enmDataType
        End Get
    End Property
    Public ReadOnly Property FaxFormID() As Integer
        Get
            Return intFaxformID
        End Get
    End Property
    Public ReadOnly Property FaxFormFieldID() As Integer
        Get
            Return intFaxformFieldID
        End Get
    End Property
    Public ReadOnly Property GroupVerification() As String
        Get
            Return strGroupVerification
        End Get
    End Property
    ''' <summary>
    ''' The three display-sequence values are held as strings, not numbers. Compared as text, "10"
    ''' comes before "9", so any ordering built on them needs a numeric conversion first.
    ''' </summary>
    Public ReadOnly Property DisplaySequence() As String
        Get
            Return strDisplaySequence
        End Get
    End Property
    Public ReadOnly Property DisplaySequence1() As String
        Get
            Return strDisplaySequence1
        End Get
    End Property
    Public ReadOnly Property DisplaySequence2() As String
        Get
            Return strDisplaySequence2
        End Get
    End Property
    Public ReadOnly Property PanelName() As String
        Get
            Return StrPanelName
        End Get
    End Property
    Public ReadOnly Property Collapsible() As Boolean
        Get
            Return BlnCollapsiBle
        End Get
    End Property
    Public ReadOnly Property Rotation() As Integer
        Get
            Return intRotation
        End Get
    End Property
    Public ReadOnly Property Italic() As String
        Get
            Return strItalic
        End Get
    End Property
    Public ReadOnly Property DisplayInTaxsoftware() As String
        Get
            Return strDisplayInTaxSoftware
        End Get
    End Property
    Public ReadOnly Property PSIdentifier() As String
        Get
            Return strPSIdentifier
        End Get
    End Property
    ''' <summary>
    ''' Writable and absent from the constructor, so it reads 0 until set. The setter stores the
    ''' value without a range check.
    ''' </summary>
    Public Property RemoveFocus() As Integer
        Get
            Return intRemoveFocus
        End Get
        Set(ByVal Value As Integer)
            intRemoveFocus = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads Nothing until assigned, since no constructor parameter feeds it.
    ''' </summary>
    Public Property FaxFieldInstance() As String
        Get
            Return strFaxFieldInstance
        End Get
        Set(ByVal Value As String)
            strFaxFieldInstance = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads False until assigned, and the setter stores the value without checks.
    ''' </summary>
    Public Property FreezData() As Boolean
        Get
            Return blnFreezData
        End Get
        Set(ByVal Value As Boolean)
            blnFreezData = Value
        End Set
    End Property
    ''' <summary>
    ''' The decimal-length limits are stored independently of MaxLength. Nothing checks that the two
    ''' lengths together fit within it, so values of 9, 2 and 5 are all kept.
    ''' </summary>
    Public ReadOnly Property LengthBeforeDecimal() As Integer
        Get
            Return intLengthBeforeDecimal
        End Get
    End Property
    Public ReadOnly Property LengthAfterDecimal() As Integer
        Get
            Return intLengthAfterDecimal
        End Get
    End Property
    Public ReadOnly Property MaxLength() As Integer
        Get
            Return intMaxLength
        End Get
    End Property
    Public ReadOnly Property AcceptVarious() As Boolean
        Get
            Return blnAcceptVarious
        End Get
    End Property
    ''' <summary>
    ''' Filled from the constructor's last parameter. The leading underscore keeps its name distinct
    ''' from that parameter, so its assignment needs no Me.
    ''' </summary>
    Private _StrProbableDuplicates As String
    
    Public ReadOnly Property ProbableDuplicates() As String
        Get
            Return _StrProbableDuplicates
        End Get
    End Property
    ''' <summary>
    ''' Declared apart from the other fields and never touched by the constructor, so HasReference
    ''' reads Nothing until its setter runs.
    ''' </summary>
    Private strHasReference As String
    Public Property HasReference() As String
        Get
            Return (strHasReference)
        End Get
        Set(ByVal Value As String)
            strHasReference = Value
        End Set
    End Property
    Public Property DisplayBorder() As Boolean
        Get
            Return blnDisplayBorder
        End Get
        Set(ByVal value As Boolean)
            blnDisplayBorder = value
        End Set
    End Property
    ''' <summary>Get/Set the current panel min height</summary>
    Public Property MinPanelHeight() As Integer
        Get
            Return intMinPanelHeight
        End Get
        Set(ByVal value As Integer)
            intMinPanelHeight = value
        End Set
    End Property
    ''' <summary>
    ''' Each rule accessor returns only the string stored for its own slot. Nothing checks that a
    ''' type, a rule and a tip were supplied together, so a slot may hold a rule with no type or
    ''' tip.
    ''' </summary>
    Public ReadOnly Property RuleType1() As String
        Get
            Return strRuleType1
        End Get
    End Property
    Public ReadOnly Property Rule1() As String
        Get
            Return strRule1
        End Get
    End Property
    Public ReadOnly Property RuleTip1() As String
        Get
            Return strRuleTip1
        End Get
    End Property
    Public ReadOnly Property RuleType2() As String
        Get
            Return strRuleType2
        End Get
    End Property
    Public ReadOnly Property Rule2() As String
        Get
            Return strRule2
        End Get
    End Property
    Public ReadOnly Property RuleTip2() As String
        Get
            Return strRuleTip2
        End Get
    End Property
    Public ReadOnly Property RuleType3() As String
        Get
            Return strRuleType3
        End Get
    End Property
    Public ReadOnly Property Rule3() As String
        Get
            Return strRule3
        End Get
    End Property
    Public ReadOnly Property RuleTip3() As String
        Get
            Return strRuleTip3
        End Get
    End Property
    Public ReadOnly Property RuleType4() As String
        Get
            Return strRuleType4
        End Get
    End Property
    Public ReadOnly Property Rule4() As String
        Get
            Return strRule4
        End Get
    End Property
    Public ReadOnly Property RuleTip4() As String
        Get
            Return strRuleTip4
        End Get
    End Property
    Public ReadOnly Property RuleType5() As String
        Get
            Return strRuleType5
        End Get
    End Property
    Public ReadOnly Property Rule5() As String
        Get
            Return strRule5
        End Get
    End Property
    Public ReadOnly Property RuleTip5() As String
        Get
            Return strRuleTip5
        End Get
    End Property
    Public ReadOnly Property RuleType6() As String
        Get
            Return strRuleType6
        End Get
    End Property
    Public ReadOnly Property Rule6() As String
        Get
            Return strRule6
        End Get
    End Property
    Public ReadOnly Property RuleTip6() As String
        Get
            Return strRuleTip6
        End Get
    End Property
    Public ReadOnly Property RuleType7() As String
        Get
            Return strRuleType7
        End Get
    End Property
    Public ReadOnly Property Rule7() As String
        Get
            Return strRule7
        End Get
    End Property
    Public ReadOnly Property RuleTip7() As String
        Get
            Return strRuleTip7
        End Get
    End Property
    Public ReadOnly Property RuleType8() As String
        Get
            Return strRuleType8
        End Get
    End Property
    Public ReadOnly Property Rule8() As String
        Get
            Return strRule8
        End Get
    End Property
    Public ReadOnly Property RuleTip8() As String
        Get
            Return strRuleTip8
        End Get
    End Property
    Public ReadOnly Property RuleType9() As String
        Get
            Return strRuleType9
        End Get
    End Property
    Public ReadOnly Property Rule9() As String
        Get
            Return strRule9
        End Get
    End Property
    Public ReadOnly Property RuleTip9() As String
        Get
            Return strRuleTip9
        End Get
    End Property
    Public ReadOnly Property RuleType10() As String
        Get
            Return strRuleType10
        End Get
    End Property
    Public ReadOnly Property Rule10() As String
        Get
            Return strRule10
        End Get
    End Property
    Public ReadOnly Property RuleTip10() As String
        Get
            Return strRuleTip10
        End Get
    End Property
    ''' <summary>
    ''' Read-only, unlike DisplayBorder, so this flag keeps the value passed at construction for the
    ''' life of the instance.
    ''' </summary>
    Public ReadOnly Property ShiftControls() As Boolean
        Get
            Return blnShiftControls
        End Get

    End Property

    ''' <summary>
    ''' Takes every read-only value in one positional call with no optional parameters, so callers
    ''' must pass all of them in this exact order. Many adjacent parameters share a type, such as
    ''' the thirty rule strings or the three display-sequence strings. Swapping two of them still
    ''' compiles and silently stores values in the wrong fields. No value is validated, trimmed or
    ''' defaulted.
    ''' </summary>
    Public Sub New(ByVal intID As Integer, ByVal intTemplateID As Integer, ByVal strName As String, _
    ByVal intPositionX As Integer, ByVal intPositionY As Integer, ByVal intWidth As Integer, _
    ByVal intHeight As Integer, ByVal strMultiline As String, ByVal intBorderStyle As Integer, _
    ByVal strControlType As String, ByVal intTabIndex As Integer, ByVal strFaxDWPCode As String, _
    ByVal strParentName As String, ByVal intGroupInstance As Integer, ByVal strFontName As String, _
    ByVal sngFontSize As Single, ByVal strFontStyle As String, ByVal strUnderline As String, _
    ByVal strStrikeout As String, ByVal strTextAlign As String, ByVal strForeColor As String, _
    ByVal strBackColor As String, ByVal strAutoSize As String, ByVal strValue As String, _
    ByVal enmDataType As DataTypeEnum, ByVal intFaxformID As Integer, ByVal intFaxFormFieldID As Integer, ByVal strGroupVerification As String, _
    ByVal strRuleType1 As String, ByVal strRule1 As String, ByVal strRuleTip1 As String, _
    ByVal strRuleType2 As String, ByVal strRule2 As String, ByVal strRuleTip2 As String, _
    ByVal strRuleType3 As String, ByVal strRule3 As String, ByVal strRuleTip3 As String, _
    ByVal strRuleType4 As String, ByVal strRule4 As String, ByVal strRuleTip4 As String, _
    ByVal strRuleType5 As String, ByVal strRule5 As String, ByVal strRuleTip5 As String, _
    ByVal strRuleType6 As String, ByVal strRule6 As String, ByVal strRuleTip6 As String, _
    ByVal strRuleType7 As String, ByVal strRule7 As String, ByVal strRuleTip7 As String, _
    ByVal strRuleType8 As String, ByVal strRule8 As String, ByVal strRuleTip8 As String, _
    ByVal strRuleType9 As String, ByVal strRule9 As String, ByVal strRuleTip9 As String, _
    ByVal strRuleType10 As String, ByVal strRule10 As String, ByVal strRuleTip10 As String, _
    ByVal strDisplaySequence As String, ByVal strDisplaySequence1 As String, ByVal strDisplaySequence2 As String, _
    ByVal StrPanelName As String, ByVal blnCollapsible As Boolean, _
    ByVal intRotation As Integer, ByVal strItalic As String, _
    ByVal strDisplayInTaxSoftware As String, ByVal blnShiftControls As Boolean, ByVal strPSIdentifier As String, _
    ByVal intLengthBeforeDecimal As Integer, ByVal intLengthAfterDecimal As Integer, ByVal intMaxLength As Integer, ByVal blnAcceptVarious As Boolean, ByVal StrProbableDuplicates As String)

        Try

            ' Each parameter has the same name as its field, since VB ignores case, so Me. is
            ' required. Without it the line would assign the parameter to itself and leave the
            ' field at its default.
            Me.intID = intID
            Me.intTemplateID = intTemplateID
            Me.strName = strName
            Me.intPositionX = intPositionX
            Me.intPositionY = intPositionY
            Me.intWidth = intWidth
            Me.intHeight = intHeight
            Me.strMultiline = strMultiline
            Me.intBorderStyle = intBorderStyle
            Me.strControlType = strControlType
            Me.intTabIndex = intTabIndex
            Me.strFaxDWPCode = strFaxDWPCode
            Me.strParentName = strParentName
            Me.intGroupInstance = intGroupInstance
            Me.strFontName = strFontName
            Me.sngFontSize = sngFontSize
            Me.strFontStyle = strFontStyle
            Me.strUnderline = strUnderline
            Me.strStrikeout = strStrikeout
            Me.strTextAlign = strTextAlign
            Me.strForeColor = strForeColor
            Me.strBackColor = strBackColor
            Me.strAutoSize = strAutoSize
            Me.strValue = strValue
            Me.enmDataType = enmDataType
            Me.intFaxformID = intFaxformID
            Me.intFaxformFieldID = intFaxFormFieldID
            Me.strGroupVerification = strGroupVerification
            Me.strDisplaySequence = strDisplaySequence
            Me.strDisplaySequence1 = strDisplaySequence1
            Me.strDisplaySequence2 = strDisplaySequence2
            Me.StrPanelName = StrPanelName
            Me.intRotation = intRotation
            Me.strItalic = strItalic
            Me.strDisplayInTaxSoftware = strDisplayInTaxSoftware
            Me.blnShiftControls = blnShiftControls
            Me.strPSIdentifier = strPSIdentifier
            Me.intLengthBeforeDecimal = intLengthBeforeDecimal
            Me.intLengthAfterDecimal = intLengthAfterDecimal
            Me.intMaxLength = intMaxLength
            Me.blnAcceptVarious = blnAcceptVarious

            ' The rule slots are copied pairwise from parameters of the same slot number. No
            ' assignment reads another field, so the order of these lines has no effect.
            Me.strRuleType1 = strRuleType1
            Me.strRule1 = strRule1
            Me.strRuleTip1 = strRuleTip1
            Me.strRuleType2 = strRuleType2
            Me.strRule2 = strRule2
            Me.strRuleTip2 = strRuleTip2
            Me.strRuleType3 = strRuleType3
            Me.strRule3 = strRule3
            Me.strRuleTip3 = strRuleTip3
            Me.strRuleType4 = strRuleType4
            Me.strRule4 = strRule4
            Me.strRuleTip4 = strRuleTip4
            Me.strRuleType5 = strRuleType5
            Me.strRule5 = strRule5
            Me.strRuleTip5 = strRuleTip5
            Me.strRuleType6 = strRuleType6
            Me.strRule6 = strRule6
            Me.strRuleTip6 = strRuleTip6
            Me.strRuleType7 = strRuleType7
            Me.strRule7 = strRule7
            Me.strRuleTip7 = strRuleTip7
            Me.strRuleType8 = strRuleType8
            Me.strRule8 = strRule8
            Me.strRuleTip8 = strRuleTip8
            Me.strRuleType9 = strRuleType9
            Me.strRule9 = strRule9
            Me.strRuleTip9 = strRuleTip9
            Me.strRuleType10 = strRuleType10
            Me.strRule10 = strRule10
            Me.strRuleTip10 = strRuleTip10
            Me.BlnCollapsiBle = blnCollapsible
            _StrProbableDuplicates = StrProbableDuplicates

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Numbering starts at 1, so 0, the default of an unassigned DataTypeEnum value, is not a named
    ''' member. The numbers carry meaning through serialization and any integer comparison, so
    ''' changing a member's number changes what existing values mean.
    ''' </summary>
    Public Enum DataTypeEnum
        Amount = 1
        Percent = 2
        AorP = 3
        Description = 4
        DropDown = 5
        DateType = 6
        SSN = 7
        EIN = 8
        MonthYear = 9
        IntegerType = 10
        MonthYY = 11
        MonthDay = 12
        Quantity = 13
        SSNorEIN = 14
        Telephone = 15
        TextWithDropDown = 16
        DropDownWithSearch = 17
        MICR = 18

    End Enum

    ''' <summary>
    ''' RuleTypeN values of a field; RG_V is the list of values (OCRRuleEnum.List) that fills a
    ''' drop-down.
    ''' </summary>
    Public Enum RuleTypeEnum
        ''' <summary>
        ''' Defined from another enum's member rather than a literal, so it keeps the same
        ''' underlying integer as OCRRuleEnum.List if that value changes.
        ''' </summary>
        RG_V = RENVIVANReference.OCRRuleEnum.List
    End Enum

End Class
