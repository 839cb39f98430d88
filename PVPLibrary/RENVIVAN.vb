' Holds serializable in-memory records for values placed on a page, and the templates whose fields
' they come from. RENVIVANReference stores one value with its rectangle, its fax form identifiers,
' its verification strings, up to ten rule triples and its duplicate-tracking state. Many of its
' members are read-only and can be filled only through its two constructors. The shared counter
' MaxReferenceID links those constructors: loading a record with a known ID pushes the counter
' past that ID, and the copy constructor takes the counter's current value as the new ID and then
' advances it. RENVIVANTemplate collects its template fields in a growable array whose real
' entries start at index 1.
Option Strict On
Option Explicit On

''' <summary>
''' One record per value, sortable by DisplaySequence through CompareTo. Because the class is marked
''' Serializable, binary serialization writes out every instance field, including the
''' duplicate-tracking fields and the stored control handle. The Shared counters belong to no
''' instance, so they are not serialized with a record.
''' </summary>
<Serializable()> _
Public Class RENVIVANReference : Implements IComparable

    ''' <summary>
    ''' The constructors only ever assign NotDeleted. Both the loading constructor and the copy
    ''' constructor reset DeleteFlag to it.
    ''' </summary>
    Public Enum DeletedEnum As Integer
        NotDeleted = 0
        SuccessfullyDeleted = 1
    End Enum

    ''' <summary>
    ''' Only the first four members have explicit values, and the rest count on from Deleted, so
    ''' Completed is 5, Dirty is 6 and UnVerified is 16. The loading constructor starts every record
    ''' at Unaffected, while the copy constructor never assigns Operation, which therefore stays 0,
    ''' a value that matches no member.
    ''' </summary>
    Public Enum OperationEnum As Integer
        Unaffected = 1
        Inserted = 2
        Modified = 3
        Deleted = 4
        Completed
        Dirty
        DoNotUpdate
        Manual
        Supervised
        SystemUpdate
        Write_append
        RENVIVANAdd_Update
        eFax
        eKeepOriginal
        Rescan
        UnVerified
    End Enum

    ''' <summary>
    ''' Only Amount and SN are numbered explicitly and the rest follow by one, so Percent is 2 and
    ''' Telephone is 15. Inserting a member in the middle shifts every later value. Zero is not
    ''' a member, and the field holds 0 until a constructor sets it.
    ''' </summary>
    Public Enum DataTypeEnum As Integer
        Amount = 1
        Percent
        AorP
        Description
        DropDown
        DateType
        SSN
        EIN
        MonthYear
        IntegerType
        MonthYY
        MonthDay
        Quantity
        SSNorEIN
        Telephone
        TextWithDropDown
        ' 17 and 18 are RENVIVANTemplateField's DropDownWithSearch and MICR, which a reference
        ' takes over unchanged from its template field.
        SN = 19
        ''' <summary>
        ''' Follows SN by one, so its value is 20.
        ''' </summary>
        Footer
    End Enum

    ''' <summary>
    ''' HighLight is 1 and StickyNote is 2, and the later members follow by one, so SummaryReference
    ''' is 7. The loading constructor uses HighLight when no type is passed, and the copy
    ''' constructor does not carry this value over.
    ''' </summary>
    Public Enum ReferenceTypeEnum As Integer
        HighLight = 1
        StickyNote = 2
        Comment
        Informational
        NoRule
        OCRConstant
        SummaryReference
    End Enum

    ''' <summary>
    ''' The rule types held in the RuleType1 to RuleType10 strings, checked in this order.
    ''' </summary>
    Public Enum OCRRuleEnum As Integer
        ''' <summary>
        ''' The values run from Comparison at 1 to RegEx at 5. The RuleType properties are strings,
        ''' so a caller that compares them against this enum has to convert the text first.
        ''' </summary>
        Comparison = 1
        List
        Range
        Required
        RegEx
    End Enum

    ''' <summary>
    ''' Each member's value equals its point size, so CInt(Size_12) gives 12. SNFontSize performs no
    ''' range check, so any Integer cast to this enum can still be stored.
    ''' </summary>
    Public Enum StickyNoteFontSizeEnum As Integer
        Size_8 = 8
        Size_9 = 9
        Size_10 = 10
        Size_11 = 11
        Size_12 = 12
        Size_13 = 13
        Size_14 = 14
    End Enum


    ''' <summary>
    ''' The loading constructor takes the record ID from the caller and raises MaxReferenceID past
    ''' it. The copy constructor ignores the source's ID and takes the current MaxReferenceID
    ''' instead.
    ''' </summary>
    Private intID As Integer
    Private intPageID As Integer
    Private intTemplateFieldID As Integer
    Private intLeft As Integer
    Private intTop As Integer
    Private intRight As Integer
    Private intBottom As Integer
    Private strValue As String
    Private strVerifiedValue As String
    ''' <summary>
    ''' These three fields are stored as integers, but FaxRowNumber, FaxFormID and FaxFormFieldID
    ''' expose them as strings and convert in both directions.
    ''' </summary>
    Private intFaxRowNumber As Integer
    Private intFaxFormID As Integer
    Private intFaxFormFieldID As Integer
    Private intUnCertainChar As Integer
    Private strForCorrection As String
    Private strStates As String
    Private strVerified As String
    ''' <summary>
    ''' Read-only from outside, so the data type is fixed by whichever constructor created the
    ''' record; a copy inherits it from its source.
    ''' </summary>
    Private enmDataType As DataTypeEnum
    Private strAutoVerified As String
    Private strGroupVerification As String
    Private strDataCapturedBy As String
    Private strFaxDWPCode As String
    Private intFromOCR As Integer
    Private strDisplaySequence As String
    Private strDignostics As String
    Private strOverrideValue As String
    Private enmDeleteFlag As DeletedEnum
    Private intDataEntryDone As Integer
    Private intEngFormFieldID As Integer
    Private blnFreezeData As Boolean
    Private strIdentifier As String
    Private intGVSetID As Integer
    Private strPSIdentifier As String
    ''' <summary>
    ''' Exposed read-write through Operation. DupenmOperation holds a separate state for the
    ''' duplicate side, and changing one leaves the other as it was.
    ''' </summary>
    Private enmOperation As OperationEnum
    Private intRemoveFocus As Integer
    Private intInfoID As Integer
    ''' <summary>
    ''' Exposed as AssociatedControlHandle. Neither constructor sets it, so it stays 0 until a
    ''' caller assigns a value, and a copy does not inherit it.
    ''' </summary>
    Private lngHandle As Long
    Private intLengthBeforeDecimal As Integer
    Private intLengthAfterDecimal As Integer
    Private intMaxLength As Integer
    Private blnAcceptVarious As Boolean
    Private strFaxFieldInstance As String
    Private strSNoteAddedBy As String
    Private enmRefType As ReferenceTypeEnum
    ''' <summary>
    ''' Starts at Size_8 for every record because neither constructor sets it, so a copy falls back
    ''' to Size_8 whatever font size its source used.
    ''' </summary>
    Private enmSNFontSize As StickyNoteFontSizeEnum = StickyNoteFontSizeEnum.Size_8
    ''' <summary>
    ''' Ten fixed slots, each holding a type, a rule text and a tip. All of them are read-only and
    ''' set only by a constructor, and the slots are independent of each other.
    ''' </summary>
    Private strRuleType1 As String
    Private strRule1 As String
    Private strRuleTip1 As String
    Private strRuleType2 As String
    Private strRule2 As String
    Private strRuleTip2 As String
    Private strRuleType3 As String
    Private strRule3 As String
    Private strRuleTip3 As String
    Private strRuleType4 As String
    Private strRule4 As String
    Private strRuleTip4 As String
    Private strRuleType5 As String
    Private strRule5 As String
    Private strRuleTip5 As String
    Private strRuleType6 As String
    Private strRule6 As String
    Private strRuleTip6 As String
    Private strRuleType7 As String
    Private strRule7 As String
    Private strRuleTip7 As String
    Private strRuleType8 As String
    Private strRule8 As String
    Private strRuleTip8 As String
    Private strRuleType9 As String
    Private strRule9 As String
    Private strRuleTip9 As String
    Private strRuleType10 As String
    Private strRule10 As String
    Private strRuleTip10 As String
    ''' <summary>
    ''' Duplicate-tracking fields. All are read-write through their properties, and neither
    ''' constructor sets or copies them, so a new or copied record starts with them at 0 or Nothing.
    ''' </summary>
    Private IntDuplicatePageId As Integer
    Private IntDuplicateOcrFiedlId As Integer
    Private IntdupOcrFaxRowNumber As Integer
    Private strIsDuplicate As String
    Private DupenmOperation As OperationEnum
    Private IntIsAutoDuplicate As Integer
    Private IntIsAutoUnchecked As Integer
    Private StrOcrDuplicateFieldIds As String
    Private StrProbableDuplicates As String
    Private StrDuplicatePageidS As String
    ''' <summary>
    ''' Despite its prefix this field is a String; FaxFormType converts it to and from Integer.
    ''' </summary>
    Private IntFaxFormType As String
    ''' <summary>
    ''' The field initializers for this field and the next run before either constructor body, so
    ''' both fields hold 0 when a constructor starts.
    ''' </summary>
    Private intMuniBondApplied As Integer = 0
    Private IntOCRTemplateID As Integer = 0

    ''' <summary>
    ''' Shared by every instance in the process. It stays one above the highest ID loaded so far and
    ''' moves up by one for each copy. For example, starting at 1, loading IDs 5 and then 3 leaves
    ''' it at 6, and a copy made next receives ID 6 and leaves the counter at 7.
    ''' </summary>
    Public Shared MaxReferenceID As Integer = 1
    Public Shared MaxFaxRowNumber As Integer = 1

    ''' <summary>
    ''' The setter does not touch MaxReferenceID; only the constructors keep that counter ahead of
    ''' the IDs they see.
    ''' </summary>
    Public Property ID() As Integer
        Get
            Return intID
        End Get
        Set(ByVal Value As Integer)
            intID = Value
        End Set
    End Property

    Public Property PageID() As Integer
        Get
            Return intPageID
        End Get
        Set(ByVal Value As Integer)
            intPageID = Value
        End Set
    End Property

    Public Property TemplateFieldID() As Integer
        Get
            Return intTemplateFieldID
        End Get
        Set(ByVal Value As Integer)
            intTemplateFieldID = Value
        End Set
    End Property

    ''' <summary>
    ''' One edge of the value's rectangle. The four edges are stored independently, so nothing keeps
    ''' Left at or below Right, or Top at or below Bottom.
    ''' </summary>
    Public Property Left() As Integer
        Get
            Return intLeft
        End Get
        Set(ByVal Value As Integer)
            intLeft = Value
        End Set
    End Property

    Public Property Top() As Integer
        Get
            Return intTop
        End Get
        Set(ByVal Value As Integer)
            intTop = Value
        End Set
    End Property

    Public Property Right() As Integer
        Get
            Return intRight
        End Get
        Set(ByVal Value As Integer)
            intRight = Value
        End Set
    End Property

    Public Property Bottom() As Integer
        Get
            Return intBottom
        End Get
        Set(ByVal Value As Integer)
            intBottom = Value
        End Set
    End Property

    ''' <summary>
    ''' Value, VerifiedValue and OverrideValue are independent strings, and setting one never
    ''' updates another.
    ''' </summary>
    Public Property Value() As String
        Get
            Return strValue
        End Get
        Set(ByVal Value As String)
            strValue = Value
        End Set
    End Property

    Public Property VerifiedValue() As String
        Get
            Return strVerifiedValue
        End Get
        Set(ByVal Value As String)
            strVerifiedValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes go through CStr and CInt because the value is stored as an Integer, and
    ''' Option Strict requires these conversions to be explicit. Setting "12" stores 12, and setting
    ''' "2.5" stores 2 because CInt rounds half to even. Text that is not numeric throws
    ''' InvalidCastException before the field changes.
    ''' </summary>
    Public Property FaxRowNumber() As String
        Get
            Return CStr(intFaxRowNumber)
        End Get
        Set(ByVal Value As String)
            intFaxRowNumber = CInt(Value)
        End Set
    End Property

    ''' <summary>
    ''' Uses the same string-to-Integer round trip as FaxRowNumber, so a value set as "007" reads
    ''' back as "7".
    ''' </summary>
    Public Property FaxFormID() As String
        Get
            Return CStr(intFaxFormID)
        End Get
        Set(ByVal Value As String)
            intFaxFormID = CInt(Value)
        End Set
    End Property

    Public Property FaxFormFieldID() As String
        Get
            Return CStr(intFaxFormFieldID)
        End Get
        Set(ByVal Value As String)
            intFaxFormFieldID = CInt(Value)
        End Set
    End Property

    'Read Only Property 
    Public ReadOnly Property UnCertainChar() As String
        Get
            ' The property has no setter, so the count can come only from the loading constructor
            ' or be copied from another record; it is returned as text through CStr.
            Return CStr(intUnCertainChar)
        End Get
    End Property

    Public Property ForCorrection() As String
        Get
            Return strForCorrection
        End Get
        Set(ByVal Value As String)
            strForCorrection = Value
        End Set
    End Property

    ''' <summary>
    ''' States, DataType, AutoVerified and GroupVerification have no setters. Their values are fixed
    ''' at construction, and the copy constructor carries them over unchanged.
    ''' </summary>
    Public ReadOnly Property States() As String
        Get
            Return strStates
        End Get
    End Property

    Public Property Verified() As String
        Get
            Return strVerified
        End Get
        Set(ByVal Value As String)
            strVerified = Value
        End Set
    End Property

    Public ReadOnly Property DataType() As DataTypeEnum
        Get
            Return enmDataType
        End Get
    End Property

    Public ReadOnly Property AutoVerified() As String
        Get
            Return strAutoVerified
        End Get
    End Property

    Public ReadOnly Property GroupVerification() As String
        Get
            Return strGroupVerification
        End Get
    End Property

    ''' <summary>
    ''' The loading constructor starts this at Unaffected. After that, only callers change it,
    ''' through this setter.
    ''' </summary>
    Public Property Operation() As OperationEnum
        Get
            Return enmOperation
        End Get
        Set(ByVal Value As OperationEnum)
            enmOperation = Value
        End Set
    End Property

    Public Property DataCapturedBy() As String
        Get
            Return strDataCapturedBy
        End Get
        Set(ByVal Value As String)
            strDataCapturedBy = Value
        End Set
    End Property

    Public Property FaxDWPCode() As String
        Get
            Return strFaxDWPCode
        End Get
        Set(ByVal Value As String)
            strFaxDWPCode = Value
        End Set
    End Property

    Public Property FromOCR() As Integer
        Get
            Return intFromOCR
        End Get
        Set(ByVal Value As Integer)
            intFromOCR = Value
        End Set
    End Property

    ''' <summary>
    ''' This is the sort key that CompareTo uses, and because it is a string it compares as text,
    ''' not as a number.
    ''' </summary>
    Public Property DisplaySequence() As String
        Get
            Return strDisplaySequence
        End Get
        Set(ByVal Value As String)
            strDisplaySequence = Value
        End Set
    End Property

    Public Property OverrideValue() As String
        Get
            Return strOverrideValue
        End Get
        Set(ByVal Value As String)
            strOverrideValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Both constructors reset this to NotDeleted, so a copy of a deleted record starts out not
    ''' deleted.
    ''' </summary>
    Public Property DeleteFlag() As DeletedEnum
        Get
            Return enmDeleteFlag
        End Get
        Set(ByVal Value As DeletedEnum)
            enmDeleteFlag = Value
        End Set
    End Property

    Public Property DataEntryDone() As Integer
        Get
            Return intDataEntryDone
        End Get
        Set(ByVal Value As Integer)
            intDataEntryDone = Value
        End Set
    End Property

    Public Property EngFormFieldID() As Integer
        Get
            Return intEngFormFieldID
        End Get
        Set(ByVal Value As Integer)
            intEngFormFieldID = Value
        End Set
    End Property

    Public Property FreezeData() As Boolean
        Get
            Return blnFreezeData
        End Get
        Set(ByVal Value As Boolean)
            blnFreezeData = Value
        End Set
    End Property

    Public Property Identifier() As String
        Get
            Return strIdentifier
        End Get
        Set(ByVal Value As String)
            strIdentifier = Value
        End Set
    End Property

    Public Property GVSetId() As Integer
        Get
            Return intGVSetID
        End Get
        Set(ByVal Value As Integer)
            intGVSetID = Value
        End Set
    End Property

    ''' <summary>
    ''' Read-only and set by a constructor, unlike Identifier above, which any caller may change.
    ''' </summary>
    Public ReadOnly Property PSIdentifier() As String
        Get
            Return strPSIdentifier
        End Get
    End Property

    Public Property RemoveFocus() As Integer
        Get
            Return intRemoveFocus
        End Get
        Set(ByVal Value As Integer)
            intRemoveFocus = Value
        End Set
    End Property

    Public Property InfoId() As Integer
        Get
            Return intInfoID
        End Get
        Set(ByVal Value As Integer)
            intInfoID = Value
        End Set
    End Property

    Public Property Dignostics() As String
        Get
            Return strDignostics
        End Get
        Set(ByVal Value As String)
            strDignostics = Value
        End Set
    End Property

    Public Property LengthBeforeDecimal() As Integer
        Get
            Return intLengthBeforeDecimal
        End Get
        Set(ByVal Value As Integer)
            intLengthBeforeDecimal = Value
        End Set
    End Property

    Public Property LengthAfterDecimal() As Integer
        Get
            Return intLengthAfterDecimal
        End Get
        Set(ByVal Value As Integer)
            intLengthAfterDecimal = Value
        End Set
    End Property

    Public Property MaxLength() As Integer
        Get
            Return intMaxLength
        End Get
        Set(ByVal Value As Integer)
            intMaxLength = Value
        End Set
    End Property

    Public Property AcceptVarious() As Boolean
        Get
            Return blnAcceptVarious
        End Get
        Set(ByVal Value As Boolean)
            blnAcceptVarious = Value
        End Set
    End Property

    Public Property FaxFieldInstance() As String
        Get
            Return strFaxFieldInstance
        End Get
        Set(ByVal Value As String)
            strFaxFieldInstance = Value
        End Set
    End Property

    ''' <summary>
    ''' A Long holds the handle number. The record only stores that number and does nothing with
    ''' whatever it refers to.
    ''' </summary>
    Public Property AssociatedControlHandle() As Long
        Get
            Return lngHandle
        End Get
        Set(ByVal Value As Long)
            lngHandle = Value
        End Set
    End Property

    Public Property DuplicatePageID() As Integer
        Get
            Return IntDuplicatePageId
        End Get
        Set(ByVal Value As Integer)
            IntDuplicatePageId = Value
        End Set
    End Property

    Public Property DuplicateOcrFieldID() As Integer
        Get
            Return IntDuplicateOcrFiedlId
        End Get
        Set(ByVal Value As Integer)
            IntDuplicateOcrFiedlId = Value
        End Set
    End Property

    Public Property DupOcrFaxRowNumber() As Integer
        Get
            Return IntdupOcrFaxRowNumber
        End Get
        Set(ByVal Value As Integer)
            IntdupOcrFaxRowNumber = Value
        End Set
    End Property

    Public Property IsDuplicate() As String
        Get
            Return strIsDuplicate
        End Get
        Set(ByVal Value As String)
            strIsDuplicate = Value
        End Set
    End Property

    Public Property DupOperation() As OperationEnum
        Get
            Return DupenmOperation
        End Get
        Set(ByVal Value As OperationEnum)
            DupenmOperation = Value
        End Set
    End Property

    Public Property IsAutoDuplicate() As Integer
        Get
            Return IntIsAutoDuplicate
        End Get
        Set(ByVal Value As Integer)
            IntIsAutoDuplicate = Value
        End Set
    End Property

    Public Property IsAutoUnchecked() As Integer
        Get
            Return IntIsAutoUnchecked
        End Get
        Set(ByVal Value As Integer)
            IntIsAutoUnchecked = Value
        End Set
    End Property

    Public Property OcrDuplicateFieldIds() As String
        Get
            Return StrOcrDuplicateFieldIds
        End Get
        Set(ByVal Value As String)
            StrOcrDuplicateFieldIds = Value
        End Set
    End Property

    Public Property ProbableDuplicates() As String
        Get
            Return StrProbableDuplicates
        End Get
        Set(ByVal Value As String)
            StrProbableDuplicates = Value
        End Set
    End Property

    Public Property DuplicatePageIds() As String
        Get
            Return StrDuplicatePageidS
        End Get
        Set(ByVal Value As String)
            StrDuplicatePageidS = Value
        End Set
    End Property

    Public Property MuniBondApplied() As Integer
        Get
            Return intMuniBondApplied
        End Get
        Set(ByVal Value As Integer)
            intMuniBondApplied = Value
        End Set
    End Property

    ''' <summary>
    ''' Converts in the opposite direction from FaxRowNumber: the field is text and the property is
    ''' an Integer. Setting 3 stores "3", and reading it back returns 3.
    ''' </summary>
    Public Property FaxFormType() As Integer
        Get
            Return CInt(IntFaxFormType)
        End Get
        Set(ByVal Value As Integer)
            IntFaxFormType = CStr(Value)
        End Set
    End Property

    ''' <summary>
    ''' The copy constructor copies this from its source, but the loading constructor has no
    ''' parameter for it.
    ''' </summary>
    Public Property OCRTemplateID() As Integer
        Get
            Return IntOCRTemplateID
        End Get
        Set(ByVal Value As Integer)
            IntOCRTemplateID = Value
        End Set
    End Property
    Public Property SNoteAddedBy() As String
        Get
            Return strSNoteAddedBy
        End Get
        Set(ByVal Value As String)
            strSNoteAddedBy = Value
        End Set
    End Property

    ''' <summary>
    ''' Read-only. The loading constructor sets it, using HighLight by default, while the copy
    ''' constructor leaves it at 0.
    ''' </summary>
    Public ReadOnly Property RefType() As ReferenceTypeEnum
        Get
            Return enmRefType
        End Get
    End Property

    Public Property SNFontSize() As StickyNoteFontSizeEnum
        Get
            Return enmSNFontSize
        End Get
        Set(ByVal value As StickyNoteFontSizeEnum)
            enmSNFontSize = value
        End Set
    End Property

    ''' <summary>
    ''' RuleTypeN, RuleN and RuleTipN belong together as one rule slot, numbered 1 to 10, and no
    ''' slot has to be filled.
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


    'Loading for Inserting new record
    Public Sub New(ByVal intID As Integer, ByVal intPageID As Integer, ByVal intTemplateFieldID As Integer, _
                    ByVal intLeft As Integer, ByVal intTop As Integer, ByVal intRight As Integer, _
                    ByVal intBottom As Integer, ByVal strValue As String, ByVal strVerifiedValue As String, _
                    ByVal intFaxRowNumber As Integer, ByVal intFaxFormID As Integer, _
                    ByVal intFaxFormFieldID As Integer, ByVal intUnCertainChar As Integer, _
                    ByVal strForCorrection As String, ByVal strStates As String, _
                    ByVal strVerified As String, ByVal enmDataType As DataTypeEnum, _
                    ByVal strAutoVerified As String, ByVal strGroupVerification As String, _
                    ByVal strDataCapturedBy As String, ByVal strFaxDWPCode As String, _
                    ByVal intFromOCR As Integer, ByVal strDisplaySequence As String, _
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
                    ByVal strOverrideValue As String, ByVal intDataEntryDone As Integer, _
                    ByVal strPSIdentifier As String, ByVal intLengthBeforeDecimal As Integer, _
                    ByVal intLengthAfterDecimal As Integer, ByVal intMaxLength As Integer, _
                    ByVal blnAcceptVarious As Boolean, Optional ByVal enmRefType As ReferenceTypeEnum = ReferenceTypeEnum.HighLight, _
                    Optional ByVal strSNoteAddedBy As String = "")

        ' Loads a record from stored data. Each argument is copied into its field, then Operation
        ' is set to Unaffected and DeleteFlag to NotDeleted, whatever they were when stored. The
        ' last two parameters are optional and default to HighLight and an empty string. Fields
        ' that have no parameter, such as FaxFieldInstance, Identifier, GVSetId and the
        ' duplicate-tracking fields, keep their defaults.
        Try
            Me.intID = intID
            Me.intPageID = intPageID
            Me.intTemplateFieldID = intTemplateFieldID
            Me.intLeft = intLeft
            Me.intTop = intTop
            Me.intRight = intRight
            Me.intBottom = intBottom
            Me.strValue = strValue
            Me.strVerifiedValue = strVerifiedValue
            Me.intFaxRowNumber = intFaxRowNumber
            Me.intFaxFormID = intFaxFormID
            Me.intFaxFormFieldID = intFaxFormFieldID
            Me.intUnCertainChar = intUnCertainChar
            Me.strForCorrection = strForCorrection
            Me.strStates = strStates
            Me.strVerified = strVerified
            Me.enmDataType = enmDataType
            Me.strAutoVerified = strAutoVerified
            Me.strGroupVerification = strGroupVerification
            Me.strDataCapturedBy = strDataCapturedBy
            Me.strFaxDWPCode = strFaxDWPCode
            Me.intFromOCR = intFromOCR
            Me.enmOperation = OperationEnum.Unaffected
            Me.strDisplaySequence = strDisplaySequence
            Me.strOverrideValue = strOverrideValue
            Me.DeleteFlag = DeletedEnum.NotDeleted
            Me.intDataEntryDone = intDataEntryDone
            Me.strPSIdentifier = strPSIdentifier
            Me.intLengthBeforeDecimal = intLengthBeforeDecimal
            Me.intLengthAfterDecimal = intLengthAfterDecimal
            Me.intMaxLength = intMaxLength
            Me.blnAcceptVarious = blnAcceptVarious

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
            Me.enmRefType = enmRefType
            Me.strSNoteAddedBy = strSNoteAddedBy
            ' There is no OCR template ID parameter, so this reads the field's own initializer
            ' value, 0, back into itself. The record reports 0 until a caller sets OCRTemplateID.
            Me.OCRTemplateID = IntOCRTemplateID
            ' Keeps MaxReferenceID one above the largest ID loaded so far. With the counter at 4,
            ' loading ID 4 makes it 5, loading ID 9 next makes it 10, and loading ID 2 after that
            ' leaves it at 10. An intID of Integer.MaxValue makes the addition throw
            ' OverflowException under VB's default overflow checking.
            If MaxReferenceID <= intID Then
                MaxReferenceID = intID + 1
            End If
        Catch e As Exception
            Throw (e)
        End Try
    End Sub

    ''' <summary>
    ''' Clones another record into a new one with a fresh ID. It copies the position, values,
    ''' verification strings, display data and all ten rule triples, plus FaxFieldInstance and
    ''' OCRTemplateID, which the loading constructor does not set. It does not copy DataCapturedBy,
    ''' Operation, RefType, SNoteAddedBy, SNFontSize, Identifier, GVSetId, InfoId, Dignostics,
    ''' EngFormFieldID, FreezeData, RemoveFocus, the control handle, MuniBondApplied, FaxFormType or
    ''' any duplicate-tracking field.
    ''' </summary>
    Public Sub New(ByVal objRef As RENVIVANReference)

        Try
            ' The new ID comes from the shared counter, not from objRef, and the counter moves up
            ' only at the end, so two copies made in a row get consecutive IDs.
            Me.intID = MaxReferenceID
            ' The private fields of objRef can be read here because the code is inside the same
            ' class. A Nothing objRef throws NullReferenceException at this point, before the
            ' counter moves.
            Me.intPageID = objRef.intPageID
            Me.intTemplateFieldID = objRef.intTemplateFieldID
            Me.intLeft = objRef.intLeft
            Me.intTop = objRef.intTop
            Me.intRight = objRef.intRight
            Me.intBottom = objRef.intBottom
            Me.strValue = objRef.strValue
            Me.strVerifiedValue = objRef.strVerifiedValue
            Me.intFaxRowNumber = objRef.intFaxRowNumber
            Me.intFaxFormID = objRef.intFaxFormID
            Me.intFaxFormFieldID = objRef.intFaxFormFieldID
            Me.intUnCertainChar = objRef.intUnCertainChar
            Me.strForCorrection = objRef.strForCorrection
            Me.strStates = objRef.strStates
            Me.strVerified = objRef.strVerified
            Me.enmDataType = objRef.enmDataType
            Me.strAutoVerified = objRef.strAutoVerified
            Me.strGroupVerification = objRef.strGroupVerification
            Me.strFaxDWPCode = objRef.FaxDWPCode
            Me.intFromOCR = objRef.FromOCR
            Me.strDisplaySequence = objRef.DisplaySequence
            Me.strOverrideValue = objRef.OverrideValue
            Me.DeleteFlag = DeletedEnum.NotDeleted
            Me.intDataEntryDone = objRef.DataEntryDone
            Me.strPSIdentifier = objRef.PSIdentifier
            Me.intLengthBeforeDecimal = objRef.LengthBeforeDecimal
            Me.intLengthAfterDecimal = objRef.LengthAfterDecimal
            Me.intMaxLength = objRef.MaxLength
            Me.blnAcceptVarious = objRef.AcceptVarious
            Me.strFaxFieldInstance = objRef.FaxFieldInstance
            Me.strRuleType1 = objRef.RuleType1
            Me.strRule1 = objRef.Rule1
            Me.strRuleTip1 = objRef.RuleTip1
            Me.strRuleType2 = objRef.RuleType2
            Me.strRule2 = objRef.Rule2
            Me.strRuleTip2 = objRef.RuleTip2
            Me.strRuleType3 = objRef.RuleType3
            Me.strRule3 = objRef.Rule3
            Me.strRuleTip3 = objRef.RuleTip3
            Me.strRuleType4 = objRef.RuleType4
            Me.strRule4 = objRef.Rule4
            Me.strRuleTip4 = objRef.RuleTip4
            Me.strRuleType5 = objRef.RuleType5
            Me.strRule5 = objRef.Rule5
            Me.strRuleTip5 = objRef.RuleTip5
            Me.strRuleType6 = objRef.RuleType6
            Me.strRule6 = objRef.Rule6
            Me.strRuleTip6 = objRef.RuleTip6
            Me.strRuleType7 = objRef.RuleType7
            Me.strRule7 = objRef.Rule7
            Me.strRuleTip7 = objRef.RuleTip7
            Me.strRuleType8 = objRef.RuleType8
            Me.strRule8 = objRef.Rule8
            Me.strRuleTip8 = objRef.RuleTip8
            Me.strRuleType9 = objRef.RuleType9
            Me.strRule9 = objRef.Rule9
            Me.strRuleTip9 = objRef.RuleTip9
            Me.strRuleType10 = objRef.RuleType10
            Me.strRule10 = objRef.Rule10
            Me.strRuleTip10 = objRef.RuleTip10
            Me.OCRTemplateID = objRef.OCRTemplateID
            ' This runs only after every assignment has succeeded, so a copy that fails does not
            ' use up an ID.
            MaxReferenceID = MaxReferenceID + 1
        Catch e As Exception
            Throw (e)
        End Try

    End Sub

    ''' <summary>
    ''' Lets arrays and lists of these records be sorted without a separate comparer. Passing
    ''' anything other than an RENVIVANReference throws InvalidCastException.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        ' Orders records by their DisplaySequence text using String.CompareTo, which compares by
        ' culture and not by number, so "10" sorts before "9". If this record's DisplaySequence is
        ' Nothing, or obj is Nothing, it throws NullReferenceException. If only the other record's
        ' DisplaySequence is Nothing, this record sorts after it.
        Return Me.DisplaySequence.CompareTo((CType(obj, RENVIVANReference)).DisplaySequence)
    End Function

