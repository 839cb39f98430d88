''' <summary>
''' Holds the state of one engagement as a serializable bag of values that the rest of the program
''' reads and fills. Identity and classification values, such as the ID, tax software, status codes
''' and client details, come in through the constructors and are exposed read-only. Most other
''' settings are plain get/set pairs over private fields, with no validation or cross-checks between
''' them. Several collections of related objects are kept in public arrays whose slot 0 is an empty
''' placeholder. The Add methods grow these arrays one slot at a time, and the Get...Index methods
''' search them from slot 1 and return 0 for not found, so each array must be dimensioned by a
''' constructor or by the caller before any Add or Get method touches it.
''' </summary>
<Serializable()> Public Class Engagement
#Region "Enumerations"
    ''' <summary>
    ''' Members count up from GoSystem = 1, so Lacerte is 2 and TaxWiseCS is 10. None is an ordinary
    ''' member with value 8, not 0, so a field of this type that was never assigned holds 0, which
    ''' names no member.
    ''' </summary>
    Public Enum TaxSoftwareEnum
        GoSystem = 1
        Lacerte
        ProSystem
        UltraTax
        ProSeries
        GlobalFx
        ProFX
        None
        OntacDWP
        TaxWiseCS
    End Enum

    ''' <summary>
    ''' Expediate takes the value 2 from implicit numbering after Standard = 1.
    ''' </summary>
    Public Enum ProcessingTypeEnum
        Standard = 1
        Expediate
    End Enum

    ''' <summary>
    ''' Values run from Type1040 = 1 to EFDT = 8 in declaration order. Inserting a member in the
    ''' middle would renumber every member after it and change the meaning of any value already
    ''' stored as a number.
    ''' </summary>
    Public Enum ReturnTypeEnum
        Type1040 = 1
        Type1040Binder
        Type1041
        Type1041Binder
        pbf
        SocialSecurity
        INetVB11
        EFDT
    End Enum

    ''' <summary>
    ''' Values are explicit and not in declaration order, so sorting by value does not follow the
    ''' listed order. No member is 0, so an unset field of this type is not a member.
    ''' </summary>
    Public Enum ServiceCenterEnum
        Ahmedabad = 9
        Mumbai = 6
        NewPort = 3
    End Enum

    ''' <summary>
    ''' The explicit values skip numbers, and the last three members continue from Complete = 15 as
    ''' 16, 17 and 18. Inserting a member between Complete and InRENVIVAN_ServiceCenter would
    ''' renumber those three.
    ''' </summary>
    Public Enum SylaNexStatusEnum
        AwaitingSubmission = 1
        InPreparation = 6
        InReview = 8
        InCorrection = 10
        ReadyForReview = 14
        Complete = 15
        InRENVIVAN_ServiceCenter
        InRENVIVAN_ReRoute
        RENVIVAN_ReRoute_ServiceCenter
    End Enum

    ''' <summary>
    ''' Uses the same member names as SylaNexStatusEnum but different values. ReadyForReview is 3
    ''' here and 14 there, and only AwaitingSubmission agrees, at 1. A numeric cast between the two
    ''' enums therefore changes the meaning, so a conversion has to match members by name.
    ''' </summary>
    Public Enum CustomerStatusEnum
        AwaitingSubmission = 1
        InPreparation = 2
        ReadyForReview = 3
        Complete = 4
    End Enum

    ''' <summary>
    ''' Unlock is 0, so a lock status field that was never assigned reads as Unlock.
    ''' </summary>
    Public Enum LockUnlockEnum
        Unlock = 0
        Lock = 1
    End Enum

    ''' <summary>
    ''' SylaNexAssigned is 2 and Inhouse is 3 by implicit numbering.
    ''' </summary>
    Public Enum ProcessedByEnum
        SylaNex = 1
        SylaNexAssigned
        Inhouse
    End Enum

    ''' <summary>
    ''' None is 1 here, not 0, so an engagement whose LevelOfSatisfaction was never set holds 0
    ''' rather than None.
    ''' </summary>
    Public Enum LevelOfSatisfactionEnum
        None = 1
        Unsatisfactory
        Satisfactory
        Good
        VeryGood
    End Enum

    ''' <summary>
    ''' Backs NeedsReference, which stores the chosen value as an Integer and casts it back on each
    ''' read.
    ''' </summary>
    Public Enum ReferenceSetting
        AllFields = 1
        AmountFields = 2
        NoFields = 3
    End Enum
#End Region

#Region "Properties"
    Public Property Is1040NR() As Boolean
        Get
            Return blnIs1040NR
        End Get
        Set(ByVal Value As Boolean)
            blnIs1040NR = Value
        End Set
    End Property

    ''' <summary>
    ''' IsTemplate and TemplateName are separate fields. Setting IsTemplate to False does not clear
    ''' TemplateName.
    ''' </summary>
    Public Property IsTemplate() As Boolean
        Get
            Return blnIsTemplate
        End Get
        Set(ByVal Value As Boolean)
            blnIsTemplate = Value
        End Set
    End Property

    Public Property TemplateName() As String
        Get
            Return strTemplateName
        End Get
        Set(ByVal Value As String)
            strTemplateName = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the same reference as the public dsEngagementIndex field, so an assignment
    ''' through either one is seen through the other.
    ''' </summary>
    Public Property EngagementIndex() As DataSet
        Get
            Return dsEngagementIndex
        End Get
        Set(ByVal Value As DataSet)
            dsEngagementIndex = Value
        End Set
    End Property

    Public Property IndexTreeSorting() As Integer
        Get
            Return intIndexTreeSorting
        End Get
        Set(ByVal Value As Integer)
            intIndexTreeSorting = Value
        End Set
    End Property

    ''' <summary>
    ''' A public field that also backs EngagementIndex. Code can bypass the property and assign the
    ''' field directly with the same effect.
    ''' </summary>
    Public dsEngagementIndex As DataSet
    Private blnCustomEngagementType As Boolean = False
    Public Property CurrLSDiffID() As Integer
        Get
            Return intCurrLSDiffID
        End Get
        Set(ByVal Value As Integer)
            intCurrLSDiffID = Value
        End Set
    End Property

    ''' <summary>
    ''' Kept apart from LockStatus, so setting one does not update the other. The full constructor
    ''' fills it, and it stays writable afterwards.
    ''' </summary>
    Public Property LockedBy() As Integer
        Get
            Return intLockedBy
        End Get
        Set(ByVal Value As Integer)
            intLockedBy = Value
        End Set
    End Property
    ''' <summary>
    ''' The full constructor sets this from its intDomainStatusid argument, and the setter allows
    ''' later changes.
    ''' </summary>
    Public Property DomainEngStatusId() As Integer
        Get
            Return intDomainStatusId
        End Get
        Set(ByVal Value As Integer)
            intDomainStatusId = Value
        End Set
    End Property
    ''' <summary>
    ''' Assigned only by the constructors, so it stays fixed for the life of the object.
    ''' </summary>
    Public ReadOnly Property ID() As Integer
        Get
            Return intID
        End Get
    End Property

    ''' <summary>
    ''' This property and the other ones without a setter are assigned only by the full constructor.
    ''' After construction their values can be read but not replaced through the class.
    ''' </summary>
    Public ReadOnly Property TaxSoftware() As TaxSoftwareEnum
        Get
            Return enmTaxSoftware
        End Get
    End Property

    Public ReadOnly Property DomainID() As Integer
        Get
            Return intDomainID
        End Get
    End Property

    Public ReadOnly Property Domain() As String
        Get
            Return strDomain
        End Get
    End Property

    Public ReadOnly Property ClientNumber() As String
        Get
            Return strClientNumber
        End Get
    End Property

    Public ReadOnly Property ClientName() As String
        Get
            Return strClientName
        End Get
    End Property

    Public ReadOnly Property TaxYear() As Integer
        Get
            Return intTaxYear
        End Get
    End Property

    Public ReadOnly Property ProcessingType() As ProcessingTypeEnum
        Get
            Return enmProcessingType
        End Get
    End Property

    Public ReadOnly Property ReturnType() As ReturnTypeEnum
        Get
            Return enmReturnType
        End Get
    End Property

    Public ReadOnly Property ServiceCenter() As ServiceCenterEnum
        Get
            Return enmServiceCenter
        End Get
    End Property

    Public ReadOnly Property SylaNexStatus() As SylaNexStatusEnum
        Get
            Return enmSylaNexStatus
        End Get
    End Property

    Public ReadOnly Property CustomerStatus() As CustomerStatusEnum
        Get
            Return enmCustomerStatus
        End Get
    End Property
    ''' <summary>
    ''' Unlike the neighbouring status values, this one has a setter, so it can change after
    ''' construction while SylaNexStatus and CustomerStatus keep the constructor's values.
    ''' </summary>
    Public Property LockStatus() As LockUnlockEnum
        Get
            Return enmLockStatus
        End Get
        Set(ByVal Value As Engagement.LockUnlockEnum)
            enmLockStatus = Value
        End Set
    End Property

    Public ReadOnly Property ProcessedBy() As ProcessedByEnum
        Get
            Return enmProcessedBy
        End Get
    End Property

    Public ReadOnly Property DomainType() As Integer
        Get
            Return intDomainType
        End Get
    End Property

    Public Property UserComments() As String
        Get
            Return strUserComments
        End Get
        Set(ByVal Value As String)
            strUserComments = Value
        End Set
    End Property

    Public Property LevelOfSatisfaction() As LevelOfSatisfactionEnum
        Get
            Return enmLevelOfSatisfaction
        End Get
        Set(ByVal Value As LevelOfSatisfactionEnum)
            enmLevelOfSatisfaction = Value
        End Set
    End Property

    Public Property GosystemLocatorNo() As String
        Get
            Return strGosystemLocatorNo
        End Get
        Set(ByVal Value As String)
            strGosystemLocatorNo = Value
        End Set
    End Property

    ''' <summary>
    ''' Accepts any object. Because the class is marked Serializable, whatever is stored here must
    ''' itself be serializable, or serializing the engagement fails. The same applies to the element
    ''' types of the public arrays.
    ''' </summary>
    Public Property WSReturnObject() As Object
        Get
            Return objWSReturnObject
        End Get
        Set(ByVal Value As Object)
            objWSReturnObject = Value
        End Set
    End Property

    Public Property UserID() As Integer
        Get
            Return intUserID
        End Get
        Set(ByVal Value As Integer)
            intUserID = Value
        End Set
    End Property

    ''' <summary>
    ''' Neither constructor sets this, so it is Date.MinValue until a caller assigns it.
    ''' </summary>
    Public Property ServerDateTime() As Date
        Get
            Return dtServerTime
        End Get
        Set(ByVal Value As Date)
            dtServerTime = Value
        End Set
    End Property

    Public Property ClientReviewerID() As Integer
        Get
            Return intClientReviewerID
        End Get
        Set(ByVal Value As Integer)
            intClientReviewerID = Value
        End Set
    End Property

    Public Property ClientPreparerID() As Integer
        Get
            Return intClientPreparerID
        End Get
        Set(ByVal Value As Integer)
            intClientPreparerID = Value
        End Set
    End Property

    Public Property FromServiceCenter() As String
        Get
            Return strFromServiceCenter
        End Get
        Set(ByVal Value As String)
            strFromServiceCenter = Value
        End Set
    End Property

    ''' <summary>
    ''' MaxReferenceID, MaxGroupInstance and MaxNoteID are stored values only. AddNote and the other
    ''' Add methods do not raise them, so callers must keep them in step with the arrays.
    ''' </summary>
    Public Property MaxReferenceID() As Integer
        Get
            Return intMaxReferenceID
        End Get
        Set(ByVal Value As Integer)
            intMaxReferenceID = Value
        End Set
    End Property


    Public Property MaxGroupInstance() As Integer
        Get
            Return intMaxGroupInstance
        End Get
        Set(ByVal Value As Integer)
            intMaxGroupInstance = Value
        End Set
    End Property

    Public Property MaxNoteID() As Integer
        Get
            Return intMaxNoteID
        End Get
        Set(ByVal Value As Integer)
            intMaxNoteID = Value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as ProsystemVersion but stored in strProVersionNumber, so writes show up under that
    ''' field name.
    ''' </summary>
    Public Property ProsystemVersion() As String
        Get
            Return strProVersionNumber
        End Get
        Set(ByVal Value As String)
            strProVersionNumber = Value
        End Set
    End Property

    Public Property DifficultyLevel() As Integer
        Get
            Return intDifficultyLevel
        End Get
        Set(ByVal Value As Integer)
            intDifficultyLevel = Value
        End Set
    End Property

    Public Property Action() As String
        Get
            Return strAction
        End Get
        Set(ByVal Value As String)
            strAction = Value
        End Set
    End Property

    Public Property PreparerName() As String
        Get
            Return strPreparerName
        End Get
        Set(ByVal Value As String)
            strPreparerName = Value
        End Set
    End Property

    ''' <summary>
    ''' Has its own field, separate from UserRightToClearNotes, so the two flags can hold different
    ''' values.
    ''' </summary>
    Public Property CanClearNotes() As Boolean
        Get
            Return blnCanClearNotes
        End Get
        Set(ByVal Value As Boolean)
            blnCanClearNotes = Value
        End Set
    End Property


    Public Property CanDeleteNotes() As Boolean
        Get
            Return blnCanDeleteNotes
        End Get
        Set(ByVal Value As Boolean)
            blnCanDeleteNotes = Value
        End Set
    End Property

    Public Property CanEditNotes() As Boolean
        Get
            Return blnCanEditNotes
        End Get
        Set(ByVal Value As Boolean)
            blnCanEditNotes = Value
        End Set
    End Property

    Public Property CanLockEngagement() As Boolean
        Get
            Return blnCanLockEngagement
        End Get
        Set(ByVal Value As Boolean)
            blnCanLockEngagement = Value
        End Set
    End Property

    Public Property DropDownVersion() As Integer
        Get
            Return intDropDownVersion
        End Get
        Set(ByVal Value As Integer)
            intDropDownVersion = Value
        End Set

    End Property

    Public Property TempArea() As String
        Get
            Return strTempArea
        End Get
        Set(ByVal Value As String)
            strTempArea = Value
        End Set
    End Property

    Public Property ImageCachePath() As String
        Get
            Return strImageCachePath
        End Get
        Set(ByVal Value As String)
            strImageCachePath = Value
        End Set
    End Property

    Public Property OWCVersion() As Integer
        Get
            Return intOWCVersion
        End Get
        Set(ByVal Value As Integer)
            intOWCVersion = Value
        End Set
    End Property

    Public Property PrintSetUpId() As Integer
        Get
            Return intPrintSetUpId
        End Get
        Set(ByVal Value As Integer)
            intPrintSetUpId = Value
        End Set
    End Property

    ''' <summary>
    ''' The print and page-order settings from here through IsLeadSheetFirst are Integers stored
    ''' without any range check.
    ''' </summary>
    Public Property PrintCoverPage() As Integer
        Get
            Return intPrintCoverPage
        End Get
        Set(ByVal Value As Integer)
            intPrintCoverPage = Value
        End Set
    End Property

    Public Property PrintLeadSheet() As Integer
        Get
            Return intPrintLeadSheet
        End Get
        Set(ByVal Value As Integer)
            intPrintLeadSheet = Value
        End Set
    End Property

    Public Property PrintSourceDoc() As Integer
        Get
            Return intPrintSourceDoc
        End Get
        Set(ByVal Value As Integer)
            intPrintSourceDoc = Value
        End Set
    End Property

    Public Property PrintNotes() As Integer
        Get
            Return intPrintNotes
        End Get
        Set(ByVal Value As Integer)
            intPrintNotes = Value
        End Set
    End Property

    Public Property PrintRSSSheet() As Integer
        Get
            Return intPrintRSSSheet
        End Get
        Set(ByVal Value As Integer)
            intPrintRSSSheet = Value
        End Set
    End Property

    Public Property UploadExcel() As Integer
        Get
            Return intUploadExcel
        End Get
        Set(ByVal Value As Integer)
            intUploadExcel = Value
        End Set
    End Property
    Public Property DWPPageReorder() As Integer
        Get
            Return intDWPPageReorder
        End Get
        Set(ByVal Value As Integer)
            intDWPPageReorder = Value
        End Set
    End Property

    Public Property IsLeadSheetFirst() As Integer
        Get
            Return intIsLeadSheetFirst
        End Get
        Set(ByVal Value As Integer)
            intIsLeadSheetFirst = Value
        End Set
    End Property
    Public Property RDCPageID() As String
        Get
            Return strRDCPageID
        End Get
        Set(ByVal Value As String)
            strRDCPageID = Value
        End Set
    End Property

    Public Property RDCFormID() As String
        Get
            Return strRDCFormID
        End Get
        Set(ByVal Value As String)
            strRDCFormID = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the public blnClearNotes field, not blnCanClearNotes, so this value and
    ''' CanClearNotes are independent of each other.
    ''' </summary>
    Public Property UserRightToClearNotes() As Boolean
        Get
            Return blnClearNotes
        End Get
        Set(ByVal Value As Boolean)
            blnClearNotes = Value
        End Set
    End Property

    Public Property GUID() As String
        Get
            Return strGuid
        End Get
        Set(ByVal Value As String)
            strGuid = Value
        End Set
    End Property

    Public Property SourceDocumentStatus() As String
        Get
            Return strSDStatus
        End Get
        Set(ByVal Value As String)
            strSDStatus = Value

        End Set
    End Property

    ''' <summary>
    ''' Only the full constructor assigns this.
    ''' </summary>
    Public ReadOnly Property TaxFileName() As String
        Get
            Return strTaxFileName
        End Get
    End Property

    ''' <summary>
    ''' The full constructor sets this separately from TaxSoftware. Nothing here makes it agree with
    ''' TaxSoftware = GlobalFx.
    ''' </summary>
    Public ReadOnly Property IsGlobalfx() As Boolean
        Get
            Return blnIsGlobalfx
        End Get
    End Property

    Public Property LacerteClientNumber() As String
        Get
            Return strLacerteClientNumber
        End Get
        Set(ByVal Value As String)
            strLacerteClientNumber = Value
        End Set
    End Property


    Public Property States() As String
        Get
            Return strStates
        End Get
        Set(ByVal Value As String)
            strStates = Value
        End Set
    End Property

    Public Property ScheduleDExpOption() As Integer
        Get
            Return intScheduleDExpOption
        End Get
        Set(ByVal Value As Integer)
            intScheduleDExpOption = Value
        End Set
    End Property

    Public Property ScheduleDExpOptionTrans() As Integer
        Get
            Return intScheduleDExpOptionTrans
        End Get
        Set(ByVal Value As Integer)
            intScheduleDExpOptionTrans = Value
        End Set
    End Property
    Public Property UseCase() As String
        Get
            Return strUseCase
        End Get
        Set(ByVal Value As String)
            strUseCase = Value
        End Set
    End Property

    Public Property InSPVerification() As String
        Get
            Return strInSPVerification
        End Get
        Set(ByVal Value As String)
            strInSPVerification = Value
        End Set
    End Property

    Public Property NeedsSPVerification() As String
        Get
            Return strNeedsSPVerification
        End Get
        Set(ByVal Value As String)
            strNeedsSPVerification = Value
        End Set
    End Property
    Public Property Is1040ScanReturn() As Boolean
        Get
            Return blnIs1040ScanReturn
        End Get
        Set(ByVal Value As Boolean)
            blnIs1040ScanReturn = Value
        End Set
    End Property

    ''' <summary>
    ''' Declared as an Integer rather than a Boolean, so any number can be stored. The full
    ''' constructor sets it, and it stays writable afterwards.
    ''' </summary>
    Public Property IsPortingDone() As Integer
        Get
            Return intIsPortingDone
        End Get
        Set(ByVal Value As Integer)
            intIsPortingDone = Value
        End Set
    End Property
    Public Property IsOffshore() As Boolean
        Get
            Return blnIsOffshore
        End Get
        Set(ByVal Value As Boolean)
            blnIsOffshore = Value
        End Set
    End Property

    ''' <summary>
    ''' Only the full constructor sets this value, and no setter exists.
    ''' </summary>
    Public ReadOnly Property StickyNoteFontSize() As Integer
        Get
            Return intStickyNoteFontSize
        End Get
    End Property
    Public Property MaxFaxRowNumber() As Integer
        Get
            Return intMaxFaxRowNumber
        End Get
        Set(ByVal Value As Integer)
            intMaxFaxRowNumber = Value
        End Set
    End Property

    Public Property SourceTemplateVersion() As Integer
        Get
            Return intSourceTemplateVersion
        End Get
        Set(ByVal Value As Integer)
            intSourceTemplateVersion = Value
        End Set
    End Property

    Public Property OrganizerTemplateVersion() As Integer
        Get
            Return intOrganizerTemplateVersion
        End Get
        Set(ByVal Value As Integer)
            intOrganizerTemplateVersion = Value
        End Set
    End Property
    Public Property CachingKey() As String
        Get
            Return strCachingKey
        End Get
        Set(ByVal Value As String)
            strCachingKey = Value
        End Set
    End Property
    Public Property ErrorDescription() As String
        Get
            Return strErrorDescription
        End Get
        Set(ByVal Value As String)
            strErrorDescription = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored as an Integer and cast on every read. CType does not check the range, so before any
    ''' set the getter returns ReferenceSetting 0, which names no member. Setting AmountFields
    ''' stores 2, which reads back as AmountFields.
    ''' </summary>
    Public Property NeedsReference() As ReferenceSetting
        Get
            Return CType(intNeedsReference, ReferenceSetting)
        End Get
        Set(ByVal Value As ReferenceSetting)
            intNeedsReference = CInt(Value)
        End Set
    End Property

    Public Property LastPageID() As Integer
        Get
            Return intLastPageID
        End Get
        Set(ByVal Value As Integer)
            intLastPageID = Value
        End Set
    End Property

    Public Property AssignEntriesTo() As String
        Get
            Return strAssignEntriesTo
        End Get
        Set(ByVal Value As String)
            strAssignEntriesTo = Value
        End Set
    End Property

    Public Property FilingStatus() As Integer
        Get
            Return intFilingStatus
        End Get
        Set(ByVal Value As Integer)
            intFilingStatus = Value
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return strUserName
        End Get
        Set(ByVal Value As String)
            strUserName = Value
        End Set
    End Property

    Public Property PrintClientName() As String
        Get
            Return strPrintClientName
        End Get
        Set(ByVal Value As String)
            strPrintClientName = Value
        End Set
    End Property

    Public Property DueDate() As String
        Get
            Return strDueDate
        End Get
        Set(ByVal Value As String)
            strDueDate = Value
        End Set
    End Property

    Public Property PrintOwner() As String
        Get
            Return strPrintOwner
        End Get
        Set(ByVal Value As String)
            strPrintOwner = Value
        End Set
    End Property

    Public Property PrintReviewer() As String
        Get
            Return strPrintReviewer
        End Get
        Set(ByVal Value As String)
            strPrintReviewer = Value
        End Set
    End Property

    Public Property PrintPreparer() As String
        Get
            Return strPrintPreparer
        End Get
        Set(ByVal Value As String)
            strPrintPreparer = Value
        End Set
    End Property

    Public Property ServiceTypeID() As Integer
        Get
            Return intServiceTypeID
        End Get
        Set(ByVal Value As Integer)
            intServiceTypeID = Value
        End Set
    End Property
    Public Property NewLS() As Boolean
        Get
            Return blnNewLS
        End Get
        Set(ByVal Value As Boolean)
            blnNewLS = Value
        End Set
    End Property

    Public Property ScanVerification() As String
        Get
            Return strScanVerification
        End Get
        Set(ByVal Value As String)
            strScanVerification = Value
        End Set
    End Property

    Public Property InScanVerification() As String
        Get
            Return strInScanVerification
        End Get
        Set(ByVal Value As String)
            strInScanVerification = Value
        End Set
    End Property

    Public Property ReviewInSC() As String
        Get
            Return strReviewInSC
        End Get
        Set(ByVal Value As String)
            strReviewInSC = Value
        End Set
    End Property


    ''' <summary>
    ''' No range check is made, so 0 or negative values are kept as given. AutoSaveInterval below
    ''' behaves the same way.
    ''' </summary>
    Public Property ZoomPercentage() As Integer
        Get
            Return intZoomPercentage
        End Get
        Set(ByVal Value As Integer)
            intZoomPercentage = Value
        End Set
    End Property

    Public Property DeleteOrganizerData() As Integer
        Get
            Return intDeleteOrganizerData
        End Get
        Set(ByVal Value As Integer)
            intDeleteOrganizerData = Value
        End Set
    End Property

    Public Property AutoSaveInterval() As Integer
        Get
            Return intAutoSaveInterval
        End Get
        Set(ByVal Value As Integer)
            intAutoSaveInterval = Value
        End Set
    End Property
    Public Property NewGoEng() As Boolean
        Get
            Return blnNewGoEng
        End Get
        Set(ByVal Value As Boolean)
            blnNewGoEng = Value
        End Set
    End Property

    ''' <summary>
    ''' Stores the reference it is given, so the DataSet instance is shared with whoever assigned
    ''' it, and changes on either side are visible to both.
    ''' </summary>
    Public Property SignOff() As System.Data.DataSet
        Get
            Return dsSignOff
        End Get
        Set(ByVal Value As System.Data.DataSet)
            dsSignOff = Value
        End Set
    End Property

    Public Property FullUserName() As String
        Get
            Return strFullUserName
        End Get
        Set(ByVal Value As String)
            strFullUserName = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the DataTable reference as assigned, so changes the caller makes to that table show
    ''' through this property.
    ''' </summary>
    Public Property ForeignTax() As DataTable
        Get
            Return dsForeignTax
        End Get
        Set(ByVal Value As DataTable)
            dsForeignTax = Value
        End Set
    End Property

    ''' <summary>
    ''' Its backing field starts as an empty string, so this returns "" rather than Nothing before
    ''' the first set, unlike the other string properties.
    ''' </summary>
    Public Property FTCExpOption() As String
        Get
            Return StrFTCExpOption
        End Get
        Set(ByVal Value As String)
            StrFTCExpOption = Value
        End Set
    End Property

    Public Property ReSubmitData() As DataTable
        Get
            Return dsReSubmit
        End Get
        Set(ByVal Value As DataTable)
            dsReSubmit = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the public dsMoveForm field, which callers can also use directly.
    ''' MoveParentData and dsParentForm share storage in the same way.
    ''' </summary>
    Public Property MoveUnassociatedData() As DataSet
        Get
            Return dsMoveForm
        End Get
        Set(ByVal Value As DataSet)
            dsMoveForm = Value
        End Set
    End Property

    Public Property MoveParentData() As DataSet
        Get
            Return dsParentForm
        End Get
        Set(ByVal Value As DataSet)
            dsParentForm = Value
        End Set
    End Property

    Public Property PopulateCurrency() As Boolean
        Get
            Return blnPopulateCurrency
        End Get
        Set(ByVal Value As Boolean)
            blnPopulateCurrency = Value
        End Set
    End Property
#End Region

#Region "Public Member Variables"
    ''' <summary>
    ''' The arrays in this region follow one layout. Slot 0 is a placeholder with no item, real
    ''' items start at 1, and the Add methods append at UBound + 1.
    ''' </summary>
    Public arrNote() As Note
    Public blnClearNotes As Boolean
    Public arrRENVIVANDocumentType() As RENVIVANDocumentType
    Public arrRENVIVANPage() As RENVIVANPage
    ''' <summary>
    ''' Neither arrSPVOCRTemplate nor arrSPVOCRSourceTemplate is dimensioned by a constructor.
    ''' AddSPVOCRTemplate and GetSPVOCRTemplateIndex raise an error while arrSPVOCRTemplate is
    ''' Nothing.
    ''' </summary>
    Public arrSPVOCRTemplate() As SPVOCRTemplate
    Public arrSPVOCRSourceTemplate() As SPVOCRTemplate
    Public arrRENVIVANProformadData() As RENVIVANProformadData
    ''' <summary>
    ''' arrRENVIVANFormType and arrRENVIVANDisplayInfo have no Add method in this class and are not
    ''' created by a constructor, so callers must assign them as whole arrays.
    ''' </summary>
    Public arrRENVIVANFormType() As RENVIVANFormType
    Public arrRENVIVANDisplayInfo() As RENVIVANDisplayInfo
    Public arrRENVIVANTypeVariation() As RENVIVANTypeVariation
    ''' <summary>
    ''' LSVarianceData and LSVarianceDataTable are separate fields, and filling one does not fill
    ''' the other.
    ''' </summary>
    Public LSVarianceData As ArrayList
    Public LSVarianceDataTable As DataTable
    ''' <summary>
    ''' The only array that the single-argument constructor dimensions.
    ''' </summary>
    Public arrDocumentInfo() As DocumentInfo
    Public dsMoveForm As DataSet
    Public dsParentForm As DataSet


#End Region

#Region "Private Member Variables"
    Private strTemplateName As String
    Private intIndexTreeSorting As Integer
    Private blnIsTemplate As Boolean
    ''' <summary>
    ''' Backs ID and is written only in the constructors.
    ''' </summary>
    Private intID As Integer
    Private enmTaxSoftware As TaxSoftwareEnum
    Private intDomainID As Integer
    Private strDomain As String
    Private strClientNumber As String 'For Print Coversheet and SDview
    Private strClientName As String
    Private intTaxYear As Integer
    Private enmProcessingType As ProcessingTypeEnum
    Private enmReturnType As ReturnTypeEnum
    Private enmServiceCenter As ServiceCenterEnum
    Private enmSylaNexStatus As SylaNexStatusEnum
    Private enmCustomerStatus As CustomerStatusEnum
    ''' <summary>
    ''' Backs LockStatus, the only status field that can be changed after construction.
    ''' </summary>
    Private enmLockStatus As LockUnlockEnum
    Private enmProcessedBy As ProcessedByEnum
    Private intDomainType As Integer
    Private strUserComments As String
    Private enmLevelOfSatisfaction As LevelOfSatisfactionEnum
    Private strGosystemLocatorNo As String
    Private objWSReturnObject As Object
    Private intUserID As Integer
    Private strUserName As String
    Private dtServerTime As Date
    Private intClientReviewerID As Integer
    Private intClientPreparerID As Integer
    Private strFromServiceCenter As String
    Private intMaxReferenceID As Integer
    Private intMaxGroupInstance As Integer
    Private intMaxNoteID As Integer
    Private strProVersionNumber As String
    Private intDifficultyLevel As Integer
    Private strAction As String
    Private strPreparerName As String
    Private blnCanClearNotes As Boolean
    Private blnCanDeleteNotes As Boolean
    Private blnCanEditNotes As Boolean
    Private blnCanLockEngagement As Boolean
    Private intDropDownVersion As Integer
    Private strTempArea As String
    Private strImageCachePath As String
    Private intOWCVersion As Integer
    Private strRDCFormID As String
    Private strRDCPageID As String
    Private strGuid As String
    Private strSDStatus As String
    Private blnIsGlobalfx As Boolean
    Private strStates As String
    Private intScheduleDExpOption As Integer
    Private intScheduleDExpOptionTrans As Integer
    Private strUseCase As String
    Private strLacerteClientNumber As String
    Private strInSPVerification As String
    Private strNeedsSPVerification As String
    Private blnIs1040ScanReturn As Boolean
    Private blnIsOffshore As Boolean
    Private intLockedBy As Integer
    Private intDomainStatusId As Integer
    Private strPrintClientName As String
    Private strDueDate As String
    Private strPrintOwner As String
    Private strPrintReviewer As String
    Private strPrintPreparer As String
    Private intPrintSetUpId As Integer
    Private intPrintCoverPage As Integer
    Private intPrintLeadSheet As Integer
    Private intPrintSourceDoc As Integer
    Private intPrintNotes As Integer
    Private intPrintRSSSheet As Integer
    Private intUploadExcel As Integer
    Private intDWPPageReorder As Integer
    Private intIsLeadSheetFirst As Integer
    Private strTaxFileName As String
    Private intIsPortingDone As Integer
    Private strCachingKey As String
    Private intMaxFaxRowNumber As Integer
    Private intSourceTemplateVersion As Integer
    Private intOrganizerTemplateVersion As Integer
    Private strErrorDescription As String
    ''' <summary>
    ''' Holds the ReferenceSetting as its underlying Integer, and stays 0 until NeedsReference is
    ''' set.
    ''' </summary>
    Private intNeedsReference As Integer
    Private intStickyNoteFontSize As Integer
    Private intLastPageID As Integer
    Private strAssignEntriesTo As String
    Private intFilingStatus As Integer
    Private intServiceTypeID As Integer
    Private intZoomPercentage As Integer
    Private intDeleteOrganizerData As Integer
    Private intAutoSaveInterval As Integer
    Private blnNewLS As Boolean
    Private blnNewGoEng As Boolean
    Private strScanVerification As String
    Private strInScanVerification As String
    Private strReviewInSC As String
    Private dsSignOff As DataSet
    Private strFullUserName As String
    Private blnIs1040NR As Boolean
    Private intCurrLSDiffID As Integer
    ''' <summary>
    ''' At class level, Dim declares a Private field. This one starts as an empty string, while the
    ''' other string fields start as Nothing.
    ''' </summary>
    Dim StrFTCExpOption As String = ""
    Private dsForeignTax As DataTable
    Private dsReSubmit As DataTable
    Private blnPopulateCurrency As Boolean
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Sets only the ID and arrDocumentInfo. The other arrays stay Nothing, so AddNote, AddRENVIVANPage
    ''' and the index lookups fail until those arrays are assigned. Read-only properties keep their
    ''' defaults: 0 for the numbers and enums, and Nothing for the strings.
    ''' </summary>
    Public Sub New(ByVal intID As Integer)
        Try
            ' Me is required because the parameter has the same name as the field. Without it, the
            ' assignment would target the parameter and leave the field at 0.
            Me.intID = intID
            ReDim arrDocumentInfo(0)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Copies each argument into its field in one pass, with no checks. A Nothing string or an enum
    ''' value outside the declared members is stored exactly as given. Every parameter shares its
    ''' field's name, which is why each assignment uses Me.
    ''' </summary>
    Public Sub New(ByVal intID As Integer, ByVal enmTaxSoftware As TaxSoftwareEnum, ByVal intDomainID As Integer, _
                   ByVal strDomain As String, ByVal strClientNumber As String, ByVal strClientName As String, _
                   ByVal intTaxYear As Integer, ByVal enmProcessingType As ProcessingTypeEnum, _
                   ByVal enmReturnType As ReturnTypeEnum, ByVal enmServiceCenter As ServiceCenterEnum, _
                   ByVal enmSylaNexStatus As SylaNexStatusEnum, ByVal enmCustomerStatus As CustomerStatusEnum, _
                   ByVal enmLockStatus As LockUnlockEnum, ByVal enmProcessedBy As ProcessedByEnum, _
                   ByVal intDomainType As Integer, ByVal strGosystemLocatorNo As String, _
                   ByVal intClientReviewerID As Integer, ByVal intClientPreparerID As Integer, _
                   ByVal intDifficultyLevel As Integer, ByVal strTaxFileName As String, ByVal blnIsGlobalfx As Boolean, ByVal strInSPVerification As String, ByVal strNeedsSPVerification As String, _
                   ByVal intIsPortingDone As Integer, ByVal intStickyNoteFontSize As Integer, _
                   ByVal intLockedBy As Integer, ByVal intDomainStatusid As Integer, ByVal objWSReturnObject As Object)

        Try
            Me.intID = intID
            Me.enmTaxSoftware = enmTaxSoftware
            Me.intDomainID = intDomainID
            Me.strDomain = strDomain
            Me.strClientNumber = strClientNumber
            Me.strClientName = strClientName
            Me.intTaxYear = intTaxYear
            Me.enmProcessingType = enmProcessingType
            Me.enmReturnType = enmReturnType
            Me.enmServiceCenter = enmServiceCenter
            Me.enmSylaNexStatus = enmSylaNexStatus
            Me.enmCustomerStatus = enmCustomerStatus
            Me.enmLockStatus = enmLockStatus
            Me.enmProcessedBy = enmProcessedBy
            Me.intDomainType = intDomainType
            ' Assigns through the GosystemLocatorNo property rather than the field. The setter
            ' only stores the value, so the result is the same.
            Me.GosystemLocatorNo = strGosystemLocatorNo
            Me.objWSReturnObject = objWSReturnObject
            Me.intClientReviewerID = intClientReviewerID
            Me.intClientPreparerID = intClientPreparerID
            Me.intDifficultyLevel = intDifficultyLevel
            Me.strTaxFileName = strTaxFileName
            Me.blnIsGlobalfx = blnIsGlobalfx
            Me.strInSPVerification = strInSPVerification
            Me.strNeedsSPVerification = strNeedsSPVerification
            Me.intIsPortingDone = intIsPortingDone
            Me.intStickyNoteFontSize = intStickyNoteFontSize
            Me.intLockedBy = intLockedBy
            ' The parameter differs from the field only in letter case. VB names are
            ' case-insensitive, so without Me this line would assign the parameter to itself and
            ' leave the field at 0.
            Me.intDomainStatusId = intDomainStatusid
            ' Each array gets only the empty placeholder at index 0. Neither constructor
            ' dimensions arrRENVIVANDocumentType or arrSPVOCRTemplate, so those must be assigned before
            ' their Add methods are used.
            ReDim Me.arrNote(0)
            ReDim Me.arrRENVIVANPage(0)
            ReDim Me.arrRENVIVANProformadData(0)
            ReDim Me.arrRENVIVANTypeVariation(0)
            ' Dimensioned here as well, so AddDocumentInfo works after either constructor.
            ReDim Me.arrDocumentInfo(0)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Appends after the current last slot and leaves slot 0 untouched. After construction UBound
    ''' is 0, so the first note goes to slot 1 and the second to slot 2. Each call copies the whole
    ''' array through ReDim Preserve, so adding n notes one at a time copies on the order of n
    ''' squared elements. A Nothing note is stored like any other.
    ''' </summary>
    Public Sub AddNote(ByVal oNote As Note)
        Dim intCount As Integer
        Try
            ' UBound raises an error if arrNote is Nothing, as it is after the single-argument
            ' constructor. The Catch block only rethrows that error to the caller.
            intCount = UBound(arrNote) + 1
            ReDim Preserve arrNote(intCount)
            arrNote(intCount) = oNote
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Neither constructor dimensions arrRENVIVANDocumentType. It must already hold at least the
    ''' placeholder slot, or UBound raises an error on the first call.
    ''' </summary>
    Public Sub AddRENVIVANDocumentType(ByVal oDocType As RENVIVANDocumentType)
        Dim intCount As Integer
        Try
            intCount = UBound(arrRENVIVANDocumentType) + 1
            ReDim Preserve arrRENVIVANDocumentType(intCount)
            arrRENVIVANDocumentType(intCount) = oDocType
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same append pattern as AddNote. A Nothing page stored here makes
    ''' GetRENVIVANPageIndex fail when its loop reaches that slot, because the loop reads .ID.
    ''' </summary>
    Public Sub AddRENVIVANPage(ByVal oPage As RENVIVANPage)
        Dim intCount As Integer
        Try
            intCount = UBound(arrRENVIVANPage) + 1
            ReDim Preserve arrRENVIVANPage(intCount)
            arrRENVIVANPage(intCount) = oPage
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same append pattern as AddNote. arrSPVOCRTemplate has to be assigned before the
    ''' first call, because no constructor creates it.
    ''' </summary>
    Public Sub AddSPVOCRTemplate(ByVal oOCRTemplate As SPVOCRTemplate)
        Dim intCount As Integer
        Try
            intCount = UBound(arrSPVOCRTemplate) + 1
            ReDim Preserve arrSPVOCRTemplate(intCount)
            arrSPVOCRTemplate(intCount) = oOCRTemplate
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same append pattern as AddNote. The full constructor creates this array, but the
    ''' single-argument constructor does not.
    ''' </summary>
    Public Sub AddRENVIVANProformadData(ByVal oProformadData As RENVIVANProformadData)
        Dim intCount As Integer
        Try
            intCount = UBound(arrRENVIVANProformadData) + 1
            ReDim Preserve arrRENVIVANProformadData(intCount)
            arrRENVIVANProformadData(intCount) = oProformadData
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Linear scan that returns the index of the first page with a matching ID, so with duplicate
    ''' IDs the earliest one wins. With no match the function falls through and returns 0, the
    ''' placeholder index. Callers must treat 0 as not found, since arrRENVIVANPage(0) holds no page.
    ''' </summary>
    Public Function GetRENVIVANPageIndex(ByVal intPageID As Integer) As Integer
        Dim intCntr As Integer
        Try
            ' The loop starts at 1, so the placeholder in slot 0 is never read through .ID. For
            ' example, with IDs 7 and 9 in slots 1 and 2, searching for 9 returns 2.
            For intCntr = 1 To UBound(arrRENVIVANPage)
                If intPageID = arrRENVIVANPage(intCntr).ID Then
                    Return intCntr
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Same rules as GetRENVIVANPageIndex: 0 means not found, and the first match wins. The array must
    ''' have been dimensioned, because no constructor does it.
    ''' </summary>
    Public Function GetSPVOCRTemplateIndex(ByVal intTemplateID As Integer) As Integer
        Dim intCntr As Integer
        Try
            ' If the array holds only the placeholder, UBound is 0 and the loop body never runs,
            ' so the result is 0.
            For intCntr = 1 To UBound(arrSPVOCRTemplate)
                If intTemplateID = arrSPVOCRTemplate(intCntr).ID Then
                    Return intCntr
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Same rules as GetRENVIVANPageIndex: 0 means not found, and the first match wins. After the full
    ''' constructor only the placeholder exists, so the result is 0 until items are placed in the
    ''' array.
    ''' </summary>
    Public Function GetRENVIVANTypeVariationIndex(ByVal intTypeVariationID As Integer) As Integer
        Dim intCntr As Integer
        Try
            ' A Nothing element in any slot from 1 upward raises an error on .ID before the later
            ' slots are checked.
            For intCntr = 1 To UBound(arrRENVIVANTypeVariation)
                If intTypeVariationID = arrRENVIVANTypeVariation(intCntr).ID Then
                    Return intCntr
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Uses the same append pattern as AddNote. It works after either constructor, because both
    ''' create arrDocumentInfo.
    ''' </summary>
    Public Sub AddDocumentInfo(ByVal oImgInfo As DocumentInfo)
        Dim intCount As Integer
        Try
            ' For example, after two earlier calls UBound is 2, so intCount is 3 and the array
            ' grows to four slots with the new item in the last one.
            intCount = UBound(arrDocumentInfo) + 1
            ReDim Preserve arrDocumentInfo(intCount)
            arrDocumentInfo(intCount) = oImgInfo
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

End Class
