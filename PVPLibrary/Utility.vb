''' <summary>
''' Serializable data classes that carry notes, engagement settings and fax-form data between
''' layers, probably through web service calls given the WSReturnObject slots. Note objects record
''' text, position, creator and clearing details, and a shared counter that the constructor raises
''' past every ID it sees. The Note comparers and FaxFormFDT.CompareSequence return True when the
''' first argument should come after the second. FaxFormFDT and FaxFormFieldFDT describe a form and
''' its fields, while FaxForm and FaxFormField hold one filled instance with Operation and
''' DeleteFlag state. Both form classes keep their fields in an array whose slot 0 is an empty
''' placeholder, so appends and lookups work from index 1 upward.
''' </summary>
<Serializable()> _
Public Class Note

#Region "Enumerators"
	''' <summary>
	''' NotDeleted is 0, so it is the value of a Note's DeleteFlag until something sets it, because
	''' the constructor never assigns that field.
	''' </summary>
	Public Enum DeletedEnum
		NotDeleted = 0
		SuccessfullyDeleted = 1
	End Enum
	''' <summary>
	''' The values start at 1, so no member is 0; a Note gets its Operation from the constructor
	''' argument.
	''' </summary>
	Public Enum OperationEnum
		Unaffected = 1
		Inserted = 2
		Modified = 3
		Deleted = 4
	End Enum
#End Region

#Region "Declarations"

#Region "Class Variable"
	Private intID As Integer
	Private strText As String
	Private intPageID As Integer
	Private intDisplaySequence As Integer
	Private intPositionX As Integer
	Private intPositionY As Integer
	Private strNoteType As String
	Private intNoteUserType As Integer
	Private strPriorYearAmount As String
	Private intCreatedByID As Integer
	Private strCreatedBy As String
	''' <summary>
	''' Creation and clearing times are kept as plain text; nothing here parses them, and the
	''' CreatedOn comparers order by ID instead.
	''' </summary>
	Private strCreatedOn As String
	Private strCleared As String
	Private strClearedBy As String
	Private strClearedOn As String
	Private strSCUserName As String
	Private intQuickNoteID As Integer
	Private enmOperation As OperationEnum
	Private objWSReturnObject As Object
	Private enmDeleteFlag As DeletedEnum
	''' <summary>
	''' The "" initializers on this field and the next two are overwritten by the constructor, so
	''' they end up holding whatever the caller passes, including Nothing.
	''' </summary>
	Private strWPReference As String = ""
	Private strAssignTo As String = ""
	Private strDelegateTo As String = ""
	''' <summary>
	''' Shared by every Note in the process and never lowered. Each constructor raises it to one
	''' more than the highest ID seen so far, so it can serve as the next free ID. For example,
	''' building notes with IDs 3, 7 and 5 leaves it at 8, and it stays 1 if no note is built.
	''' </summary>
	Public Shared MaxNoteID As Integer = 1
	Private intInputFormID As Integer
	''' <summary>
	''' Cell Address of the Note
	''' </summary>
	Private strCellAddress As String = String.Empty
	''' <summary>
	''' The constructor does not set this field, CellAddress or WordRefName. They keep their initial
	''' values (empty, empty and Nothing) until their properties are assigned.
	''' </summary>
	Private strExcelRefName As String = String.Empty

	''' <summary>
	''' Corresponds to the bookmark Name of the word document
	''' </summary>
	Private strWordRefName As String

#End Region

#Region "Properties"
	Public Property ID() As Integer
		Get
			Return intID
		End Get
		Set(value As Integer)
			intID = value
		End Set
	End Property
	Public Property Text() As String
		Get
			Return strText
		End Get
		Set(value As String)
			strText = value
		End Set
	End Property
	Public Property PageID() As Integer
		Get
			Return intPageID
		End Get
		Set(value As Integer)
			intPageID = value
		End Set
	End Property
	''' <summary>
	''' Read-only, so the display sequence can change only through the constructor. The same holds
	''' for CreatedByID, CreatedBy, CreatedOn and QuickNoteID below.
	''' </summary>
	Public ReadOnly Property DisplaySequence() As Integer
		Get
			Return intDisplaySequence
		End Get
	End Property
	Public Property PositionX() As Integer
		Get
			Return intPositionX
		End Get
		Set(value As Integer)
			intPositionX = value
		End Set
	End Property
	Public Property PositionY() As Integer
		Get
			Return intPositionY
		End Get
		Set(value As Integer)
			intPositionY = value
		End Set
	End Property
	Public Property NoteType() As String
		Get
			Return strNoteType
		End Get
		Set(value As String)
			strNoteType = value
		End Set
	End Property
	Public Property NoteUserType() As Integer
		Get
			Return intNoteUserType
		End Get
		Set(value As Integer)
			intNoteUserType = value
		End Set
	End Property
	Public Property PriorYearAmount() As String
		Get
			Return strPriorYearAmount
		End Get
		Set(value As String)
			strPriorYearAmount = value
		End Set
	End Property
	Public ReadOnly Property CreatedByID() As Integer
		Get
			Return intCreatedByID
		End Get
	End Property
	Public ReadOnly Property CreatedBy() As String
		Get
			Return strCreatedBy
		End Get
	End Property
	Public ReadOnly Property CreatedOn() As String
		Get
			Return strCreatedOn
		End Get
	End Property
	Public Property Cleared() As String
		Get
			Return strCleared
		End Get
		Set(value As String)
			strCleared = value
		End Set
	End Property
	Public Property ClearedBy() As String
		Get
			Return strClearedBy
		End Get
		Set(value As String)
			strClearedBy = value
		End Set
	End Property
	Public Property ClearedOn() As String
		Get
			Return strClearedOn
		End Get
		Set(value As String)
			strClearedOn = value
		End Set
	End Property
	Public Property SCUserName() As String
		Get
			Return strSCUserName
		End Get
		Set(value As String)
			strSCUserName = value
		End Set
	End Property
	Public ReadOnly Property QuickNoteID() As Integer
		Get
			Return intQuickNoteID
		End Get
	End Property
	Public Property Operation() As OperationEnum
		Get
			Return enmOperation
		End Get
		Set(value As OperationEnum)
			enmOperation = value
		End Set
	End Property

	''' <summary>
	''' Return Object from Web Services
	''' </summary>
	Public Property WSReturnObject() As Object
		Get
			Return objWSReturnObject
		End Get
		Set(value As Object)
			objWSReturnObject = value
		End Set
	End Property

	''' <summary>
	''' Not passed to the constructor, so it reads NotDeleted (0) until set.
	''' </summary>
	Public Property DeleteFlag() As DeletedEnum
		Get
			Return enmDeleteFlag
		End Get
		Set(value As DeletedEnum)
			enmDeleteFlag = value
		End Set
	End Property
	Public Property InputFormID() As Integer
		Get
			Return intInputFormID
		End Get
		Set(value As Integer)
			intInputFormID = value
		End Set
	End Property

	Public Property WPReference() As String
		Get
			Return strWPReference
		End Get
		Set(value As String)
			strWPReference = value
		End Set
	End Property

	Public Property AssignTo() As String
		Get
			Return strAssignTo
		End Get
		Set(value As String)
			strAssignTo = value
		End Set
	End Property

	Public Property DelegateTo() As String
		Get
			Return strDelegateTo
		End Get
		Set(value As String)
			strDelegateTo = value
		End Set
	End Property

	''' <summary>
	''' Cell Address of the Note
	''' </summary>
	Public Property CellAddress As String
		Get
			Return strCellAddress
		End Get
		Set(value As String)
			strCellAddress = value
		End Set
	End Property
	Public Property ExcelRefName As String
		Get
			Return strExcelRefName
		End Get
		Set(value As String)
			strExcelRefName = value
		End Set
	End Property
	Public Property WordRefName As String
		Get
			Return strWordRefName
		End Get
		Set(value As String)
			strWordRefName = value
		End Set
	End Property