End Class

''' <summary>
''' A named template with its OCR template ID and its fields. Fields are appended through
''' AddRENVIVANTemplateField, starting at index 1.
''' </summary>
<Serializable()> _
Public Class RENVIVANTemplate

    ''' <summary>
    ''' The ID, name and OCR template ID are set only by the constructor and exposed through
    ''' read-only properties.
    ''' </summary>
    Private intID As Integer
    Private strName As String
    Private intOCRTemplateID As Integer
    ''' <summary>
    ''' This is a public field, so callers can replace or resize the array directly.
    ''' AddRENVIVANTemplateField relies on UBound, which needs the array to be non-Nothing.
    ''' </summary>
    Public arrRENVIVANTemplateField() As RENVIVANTemplateField

    Public ReadOnly Property ID() As Integer
        Get
            Return intID
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            Return strName
        End Get
    End Property
    ''' <summary>
    ''' Independent of RENVIVANReference.OCRTemplateID: nothing here copies it into the references.
    ''' </summary>
    Public ReadOnly Property OCRTemplateID() As Integer
        Get
            Return intOCRTemplateID
        End Get
    End Property

    ''' <summary>
    ''' Sets the three identifying values and seeds the field array with its placeholder slot, so
    ''' AddRENVIVANTemplateField works on a new template without any further setup.
    ''' </summary>
    Public Sub New(ByVal intID As Integer, ByVal strName As String, _
                   ByVal intOCRTemplateID As Integer)
        Try
            Me.intID = intID
            Me.strName = strName
            Me.intOCRTemplateID = intOCRTemplateID
            ' ReDim to index 0 leaves one slot that holds Nothing, so the array is never
            ' empty. Real fields start at index 1, and loops over arrRENVIVANTemplateField must
            ' skip index 0 or check for Nothing.
            ReDim arrRENVIVANTemplateField(0)
        Catch e As Exception
            Throw (e)
        End Try
    End Sub

    ''' <summary>
    ''' Appends one field after the current last slot, growing the array by one. On a new template
    ''' UBound is 0, so the first field goes to index 1 and the array then has two slots, and the
    ''' next field goes to index 2. ReDim Preserve copies the whole array into a new one on each
    ''' call, and a Nothing field is stored like any other.
    ''' </summary>
    Public Sub AddRENVIVANTemplateField(ByVal oField As RENVIVANTemplateField)
        Dim intNextIndex As Integer

        Try
            ' If a caller has replaced the array with one whose upper bound is 4, the new field
            ' goes to index 5, whatever the earlier slots hold.
            intNextIndex = UBound(arrRENVIVANTemplateField) + 1
            ReDim Preserve arrRENVIVANTemplateField(intNextIndex)
            arrRENVIVANTemplateField(intNextIndex) = oField
        Catch e As Exception
            Throw (e)
        End Try
    End Sub

End Class
