''' <summary>
''' Marked Serializable, so every field, including the public reference array, is carried when a
''' page is serialized. A new field of a type that cannot be serialized would make serialization of
''' the whole page fail.
''' </summary>
<Serializable()> Public Class RENVIVANPage
    Private intID As Integer
    Private intTemplateID As Integer
    Private strPageName As String
    Private intOrigSeq As Integer
    Private intCurSeq As Integer
    Private intWidth As Integer
    Private intHeight As Integer
    Private enmRotation As RotationEnum
    Private enmOperation As OperationEnum
    Private blnIsVisited As Boolean
    Private intClientPageDPI As Integer
    Private strFileType As String
    Private sngSkewAngle As Single
    Private enmStatus As PageStatusEnum
    Private intReviewedByCust As Integer
    Private intReviewedBySP As Integer
    Private intEngFormID As Integer
    Private blnIsSuperseded As Boolean
    Private intRDCJobID As Integer
    Private intOCRTemplateVariationID As Integer
    Private intRENVIVANReferencePageID As Integer

    ''' <summary>
    ''' These deletion flags are strings, not Booleans. The constructor never sets them, so both
    ''' stay Nothing until a caller assigns them.
    ''' </summary>
    Private strIsDeleted As String
    Private strIsPermanentlyDeleted As String

    Private enmPageType As RENVIVANPageType
    Private strVWMessage As String
    Private strVWMessageShow As String
    Private blnIsBookmarkOnly As Boolean
    ''' <summary>
    ''' Slot 0 is created empty by the constructor, and AddRENVIVANReference appends from index 1.
    ''' Readers must treat element 0 as Nothing unless a caller fills it. After two adds, UBound is
    ''' 2 and the references sit at 1 and 2.
    ''' </summary>
    Public arrRENVIVANReference() As RENVIVANReference
    ''' <summary>
    ''' The constructor sets none of these fields, so they read 0, Nothing or False until a caller
    ''' assigns them.
    ''' </summary>
    Private IntDuplicatePageId As Integer
    Private IntFaxFormType As Integer
    Private IntAutoDuplicate As Integer
    Private IntPageDuplicate As Integer
    Private IntFormTypeID As Integer
    Private StrFaxFormDwpCode As String
    Private StrFaxFormInstance As String
    Private blnIsDORBENOROrganizer As Boolean

    ''' <summary>
    ''' The ID has no setter and is fixed by the constructor. The same holds for PageName, Width,
    ''' Height, ClientPageDPI, FileType and SkewAngle.
    ''' </summary>
    Public ReadOnly Property ID() As Integer
        Get
            ' History  : Fri Apr 13 2002 - Function added
            Return intID
        End Get
    End Property

    Public Property TemplateID() As Integer
        Get
            ' Purpose  : Template ID associated with the Page
            ' Returns  : Integer
            ' History  : Tue Nov 09 2004 - Function added
            Return intTemplateID
        End Get
        Set(ByVal Value As Integer)
            ' Purpose  : Template ID associated with the Page
            ' History  : Tue Nov 09 2004 - Function added
            intTemplateID = Value
        End Set
    End Property

    Public ReadOnly Property PageName() As String
        Get
            ' Purpose  : Name of the page
            ' Returns  : String
            ' History  : Tue Nov 09 2004 - Function added
            Return strPageName
        End Get
    End Property

    Public Property PageType() As RENVIVANPageType
        Get
            ' Purpose  : Type of page
            ' Returns  : RENVIVANPageType
            ' History  : Thur March 23 2006 - Function added
            Return enmPageType
        End Get
        Set(ByVal Value As RENVIVANPageType)
            ' History  : Mon Mar 27 2006 - Function added
            enmPageType = Value
        End Set
    End Property

    ''' <summary>
    ''' The original sequence is fixed at construction, unlike CurSequence. It keeps the page's
    ''' starting position after reordering, and CompareOriginalSequence sorts on it.
    ''' </summary>
    Public ReadOnly Property OrigSequence() As Integer
        Get
            ' Purpose  : original sequence in the document set.
            ' Returns  : Integer
            ' History  : Tue Nov 09 2004 - Function added
            Return intOrigSeq
        End Get
    End Property

    ''' <summary>
    ''' Reordering changes only this value. CompareSequence orders pages by it.
    ''' </summary>
    Public Property CurSequence() As Integer
        Get
            ' Purpose  : current sequence in the document set.
            ' Returns  : Integer
            ' History  : Tue Nov 09 2004 - Function added
            Return intCurSeq
        End Get
        Set(ByVal Value As Integer)
            ' Purpose  : Sets the current sequence
            ' Inputs   : Integer
            ' History  : Tue Nov 09 2004 - Function added
            intCurSeq = Value
        End Set
    End Property

    Public ReadOnly Property Width() As Integer
        Get
            ' Purpose  : Width of the page
            ' Returns  : Integer
            ' History  : Tue Nov 09 2004 - Function added
            Return intWidth
        End Get
    End Property

    Public ReadOnly Property Height() As Integer
        Get
            ' Purpose  : Height of the page
            ' Returns  : Integer
            ' History  : Tue Nov 09 2004 - Function added
            Return intHeight
        End Get
    End Property

    ''' <summary>
    ''' The enum values equal the angle in degrees: 0, 90, 180 or 270.
    ''' </summary>
    Public Property Rotation() As RotationEnum
        Get
            ' Purpose  : Rotation done on the page
            ' Returns  : RotationEnum
            ' History  : Tue Nov 09 2004 - Function added
            Return enmRotation
        End Get
        Set(ByVal Value As RotationEnum)
            ' Purpose  : sets the rotation done on the page
            ' Inputs   : RotationEnum
            ' History  : Tue Nov 09 2004 - Function added
            enmRotation = Value
        End Set
    End Property

    ''' <summary>
    ''' The constructor starts every page at Unaffected. An Integer 0 matches no member of
    ''' OperationEnum.
    ''' </summary>
    Public Property Operation() As OperationEnum
        Get
            ' Purpose  : Operation on the page. Either Unaffected, Inserted, Modified or Deleted
            ' Returns  : OperationEnum
            ' History  : Tue Nov 09 2004 - Function added
            Return enmOperation
        End Get
        Set(ByVal Value As OperationEnum)
            ' Purpose  : sets the operation : either Unaffected, Inserted, Modified or Deleted
            ' Inputs   : OperationEnum
            ' History  : Tue Nov 09 2004 - Function added
            enmOperation = Value
        End Set
    End Property

    Public Property IsVisited() As Boolean
        Get
            ' Purpose  : Tells that the page has been visited
            ' Returns  : Boolean
            ' History  : Tue Nov 09 2004 - Function added
            Return blnIsVisited
        End Get
        Set(ByVal Value As Boolean)
            ' Purpose  : Tells that the page has been visited
            ' Inputs   : Boolean
            ' History  : Tue Nov 09 2004 - Function added
            blnIsVisited = Value
        End Set
    End Property

    Public ReadOnly Property ClientPageDPI() As Integer
        ' Purpose  : DPI for Client Page
        ' Returns  : Integer
        ' History  : Sat May 19 2007 - Function added
        Get
            Return intClientPageDPI
        End Get
    End Property

    Public ReadOnly Property FileType() As String
        Get
            ' Purpose  : File Type of the page
            ' Returns  : String
            ' History  : Tue Nov 09 2004 - Function added
            Return strFileType
        End Get
    End Property

    Public ReadOnly Property SkewAngle() As Single
        Get
            ' Purpose  : Skew Angle Read
            ' Returns  : Single
            ' History  : Thu Aug 04 2005 - Function added
            Return sngSkewAngle
        End Get
    End Property

    ''' <summary>
    ''' The constructor sets the status. Normal is 0, the value an unset field would hold.
    ''' </summary>
    Public Property Status() As PageStatusEnum
        Get
            ' Purpose  : Status of the page i.e Normal or Refferencing or Data Entry 
            ' Returns  : PageStatusEnum
            ' History  : Tue Nov 09 2004 - Function added
            Return enmStatus
        End Get
        Set(ByVal Value As PageStatusEnum)
            ' Purpose  : Status of the page i.e Normal or Refferencing or Data Entry 
            ' Inputs   : PageStatusEnum
            ' History  : Tue Nov 09 2004 - Function added
            enmStatus = Value
        End Set
    End Property

    Public Property ReviewedByCust() As Integer
        Get
            ' Purpose  : Reviewed By customer- YES-1 NO-0 NA-Null
            ' Returns  : Integer
            ' History  : Tue Nov 09 2004 - Function added
            Return intReviewedByCust
        End Get
        Set(ByVal Value As Integer)
            ' Inputs   : Integer
            ' History  : Tue Nov 09 2004 - Function added
            intReviewedByCust = Value
        End Set
    End Property

    Public Property ReviewedBySP() As Integer
        Get
            ' Purpose  : Reviewed By service Proivder- YES-1 NO-0 NA-Null
            ' Returns  : Integer
            ' History  : Tue Nov 09 2004 - Function added
            Return intReviewedBySP
        End Get
        Set(ByVal Value As Integer)
            ' Inputs   : Integer
            ' History  : Tue Nov 09 2004 - Function added
            intReviewedBySP = Value
        End Set
    End Property

    Public Property EngagementFormID() As Integer
        Get
            ' Purpose  : Form ID that is associated with the Page
            ' Returns  : Integer
            ' History  : Tue Nov 09 2004 - Function added
            Return intEngFormID
        End Get
        Set(ByVal Value As Integer)
            ' Inputs   : Integer
            ' Effects  : Sets engagement form Id that is associated with the Page
            ' History  : Tue Nov 09 2004 - Function added
            intEngFormID = Value
        End Set
    End Property

    Public Property IsSuperseded() As Boolean
        Get
            ' Purpose  : Tells whether page is superseded or not
            ' Returns  : Boolean
            ' History  : Tue Nov 09 2004 - Function added
            Return blnIsSuperseded
        End Get
        Set(ByVal Value As Boolean)
            ' Purpose  : Tells whether page is superseded or not
            ' Inputs   : Boolean
            ' History  : Tue Nov 09 2004 - Function added
            blnIsSuperseded = Value
        End Set
    End Property

    Public Property RDCJobID() As Integer
        Get
            ' History  : Tue Nov 09 2004 - Function added
            Return intRDCJobID
        End Get
        Set(ByVal Value As Integer)
            ' History  : Tue Nov 09 2004 - Function added
            intRDCJobID = Value
        End Set
    End Property

    Public Property OCRTemplateVariationID() As Integer
        Get
            Return intOCRTemplateVariationID
        End Get
        Set(ByVal Value As Integer)
            intOCRTemplateVariationID = Value
        End Set
    End Property

    ''' <summary>
    ''' The group verification set (RENVIVANReference.GVSetId) whose references this page holds;
    ''' ModifyRefValue_OnGVSetID finds the pages of a set by it.
    ''' </summary>
    Public Property RENVIVANReferencePageID() As Integer
        Get
            Return intRENVIVANReferencePageID
        End Get
        Set(ByVal Value As Integer)
            intRENVIVANReferencePageID = Value
        End Set
    End Property

    Public Property IsDeleted() As String
        ' Returns  : String
        ' History  : Tue Nov 09 2004 - Function added
        Get
            Return strIsDeleted
        End Get
        Set(ByVal Value As String)
            ' Inputs   : String
            ' History  : Tue Nov 09 2004 - Function added
            strIsDeleted = Value
        End Set
    End Property

    Public Property IsPermanentlyDeleted() As String
        ' Returns  : String
        ' History  : Tue Nov 09 2004 - Function added
        Get
            Return strIsPermanentlyDeleted
        End Get
        Set(ByVal Value As String)
            ' Inputs   : String
            ' History  : Tue Nov 09 2004 - Function added
            strIsPermanentlyDeleted = Value
        End Set
    End Property

    Public Property VWMessage() As String    ' added for Client View
        Get
            ' Returns  : String
            ' History  : Tue Nov 09 2004 - Function added
            Return strVWMessage
        End Get
        Set(ByVal Value As String)    ' added for Client View
            ' Inputs   : String
            ' History  : Tue Nov 09 2004 - Function added
            strVWMessage = Value
        End Set
    End Property

    Public Property VWMessageShow() As String    ' added for Client View
        Get
            ' Returns  : String
            ' History  : Tue Nov 09 2004 - Function added
            Return strVWMessageShow
        End Get
        Set(ByVal Value As String)    ' added for Client View
            ' Inputs   : String
            ' History  : Tue Nov 09 2004 - Function added
            strVWMessageShow = Value
        End Set
    End Property

    Public Property IsBookmarkOnly() As Boolean    ' added 11 Jan 05
        Get
            ' Purpose  : used for Markings
            ' Returns  : Boolean
            ' History  : Tue Nov 09 2004 - Function added
            Return blnIsBookmarkOnly
        End Get
        Set(ByVal Value As Boolean)
            ' Purpose  : used for Markings
            ' Inputs   : Boolean
            ' History  : Tue Nov 09 2004 - Function added
            blnIsBookmarkOnly = Value
        End Set
    End Property

    Public Property DuplicatePageID() As Integer    ' added 15 Oct 06
        Get
            ' Purpose  : duplicate page id for bulk entry
            ' Returns  : Integer 
            Return IntDuplicatePageId
        End Get
        Set(ByVal Value As Integer)
            ' Purpose  : duplicate page id for bulk entry
            ' Inputs   : Integer
            IntDuplicatePageId = Value
        End Set
    End Property

    Public Property FaxFormType() As Integer    ' added 29 Dec 06
        Get
            ' Purpose  : Fax form type
            ' Returns  : Integer
            Return IntFaxFormType
        End Get
        Set(ByVal Value As Integer)
            ' Purpose  : Fax form type
            ' Inputs   : Integer
            IntFaxFormType = Value
        End Set
    End Property

    Public Property AutoDuplicate() As Integer    ' added 17 Jan 07
        Get
            ' Purpose  : Automatic Duplicate
            ' Returns  : Integer
            Return IntAutoDuplicate
        End Get
        Set(ByVal Value As Integer)
            ' Purpose  : Automatic Duplicate
            ' Inputs   : Integer
            IntAutoDuplicate = Value
        End Set
    End Property

    Public Property PageDuplicate() As Integer    ' added 19 Mar 07
        Get
            ' Purpose  : Manual Duplicate
            ' Returns  : Integer
            Return IntPageDuplicate
        End Get
        Set(ByVal Value As Integer)
            ' Purpose  : Manual Duplicate
            ' Inputs   : Integer
            IntPageDuplicate = Value
        End Set
    End Property

    Public Property FormTypeID() As Integer    ' added 18 Sep 2007
        Get
            ' Purpose  : Form Type ID
            ' Returns  : Integer
            Return IntFormTypeID
        End Get
        Set(ByVal Value As Integer)
            ' Purpose  : Form Type ID
            ' Inputs   : Integer
            IntFormTypeID = Value
        End Set
    End Property

    Public Property FaxFormDwpCode() As String    ' added 23 Jan 2008
        Get
            Return StrFaxFormDwpCode
        End Get
        Set(ByVal Value As String)
            StrFaxFormDwpCode = Value
        End Set
    End Property

    Public Property FaxFormInstance() As String    ' added 23 Jan 2008
        Get
            Return StrFaxFormInstance
        End Get
        Set(ByVal Value As String)
            StrFaxFormInstance = Value
        End Set
    End Property

    Public Property IsDORBENOROrganizer() As Boolean
        Get
            Return blnIsDORBENOROrganizer
        End Get
        Set(ByVal Value As Boolean)
            blnIsDORBENOROrganizer = Value
        End Set
    End Property

    ''' <summary>
    ''' Parameters are stored as given, with no checks on range or Nothing. Operation starts as
    ''' Unaffected, and the reference array starts with one empty slot.
    ''' </summary>
    Public Sub New(ByVal intID As Integer, ByVal intTemplateID As Integer, ByVal strPageName As String, ByVal intOrigSeq As Integer, ByVal intCurSeq As Integer, ByVal intWidth As Integer, ByVal intHeight As Integer, _
                  ByVal enmRotation As RotationEnum, ByVal intClientPageDPI As Integer, ByVal strFileType As String, ByVal sngSkewAngle As Single, ByVal enmStatus As PageStatusEnum, ByVal intReviewedByCust As Integer, _
                   ByVal intReviewedBySP As Integer, ByVal intEngFormID As Integer, ByVal intRDCJobID As Integer)
        ' History  : Mon Apr 19 2004 - Function added
        Try
            Me.intID = intID
            Me.intTemplateID = intTemplateID
            Me.strPageName = strPageName
            Me.intOrigSeq = intOrigSeq
            Me.intCurSeq = intCurSeq
            Me.intWidth = intWidth
            Me.intHeight = intHeight
            Me.enmStatus = enmStatus
            Me.enmRotation = enmRotation
            Me.intClientPageDPI = intClientPageDPI
            Me.strFileType = strFileType
            Me.sngSkewAngle = sngSkewAngle
            Me.intReviewedByCust = intReviewedByCust
            Me.intReviewedBySP = intReviewedBySP
            Me.intEngFormID = intEngFormID
            Me.intRDCJobID = intRDCJobID

            'ADDED 25 Aug 06
            Me.enmOperation = OperationEnum.Unaffected
            Me.blnIsDORBENOROrganizer = blnIsDORBENOROrganizer
            ' A one-element array is needed because UBound in AddRENVIVANReference fails on an array
            ' that is Nothing. After this line, UBound is 0.
            ReDim arrRENVIVANReference(0) ' to initialize the variable arrRENVIVANReference
        Catch oEx As Exception
            Throw oEx
        End Try
    End Sub

    ''' <summary>
    ''' Appends one reference at the next index above UBound. A Nothing reference is stored like any
    ''' other. The array is public, so if a caller sets it to Nothing, UBound throws here.
    ''' </summary>
    Public Sub AddRENVIVANReference(ByVal oRef As RENVIVANReference)
        ' History  : Mon Apr 19 2004 - Function added
        Try
            Dim intArrayCount As Integer
            ' With UBound 0, the new index is 1 and the array grows to 2 elements.
            intArrayCount = UBound(arrRENVIVANReference) + 1
            ' ReDim Preserve copies the existing elements into a new array on every call. Adding n
            ' references one by one therefore copies about n*n/2 elements in total.
            ReDim Preserve arrRENVIVANReference(intArrayCount)
            arrRENVIVANReference(intArrayCount) = oRef
        Catch oEx As Exception
            Throw oEx
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when Page1's current sequence is strictly greater. It is not a -1/0/1
    ''' comparer. For example, 3 vs 2 gives True, and both 2 vs 2 and 2 vs 3 give False.
    ''' </summary>
    Public Shared Function CompareSequence(ByVal Page1 As Object, ByVal Page2 As Object) As Boolean
        ' History  : Mon Apr 19 2004 - Function added
        Try
            ' Both arguments must be RENVIVANPage. Any other type raises InvalidCastException, and
            ' Nothing raises NullReferenceException on the property read.
            Return CType(Page1, RENVIVANPage).CurSequence > CType(Page2, RENVIVANPage).CurSequence
        Catch oEx As Exception
            Throw oEx
        End Try
    End Function

    ''' <summary>
    ''' Works like CompareSequence but uses the fixed original sequence. Equal sequences give False.
    ''' </summary>
    Public Shared Function CompareOriginalSequence(ByVal Page1 As Object, ByVal Page2 As Object) As Boolean
        ' History  : Mon Apr 19 2004 - Function added
        Try
            Return CType(Page1, RENVIVANPage).OrigSequence > CType(Page2, RENVIVANPage).OrigSequence
        Catch oEx As Exception
            Throw oEx
        End Try
    End Function

    ''' <summary>
    ''' The stored value is the angle itself, so it can be used as degrees without a lookup.
    ''' </summary>
    Public Enum RotationEnum
        ' History  : Mon Apr 19 2004 - Function added
        NoRotation = 0
        Rotate90 = 90
        Rotate180 = 180
        Rotate270 = 270
    End Enum

    ''' <summary>
    ''' Numbering starts at 1, so a field left at the Integer default of 0 is not Unaffected. This
    ''' is why the constructor assigns Unaffected explicitly.
    ''' </summary>
    Public Enum OperationEnum
        ' History  : Mon Apr 19 2004 - Function added
        Unaffected = 1
        Inserted = 2
        Modified = 3
        Deleted = 4
    End Enum

    Public Enum PageStatusEnum
        ' History  : Mon Apr 19 2004 - Function added
        Normal = 0
        Referencing = 1
        DataEntry = 2
        ModfiedForDataEntry = 3
    End Enum

    ''' <summary>
    ''' None is 0, the default, so a page whose type is never assigned reads as None.
    ''' </summary>
    Public Enum RENVIVANPageType
        ' History  : Mon Apr 19 2004 - Function added
        None = 0
        Superseded = 1
        PriorYearDocument = 2
        DocNotInProperOrder = 3
        Illegible = 4
    End Enum
End Class