#End Region

#End Region

#Region "Constructors"
	''' <summary>
	''' Copies each argument into its matching field, with two extra steps. A note type of "Missing"
	''' is normalized. The shared MaxNoteID is then advanced past this note's ID. The Catch
	''' rethrows, so callers see any failure as if there were no Try.
	''' </summary>
	Public Sub New(intID As Integer, strText As String, intPageID As Integer, _
	   intDisplaySequence As Integer, intPositionX As Integer, intPositionY As Integer, _
	   strNoteType As String, intNoteUserType As Integer, strPriorYearAmount As String, intCreatedByID As Integer, _
	   strCreatedBy As String, strCreatedOn As String, strCleared As String, strClearedBy As String, strClearedOn As String, strSCUserName As String, _
	   intQuickNoteID As Integer, enmOperation As OperationEnum, _
	   intInputFormID As Integer, strWPReference As String, strAssignTo As String, _
	   strDelegateTo As String, Optional objWSReturnObject As Object = Nothing)

		Try
			Me.intID = intID
			Me.strText = strText
			Me.intPageID = intPageID
			Me.intDisplaySequence = intDisplaySequence
			Me.intPositionX = intPositionX
			Me.intPositionY = intPositionY
			' Only a note type equal to "Missing" is rewritten. Other values, including "Missing
			' Item" itself, are stored unchanged.
			If (strNoteType = "Missing") Then
				strNoteType = "Missing Item"
			End If
			Me.strNoteType = strNoteType
			Me.intNoteUserType = intNoteUserType
			Me.strPriorYearAmount = strPriorYearAmount
			Me.intCreatedByID = intCreatedByID
			Me.strCreatedBy = strCreatedBy
			Me.strCreatedOn = strCreatedOn
			Me.strCleared = strCleared
			Me.strClearedBy = strClearedBy
			Me.strClearedOn = strClearedOn
			Me.strSCUserName = strSCUserName
			Me.intQuickNoteID = intQuickNoteID
			Me.enmOperation = enmOperation
			Me.intInputFormID = intInputFormID
			Me.objWSReturnObject = objWSReturnObject
			Me.strWPReference = strWPReference
			Me.strAssignTo = strAssignTo
			Me.strDelegateTo = strDelegateTo
			' Uses <= so that an ID equal to the counter also moves it. With MaxNoteID at 4, a
			' note with ID 4 sets it to 5, one with ID 2 leaves it at 4, and one with ID 9 sets it
			' to 10.
			If MaxNoteID <= intID Then
				MaxNoteID = intID + 1
			End If
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
#End Region

#Region "Functions/Subs"
	''' <summary>
	''' Orders notes by NoteType, then by ID when the types match, and returns True when Note1
	''' belongs after Note2. For example, types "B" and "A" give True whatever the IDs, and two "A"
	''' notes with IDs 5 and 3 also give True. IIf evaluates both branches, so both arguments must
	''' be Note objects even when the types differ, or the cast throws InvalidCastException.
	''' </summary>
	Public Shared Function CompareNoteType(Note1 As Object, Note2 As Object) As Boolean
		Return IIf(CType(Note1, Note).NoteType = CType(Note2, Note).NoteType, CType(Note1, Note).ID > CType(Note2, Note).ID, CType(Note1, Note).NoteType > CType(Note2, Note).NoteType)

	End Function

	''' <summary>
	''' Despite its name, this compares IDs, not creation text, and returns True when Note1 has the
	''' larger ID. The Object parameters are late-bound, so any objects with an ID member can be
	''' compared.
	''' </summary>
	Public Shared Function CompareCreatedOn(Note1 As Object, Note2 As Object) As Boolean
		Return Note1.ID > Note2.ID
	End Function

	''' <summary>
	''' The reverse of CompareCreatedOn: it returns True when Note1 has the smaller ID, for
	''' descending order. It uses the same late-bound ID access.
	''' </summary>
	Public Shared Function CompareCreatedOnDesc(Note1 As Object, Note2 As Object) As Boolean
		Return Note1.ID < Note2.ID
	End Function

	''' <summary>
	''' Works like CompareNoteType but keys on CreatedBy: it compares creator text first and falls
	''' back to the larger ID on a tie. Because IIf evaluates both branches, both arguments must
	''' again be Note objects.
	''' </summary>
	Public Shared Function CompareCreator(Note1 As Object, Note2 As Object) As Boolean
		Return IIf(CType(Note1, Note).CreatedBy = CType(Note2, Note).CreatedBy, CType(Note1, Note).ID > CType(Note2, Note).ID, CType(Note1, Note).CreatedBy > CType(Note2, Note).CreatedBy)
	End Function

#End Region

End Class
''' <summary>
''' Holds the settings and status of one engagement, plus a public array of its notes, as
''' independently settable properties with no validation or cross-field rules.
''' </summary>
<Serializable()> _
Public Class EngagementInfo

#Region "Declarations"

#Region "Enumerators"
	''' <summary>
	''' The numbering starts at 1, so an unset field holds 0, which matches no member. The same
	''' applies to ProcessingType, ReturnType, ProcessedBy and LevelOfSatisfaction.
	''' </summary>
	Public Enum TaxSoftwareEnum
		GoSystem = 1
		Lacerte = 2
		ProSystem = 3
		UltraTax = 4
		ProSeries = 5
		GlobalFx = 6
	End Enum
	Public Enum ProcessingTypeEnum
		Standard = 1
		Expediate = 2
	End Enum
	Public Enum ReturnTypeEnum
		Type1040 = 1
		Type1040Binder = 2
		Type1041 = 3
		Type1041Binder = 4
	End Enum
	''' <summary>
	''' The values are not contiguous, so converting a stored integer only yields a named member for
	''' exactly 3, 6 or 9.
	''' </summary>
	Public Enum ServiceCenterEnum
		NewPort = 3
		Mumbai = 6
		Ahmedabad = 9
	End Enum
	''' <summary>
	''' This numbering has gaps, so integer conversions must use these exact values. The existing
	''' note on CustomerStatusEnum explains why the two status enums cannot be cast into each other.
	''' </summary>
	Public Enum SylaNexStatusEnum
		AwaitingSubmission = 1
		InPreparation = 6
		InReview = 8
		ReadyForReview = 14
		Complete = 15
	End Enum
	''' <summary>
	''' These values differ from SylaNexStatusEnum even where the names match. For example,
	''' ReadyForReview is 3 here and 14 there, so converting between the two enums needs a mapping
	''' rather than a cast.
	''' </summary>
	Public Enum CustomerStatusEnum
		AwaitingSubmission = 1
		InPreparation = 2
		ReadyForReview = 3
		Complete = 4
	End Enum
	''' <summary>
	''' Unlock is 0, so an engagement reads as unlocked until LockStatus is set.
	''' </summary>
	Public Enum LockUnlockEnum
		Unlock = 0
		Lock = 1
	End Enum
	Public Enum ProcessedByEnum
		SylaNex = 1
		SylaNexAssigned = 2
		Inhouse = 3
	End Enum
	''' <summary>
	''' None is 1, not 0, so an unset satisfaction level is 0 rather than None.
	''' </summary>
	Public Enum LevelOfSatisfactionEnum
		None = 1
		Unsatisfactory = 2
		Satisfactory = 3
		Good = 4
		VeryGood = 5
	End Enum

#End Region

#Region "Class Variables"
	Private intID As Integer
	Private enmTaxSoftware As TaxSoftwareEnum
	Private intDomainID As Integer
	Private strDomain As String
	Private strClientNumber As String
	Private strClientName As String
	Private intTaxYear As Integer
	Private enmProcessingType As ProcessingTypeEnum
	Private enmReturnType As ReturnTypeEnum
	Private enmServiceCenter As ServiceCenterEnum
	Private enmSylaNexStatus As SylaNexStatusEnum
	Private enmCustomerStatus As CustomerStatusEnum
	Private enmLockStatus As LockUnlockEnum
	Private enmProcessedBy As ProcessedByEnum
	Private intDomainType As Integer
	Private strUserComments As String
	Private enmLevelOfSatisfaction As LevelOfSatisfactionEnum
	Private intUserID As Integer
	Private dtServerTime As DateTime
	Private intClientReviewerID As Integer
	Private intClientPreparerID As Integer
	Private strFromServiceCenter As String
	Private intMaxReferenceID As Integer
	Private intMaxGroupInstance As Integer
	Private strGuid As String
	''' <summary>
	''' These print, upload and ordering options are Integers, not Booleans. The class attaches no
	''' meaning to particular values and stores whatever it is given.
	''' </summary>
	Private intPrintCoverPage As Integer
	Private intPrintLeadSheet As Integer
	Private intPrintSourceDoc As Integer
	Private intPrintNotes As Integer
	Private intPrintRSSSheet As Integer
	Private intUploadExcel As Integer
	Private intDWPPageReorder As Integer
	Private intIsLeadSheetFirst As Integer
	Private strSDStatus As String
	Private strAction As String
	Private strPreparerName As String
	''' <summary>
	''' These permission flags default to False until assigned.
	''' </summary>
	Private blnCanClearNotes As Boolean
	Private blnCanDeleteNotes As Boolean
	Private blnCanEditNotes As Boolean
	Private blnCanLockEngagement As Boolean
	Private strInSPVerification As String
	Private blnIs1040ScanReturn As Boolean
	Private blnIsOffshore As Boolean
	''' <summary>
	''' A public field that nothing in this class initializes, so it is Nothing until a caller
	''' assigns an array.
	''' </summary>
	Public arrNote As Note()
#End Region

#Region "Properties"
	Public Property ID() As Integer
		Get
			Return intID
		End Get
		Set(value As Integer)
			intID = value
		End Set
	End Property
	Public Property TaxSoftware() As TaxSoftwareEnum
		Get
			Return enmTaxSoftware
		End Get
		Set(value As TaxSoftwareEnum)
			enmTaxSoftware = value
		End Set
	End Property
	Public Property DomainID() As Integer
		Get
			Return intDomainID
		End Get
		Set(value As Integer)
			intDomainID = value
		End Set
	End Property
	Public Property Domain() As String
		Get
			Return strDomain
		End Get
		Set(value As String)
			strDomain = value
		End Set
	End Property
	Public Property ClientNumber() As String
		Get
			Return strClientNumber
		End Get
		Set(value As String)
			strClientNumber = value
		End Set
	End Property
	Public Property ClientName() As String
		Get
			Return strClientName
		End Get
		Set(value As String)
			strClientName = value
		End Set
	End Property
	Public Property TaxYear() As Integer
		Get
			Return intTaxYear
		End Get
		Set(value As Integer)
			intTaxYear = value
		End Set
	End Property
	Public Property ProcessingType() As ProcessingTypeEnum
		Get
			Return enmProcessingType
		End Get
		Set(value As ProcessingTypeEnum)
			enmProcessingType = value
		End Set
	End Property
	Public Property ReturnType() As ReturnTypeEnum
		Get
			Return enmReturnType
		End Get
		Set(value As ReturnTypeEnum)
			enmReturnType = value
		End Set
	End Property
	Public Property ServiceCenter() As ServiceCenterEnum
		Get
			Return enmServiceCenter
		End Get
		Set(value As ServiceCenterEnum)
			enmServiceCenter = value
		End Set
	End Property
	Public Property SylaNexStatus() As SylaNexStatusEnum
		Get
			Return enmSylaNexStatus
		End Get
		Set(value As SylaNexStatusEnum)
			enmSylaNexStatus = value
		End Set
	End Property
	Public Property LockStatus() As LockUnlockEnum
		Get
			Return enmLockStatus
		End Get
		Set(value As LockUnlockEnum)
			enmLockStatus = value
		End Set
	End Property
	Public Property ProcessedBy() As ProcessedByEnum
		Get
			Return enmProcessedBy
		End Get
		Set(value As ProcessedByEnum)
			enmProcessedBy = value
		End Set
	End Property
	Public Property DomainType() As Integer
		Get
			Return intDomainType
		End Get
		Set(value As Integer)
			intDomainType = value
		End Set
	End Property
	Public Property UserComments() As String
		Get
			Return strUserComments
		End Get
		Set(value As String)
			strUserComments = value
		End Set
	End Property
	Public Property LevelOfSatisfaction() As LevelOfSatisfactionEnum
		Get
			Return enmLevelOfSatisfaction
		End Get
		Set(value As LevelOfSatisfactionEnum)
			enmLevelOfSatisfaction = value
		End Set
	End Property
	Public Property UserID() As Integer
		Get
			Return intUserID
		End Get
		Set(value As Integer)
			intUserID = value
		End Set
	End Property
	''' <summary>
	''' Defaults to DateTime.MinValue until a value is assigned.
	''' </summary>
	Public Property ServerDateTime() As DateTime
		Get
			Return dtServerTime
		End Get
		Set(value As DateTime)
			dtServerTime = value
		End Set
	End Property
	Public Property ClientReviewerID() As Integer
		Get
			Return intClientReviewerID
		End Get
		Set(value As Integer)
			intClientReviewerID = value
		End Set
	End Property
	Public Property ClientPreparerID() As Integer
		Get
			Return intClientPreparerID
		End Get
		Set(value As Integer)
			intClientPreparerID = value
		End Set
	End Property
	Public Property FromServiceCenter() As String
		Get
			Return strFromServiceCenter
		End Get
		Set(value As String)
			strFromServiceCenter = value
		End Set
	End Property
	Public Property MaxReferenceID() As Integer
		Get
			Return intMaxReferenceID
		End Get
		Set(value As Integer)
			intMaxReferenceID = value
		End Set
	End Property
	Public Property MaxGroupInstance() As Integer
		Get
			Return intMaxGroupInstance
		End Get
		Set(value As Integer)
			intMaxGroupInstance = value
		End Set
	End Property
	Public Property PrintCoverPage() As Integer
		Get
			Return intPrintCoverPage
		End Get
		Set(value As Integer)
			intPrintCoverPage = value
		End Set
	End Property
	Public Property PrintLeadSheet() As Integer
		Get
			Return intPrintLeadSheet
		End Get
		Set(value As Integer)
			intPrintLeadSheet = value
		End Set
	End Property
	Public Property PrintSourceDoc() As Integer
		Get
			Return intPrintSourceDoc
		End Get
		Set(value As Integer)
			intPrintSourceDoc = value
		End Set
	End Property
	Public Property PrintNotes() As Integer
		Get
			Return intPrintNotes
		End Get
		Set(value As Integer)
			intPrintNotes = value
		End Set
	End Property
	Public Property PrintRSSSheet() As Integer
		Get
			Return intPrintRSSSheet
		End Get
		Set(value As Integer)
			intPrintRSSSheet = value
		End Set
	End Property
	Public Property UploadExcel() As Integer
		Get
			Return intUploadExcel
		End Get
		Set(value As Integer)
			intUploadExcel = value
		End Set
	End Property
	Public Property DWPPageReorder() As Integer
		Get
			Return intDWPPageReorder
		End Get
		Set(value As Integer)
			intDWPPageReorder = value
		End Set
	End Property
	Public Property IsLeadSheetFirst() As Integer
		Get
			Return intIsLeadSheetFirst
		End Get
		Set(value As Integer)
			intIsLeadSheetFirst = value
		End Set
	End Property
	Public Property GUID() As String
		Get
			Return strGuid
		End Get
		Set(value As String)
			strGuid = value
		End Set
	End Property
	Public Property SourceDocumentStatus() As String
		Get
			Return strSDStatus
		End Get
		Set(value As String)
			strSDStatus = value
		End Set
	End Property
	Public Property Action() As String
		Get
			Return strAction
		End Get
		Set(value As String)
			strAction = value
		End Set
	End Property
	Public Property PreparerName() As String
		Get
			Return strPreparerName
		End Get
		Set(value As String)
			strPreparerName = value
		End Set
	End Property
	Public Property CanClearNotes() As Boolean
		Get
			Return blnCanClearNotes
		End Get
		Set(value As Boolean)
			blnCanClearNotes = value
		End Set
	End Property
	Public Property CanDeleteNotes() As Boolean
		Get
			Return blnCanDeleteNotes
		End Get
		Set(value As Boolean)
			blnCanDeleteNotes = value
		End Set
	End Property
	Public Property CanEditNotes() As Boolean
		Get
			Return blnCanEditNotes
		End Get
		Set(value As Boolean)
			blnCanEditNotes = value
		End Set
	End Property
	Public Property CanLockEngagement() As Boolean
		Get
			Return blnCanLockEngagement
		End Get
		Set(value As Boolean)
			blnCanLockEngagement = value
		End Set
	End Property
	Public Property InSPVerification() As String
		Get
			Return strInSPVerification
		End Get
		Set(value As String)
			strInSPVerification = value
		End Set
	End Property
	Public Property Is1040ScanReturn() As Boolean
		Get
			Return blnIs1040ScanReturn
		End Get
		Set(value As Boolean)
			blnIs1040ScanReturn = value
		End Set
	End Property
	Public Property IsOffshore() As Boolean
		Get
			Return blnIsOffshore
		End Get
		Set(value As Boolean)
			blnIsOffshore = value
		End Set
	End Property
#End Region

#End Region

End Class
''' <summary>
''' Describes a fax form definition and the field definitions it owns. All values are fixed at
''' construction; only the field array grows, through AddFaxFormField.
''' </summary>
<Serializable()> _
Public Class FaxFormFDT
#Region "Functions/Subs"
	''' <summary>
	''' Returns True when the first form's DisplayOrder is greater, which fits the same "comes
	''' after" convention as the Note comparers. Both arguments must be FaxFormFDT objects, or the
	''' cast throws.
	''' </summary>
	Shared Function CompareSequence(FaxFormFDT1 As Object, FaxFormFDT2 As Object) As Boolean
		Return CType(FaxFormFDT1, FaxFormFDT).DisplayOrder > CType(FaxFormFDT2, FaxFormFDT).DisplayOrder
	End Function
#End Region

#Region "Declarations"

#Region "Enumerators"
	''' <summary>
	''' FaxForm declares a separate enum with the same names and values, so converting between them
	''' needs an explicit cast through the integer value.
	''' </summary>
	Enum FaxFormTypeEnum
		SourceDocument = 1
		Organizer = 2
	End Enum

#End Region

#Region "Class Variable"
	Private intID As Integer
	Private strName As String
	Private enmType As FaxFormTypeEnum
	Private strInstance As String
	Private intDisplayOrder As Integer
	Private strTemplate As String
	Private strDWPCode As String

	''' <summary>
	''' Index 0 is a placeholder left as Nothing by the constructor. Real field definitions start at
	''' index 1.
	''' </summary>
	Public arrFaxFormFieldFDT() As FaxFormFieldFDT

#End Region

#Region "Properties"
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
	Public ReadOnly Property Type() As FaxFormTypeEnum
		Get
			Return enmType
		End Get
	End Property
	Public ReadOnly Property Instance() As String
		Get
			Return strInstance
		End Get
	End Property
	Public ReadOnly Property DisplayOrder() As Integer
		Get
			Return intDisplayOrder
		End Get
	End Property
	Public ReadOnly Property Template() As String
		Get
			Return strTemplate
		End Get
	End Property
	Public ReadOnly Property DWPCode() As String
		Get
			Return strDWPCode
		End Get
	End Property

#End Region

#End Region

#Region "Constructors"

	''' <summary>
	''' The display order arrives as a String despite the parameter's prefix and is converted with
	''' CInt. For example, "12" becomes 12, "2.5" rounds to even and becomes 2, and non-numeric text
	''' throws InvalidCastException.
	''' </summary>
	Public Sub New(intID As Integer, strName As String, enmType As FaxFormTypeEnum, _
	   strInstance As String, intDisplayOrder As String, strTemplate As String, _
	   strDWPCode As String)
		Try
			Me.intID = intID
			Me.strName = strName
			Me.enmType = enmType
			Me.strInstance = strInstance
			Me.intDisplayOrder = CInt(intDisplayOrder)
			Me.strTemplate = strTemplate
			Me.strDWPCode = strDWPCode
			' Creates a one-slot array holding Nothing. This gives UBound a starting value of 0
			' for AddFaxFormField and reserves index 0 as the placeholder.
			ReDim arrFaxFormFieldFDT(0)
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

#End Region

	''' <summary>
	''' Appends by growing the array one slot, copying the existing entries, and storing the new
	''' field in the last slot. After construction, the first add lands at index 1 and the second at
	''' index 2. There is no duplicate check, and a Nothing argument is stored as is.
	''' </summary>
	Public Sub AddFaxFormField(oFaxFormFieldFDT As FaxFormFieldFDT)
		Try
			Dim intOldSize As Integer
			intOldSize = UBound(Me.arrFaxFormFieldFDT) + 1
			ReDim Preserve Me.arrFaxFormFieldFDT(intOldSize)
			Me.arrFaxFormFieldFDT(intOldSize) = oFaxFormFieldFDT
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' Searches linearly from index 1, skipping the placeholder, and returns the first slot whose
	''' ID matches. If nothing matches, the function ends without a Return and yields 0, the
	''' placeholder index, which callers can treat as "not found". An entry left as Nothing past
	''' index 0 would throw when its ID is read, and that exception is rethrown.
	''' </summary>
	Public Function GetFaxFieldIndex(intID As Integer) As Integer
		Dim i As Integer
		Try
			For i = 1 To UBound(Me.arrFaxFormFieldFDT)
				If Me.arrFaxFormFieldFDT(i).ID = intID Then
					Return i
				End If
			Next i
		Catch ex As Exception
			Throw ex
		End Try
	End Function


End Class
''' <summary>
''' Holds one field definition of a fax form. Every value is set once by the constructor, and only
''' some are exposed through read-only properties.
''' </summary>
<Serializable()> _
Public Class FaxFormFieldFDT

#Region "Declarations"

#Region "Enumerators"
	''' <summary>
	''' The values match FaxFormField.DataTypeEnum one for one, so converting through the integer
	''' value keeps the same member.
	''' </summary>
	Enum DataTypeEnum
		Amount = 1
		Percent = 2
		AorP = 3
		Description = 4
		DropDown = 5
		DateType = 6
		SSN = 7
		EIN = 8
		MonthYear = 9
	End Enum

#End Region

#Region "Class Variable"
	Private intID As Integer
	Private intFaxFormFDTID As Integer
	Private strDWPCode As String
	Private strName As String
	Private intDisplayOrder As Integer
	Private strInstance As String
	Private enmDataType As DataTypeEnum
	Private strIdentifier As String
	Private strMapping1 As String
	Private strMapping2 As String
	Private strMapping3 As String
	Private strMapping4 As String
	Private strMapping5 As String
	Private strFormula1 As String
	Private strFormula2 As String
	Private strFormula3 As String
	Private strFormula4 As String
	Private strFormula5 As String


#End Region

#Region "Properties"
	Public ReadOnly Property ID() As Integer
		Get
			Return intID
		End Get
	End Property
	Public ReadOnly Property FaxFormFDTID() As Integer
		Get
			Return intFaxFormFDTID
		End Get
	End Property
	Public ReadOnly Property DWPCode() As String
		Get
			Return strDWPCode
		End Get
	End Property
	Public ReadOnly Property Name() As String
		Get
			Return strName
		End Get
	End Property
	Public ReadOnly Property DisplayOrder() As Integer
		Get
			Return intDisplayOrder
		End Get
	End Property
	Public ReadOnly Property Instance() As String
		Get
			Return strInstance
		End Get
	End Property
	Public ReadOnly Property DataType() As DataTypeEnum
		Get
			Return enmDataType
		End Get
	End Property
	Public ReadOnly Property Identifier() As String
		Get
			Return strIdentifier
		End Get
	End Property
#End Region

#End Region

#Region "Constructors"

	''' <summary>
	''' Copies each argument into its field with no conversion or checks, unlike the FaxFormFDT
	''' constructor.
	''' </summary>
	Public Sub New(intID As Integer, intFaxFormFDTID As Integer, _
	strDWPCode As String, strName As String, intDisplayOrder As Integer, _
	strInstance As String, enmDataType As DataTypeEnum, strIdentifier As String, _
	strMapping1 As String, strMapping2 As String, _
	strMapping3 As String, strMapping4 As String, strMapping5 As String, _
	strFormula1 As String, strFormula2 As String, _
	strFormula3 As String, strFormula4 As String, _
	strFormula5 As String)
		Me.intID = intID
		Me.intFaxFormFDTID = intFaxFormFDTID
		Me.strDWPCode = strDWPCode
		Me.strName = strName
		Me.intDisplayOrder = intDisplayOrder
		Me.strInstance = strInstance
		Me.enmDataType = enmDataType
		Me.strIdentifier = strIdentifier
		Me.strMapping1 = strMapping1
		Me.strMapping2 = strMapping2
		Me.strMapping3 = strMapping3
		Me.strMapping4 = strMapping4
		Me.strMapping5 = strMapping5
		Me.strFormula1 = strFormula1
		Me.strFormula2 = strFormula2
		Me.strFormula3 = strFormula3
		Me.strFormula4 = strFormula4
		Me.strFormula5 = strFormula5
	End Sub

#End Region

End Class
''' <summary>
''' One filled-in fax form, linked to its definition through FaxFormFDTID. It owns its field values
''' in an array with a placeholder slot, and it carries Operation and DeleteFlag state plus an
''' optional web service return object.
''' </summary>
<Serializable()> _
Public Class FaxForm

#Region "Enumerators"
	''' <summary>
	''' These values match FaxFormFDT.FaxFormTypeEnum, but the enum is a separate type, so
	''' converting from the definition's type needs a cast through the integer value.
	''' </summary>
	Public Enum FaxFormTypeEnum
		SourceDocument = 1
		Organizer = 2
	End Enum
	Public Enum DeletedEnum
		NotDeleted = 0
		SuccessfullyDeleted = 1
	End Enum
	Public Enum OperationEnum
		Unaffected = 1
		Inserted = 2
		Modified = 3
		Deleted = 4
	End Enum


#End Region

#Region "Declarations"

#Region "Class Variable"
	Private intID As Integer
	Private intFaxFormFDTID As Integer
	Private strName As String
	Private enmType As FaxFormTypeEnum
	Private strInstance As String
	Private strDWPCode As String
	Private enmOperation As OperationEnum
	Private objWSReturnObject As Object
	Private enmDeleteFlag As DeletedEnum
	Public arrFaxFormField() As FaxFormField

#End Region

#Region "Properties"
	Public ReadOnly Property ID() As Integer
		Get
			Return intID
		End Get
	End Property
	Public ReadOnly Property FaxFormFDTID() As Integer
		Get
			Return intFaxFormFDTID
		End Get
	End Property
	Public ReadOnly Property Name() As String
		Get
			Return strName
		End Get
	End Property
	Public ReadOnly Property Type() As FaxFormTypeEnum
		Get
			Return enmType
		End Get
	End Property
	Public ReadOnly Property Instance() As String
		Get
			Return strInstance
		End Get
	End Property
	Public ReadOnly Property DWPCode() As String
		Get
			Return strDWPCode
		End Get
	End Property
    ''' <summary>
    ''' Deleted or Inserted or Modified or Unaffected
    ''' </summary>
	Public Property Operation() As OperationEnum
		Get
			Return enmOperation
		End Get
		Set(value As OperationEnum)
			enmOperation = value
		End Set
	End Property
	Public Property WSReturnObject() As Object
		Get
			Return objWSReturnObject
		End Get
		Set(value As Object)
			objWSReturnObject = value
		End Set
	End Property
	Public Property DeleteFlag() As DeletedEnum
		Get
			Return enmDeleteFlag
		End Get
		Set(value As DeletedEnum)
			enmDeleteFlag = value
		End Set
	End Property
#End Region

#End Region

#Region "Constructors"
	''' <summary>
	''' Operation is not set here, so it stays 0, which matches no OperationEnum member, until a
	''' caller assigns it. DeleteFlag stays NotDeleted.
	''' </summary>
	Public Sub New(intID As Integer, strName As String, enmType As FaxFormTypeEnum, _
	   strInstance As String, intFaxFormFDTID As Integer, strDWPCode As String, _
	   Optional objWSReturnObject As Object = Nothing)
		Try
			Me.intID = intID
			Me.strName = strName
			Me.enmType = enmType
			Me.strInstance = strInstance
			Me.intFaxFormFDTID = intFaxFormFDTID
			Me.strDWPCode = strDWPCode
			Me.objWSReturnObject = objWSReturnObject
			' Starts the array with one placeholder slot at index 0, the same layout FaxFormFDT
			' uses, so appends begin at index 1.
			ReDim arrFaxFormField(0)
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

#End Region

#Region "Functions/Subs"
	''' <summary>
	''' Grows the array one slot per call and stores the field in the new last index. After
	''' construction, the first field lands at index 1.
	''' </summary>
	Public Sub AddFaxFormField(oFaxFormField As FaxFormField)
		Try
			Dim intOldSize As Integer
			intOldSize = UBound(Me.arrFaxFormField) + 1
			ReDim Preserve Me.arrFaxFormField(intOldSize)
			Me.arrFaxFormField(intOldSize) = oFaxFormField
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' Searches from index 1 for the first matching ID. If nothing matches, the function ends
	''' without a Return and yields 0, the placeholder slot.
	''' </summary>
	Public Function GetFaxFieldIndex(intID As Integer) As Integer
		Dim i As Integer
		Try
			For i = 1 To UBound(Me.arrFaxFormField)
				If Me.arrFaxFormField(i).ID = intID Then
					Return i
				End If
			Next i
		Catch ex As Exception
			Throw ex
		End Try
	End Function
#End Region

End Class
''' <summary>
''' One field value on a filled-in fax form, with its position, size and row, and the same Operation
''' and DeleteFlag state as FaxForm. The identity fields are read-only; the value and layout are
''' settable.
''' </summary>
<Serializable()> _
Public Class FaxFormField

#Region "Enumerators"
	Public Enum DeletedEnum
		NotDeleted = 0
		SuccessfullyDeleted = 1
	End Enum
	Public Enum OperationEnum
		Unaffected = 1
		Inserted = 2
		Modified = 3
		Deleted = 4
	End Enum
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
	End Enum


#End Region

#Region "Class Variable"
	Private intID As Integer
	Private intFaxFormID As Integer
	Private intFaxFormFieldFDTID As Integer
	Private strDWPCode As String
	Private strName As String
	Private strInstance As String
	Private enmDataType As DataTypeEnum
	Private strIdentifier As String
	Private strValue As String
	Private intPositionX As Integer
	Private intPositionY As Integer
	Private intWidth As Integer
	Private intHeight As Integer
	Private intRowNumber As Integer
	Private enmOperation As OperationEnum
	Private objWSReturnObject As Object
	Private enmDeleteFlag As DeletedEnum

#End Region

#Region "Properties"
	Public ReadOnly Property ID() As Integer
		Get
			Return intID
		End Get
	End Property
	Public ReadOnly Property FaxFormID() As Integer
		Get
			Return intFaxFormID
		End Get
	End Property
	Public ReadOnly Property FaxFormFieldFDTID() As Integer
		Get
			Return intFaxFormFieldFDTID
		End Get
	End Property
	Public ReadOnly Property DWPCode() As String
		Get
			Return strDWPCode
		End Get
	End Property
	Public ReadOnly Property Name() As String
		Get
			Return strName
		End Get
	End Property
	Public ReadOnly Property Instance() As String
		Get
			Return strInstance
		End Get
	End Property
	Public ReadOnly Property DataType() As DataTypeEnum
		Get
			Return enmDataType
		End Get
	End Property
	Public ReadOnly Property Identifier() As String
		Get
			Return strIdentifier
		End Get
	End Property
	''' <summary>
	''' Value and the layout properties below are writable, so a field's content and position can
	''' change after construction while its identity stays fixed.
	''' </summary>
	Public Property Value() As String
		Get
			Return strValue
		End Get
		Set(value As String)
			strValue = value
		End Set
	End Property
	Public Property PositionX() As Integer
		Get
			Return intPositionX
		End Get
		Set(value As Integer)
			intPositionX = value
		End Set
	End Property
	Public Property PositionY() As Integer
		Get
			Return intPositionY
		End Get
		Set(value As Integer)
			intPositionY = value
		End Set
	End Property
	Public Property Width() As Integer
		Get
			Return intWidth
		End Get
		Set(value As Integer)
			intWidth = value
		End Set
	End Property
	Public Property Height() As Integer
		Get
			Return intHeight
		End Get
		Set(value As Integer)
			intHeight = value
		End Set
	End Property
	Public Property RowNumber() As Integer
		Get
			Return intRowNumber
		End Get
		Set(value As Integer)
			intRowNumber = value
		End Set
	End Property
    ''' <summary>
    ''' Deleted or Inserted or Modified or Unaffected
    ''' </summary>
	Public Property Operation() As OperationEnum
		Get
			Return enmOperation
		End Get
		Set(value As OperationEnum)
			enmOperation = value
		End Set
	End Property
	''' <summary>
	''' Return Object from Web Services
	''' </summary>
	Public Property WSReturnObject() As Object
		Get
			Return objWSReturnObject
		End Get
		Set(value As Object)
			objWSReturnObject = value
		End Set
	End Property
	Public Property DeleteFlag() As DeletedEnum
		Get
			Return enmDeleteFlag
		End Get
		Set(value As DeletedEnum)
			enmDeleteFlag = value
		End Set
	End Property

#End Region

#Region "Constructors"
	''' <summary>
	''' Copies identity, content and layout from the arguments. Operation is left at 0, which
	''' matches no member, and DeleteFlag at NotDeleted, until a caller sets them.
	''' </summary>
	Public Sub New(intID As Integer, intFaxFormID As Integer, intFaxFormFieldFDTID As Integer, _
	   strDWPCode As String, strName As String, strInstance As String, _
	   enmDataType As DataTypeEnum, strIdentifier As String, strValue As String, _
	   intPositionX As Integer, intPositionY As Integer, intWidth As Integer, _
	   intHeight As Integer, intSheetNo As Integer, intRowNumber As Integer, _
	  Optional objWSReturnObject As Object = Nothing)
		Me.intID = intID
		Me.intFaxFormID = intFaxFormID
		Me.intFaxFormFieldFDTID = intFaxFormFieldFDTID
		Me.strDWPCode = strDWPCode
		Me.strName = strName
		Me.strInstance = strInstance
		Me.enmDataType = enmDataType
		Me.strIdentifier = strIdentifier
		Me.strValue = strValue
		Me.intPositionX = intPositionX
		Me.intPositionY = intPositionY
		Me.intWidth = intWidth
		Me.intHeight = intHeight
		Me.intRowNumber = intRowNumber
		Me.objWSReturnObject = objWSReturnObject
	End Sub
#End Region

End Class
''' <summary>
''' An immutable name, value and sequence triple, set once by the constructor and read through
''' read-only properties.
''' </summary>
<Serializable()> _
Public Class ListValues
	Private strDetailName As String
	Private strValue As String
	Private intSequence As Integer

	Public ReadOnly Property DetailName() As String
		Get
			Return strDetailName
		End Get
	End Property
	Public ReadOnly Property Value() As String
		Get
			Return strValue
		End Get
	End Property
	Public ReadOnly Property Sequence() As Integer
		Get
			Return intSequence
		End Get
	End Property

	Public Sub New(strDetailName As String, strValue As String, intSequence As Integer)
		Me.strDetailName = strDetailName
		Me.strValue = strValue
		Me.intSequence = intSequence
	End Sub
End Class
''' <summary>
''' An Exception subclass that adds no data; its two constructors pass straight to the base, letting
''' callers catch web service errors by type.
''' </summary>
<Serializable()> _
Public Class ErrWebServiceException
	Inherits Exception
	Public Sub New()
		MyBase.New()
	End Sub
	Public Sub New(strMessage As String)
		MyBase.New(strMessage)
	End Sub
End Class
