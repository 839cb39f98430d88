' Declares the completion events of a SOAP HTTP client class, one event per named operation, each
' typed by its own handler delegate. Because the class inherits SoapHttpClientProtocol, an
' instance carries the URL, credentials and timeout settings that the base class provides for SOAP
' requests. Partial lets these declarations join any other Partial declaration of the same class
' into one type at compile time. Callers subscribe with AddHandler, or with a WithEvents field and
' Handles clauses. Only code inside this class can raise the events, using RaiseEvent.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace development
    
    Partial Public Class SPDatabaseService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Raising an event that has no subscribers does nothing in Visual Basic and needs no
        ''' Nothing check. A caller that depends on a result must therefore add its handler before
        ''' whatever raises the event can run, or the notification is lost.
        ''' </summary>
        Public Event GetUltraClientCompleted As GetUltraClientCompletedEventHandler
        
        Public Event IsDRABEVODomainCompleted As IsDRABEVODomainCompletedEventHandler
        
        Public Event GetUltraZpxValueCompleted As GetUltraZpxValueCompletedEventHandler
        
        Public Event CheckLockedByCompleted As CheckLockedByCompletedEventHandler
        
        Public Event SaveLockedByCompleted As SaveLockedByCompletedEventHandler
        
        Public Event IsEncryptEngagementCompleted As IsEncryptEngagementCompletedEventHandler
        
        ''' <summary>
        ''' A handler added twice to the same event is invoked twice per raise, and handlers run in
        ''' the order they were added. The same holds for every event declared here.
        ''' </summary>
        Public Event SaveRatingCompleted As SaveRatingCompletedEventHandler
        
        Public Event GetRatingDataCompleted As GetRatingDataCompletedEventHandler
        
        Public Event SaveRatingDataCompleted As SaveRatingDataCompletedEventHandler
        
        Public Event GetRatingItemisedDataAtLoadCompleted As GetRatingItemisedDataAtLoadCompletedEventHandler
        
        Public Event GetRatingCategoryCompleted As GetRatingCategoryCompletedEventHandler
        
        Public Event DeleteRatingItemisedDataCompleted As DeleteRatingItemisedDataCompletedEventHandler
        
        Public Event SaveItemisedRatingDataCompleted As SaveItemisedRatingDataCompletedEventHandler
        
        Public Event GetDataAtReportLoadScreenCompleted As GetDataAtReportLoadScreenCompletedEventHandler
        
        Public Event GetRatingReportCompleted As GetRatingReportCompletedEventHandler
        
        Public Event GetStatesCompleted As GetStatesCompletedEventHandler
        
        Public Event SetStatesCompleted As SetStatesCompletedEventHandler
        
        Public Event SendForOCRCompleted As SendForOCRCompletedEventHandler
        
        ''' <summary>
        ''' Each event's delegate type fixes the handler signature. A method can be attached only if
        ''' it matches that delegate's parameters, allowing for Visual Basic's relaxed delegate
        ''' conversion, which permits a handler that omits all parameters.
        ''' </summary>
        Public Event RecallWsCompleted As RecallWsCompletedEventHandler
        
        Public Event RecallSaveCompleted As RecallSaveCompletedEventHandler
        
        Public Event WSEditNewFormSaveCompleted As WSEditNewFormSaveCompletedEventHandler
        
        Public Event WSAddNewFormSave_1Completed As WSAddNewFormSave_1CompletedEventHandler
        
        Public Event WSEditNewFormSave_1Completed As WSEditNewFormSave_1CompletedEventHandler
        
        Public Event GetTaxSoftwareFormsCompleted As GetTaxSoftwareFormsCompletedEventHandler
        
        Public Event GetDataCompleted As GetDataCompletedEventHandler
        
        Public Event GetParentAttachmentCodeCompleted As GetParentAttachmentCodeCompletedEventHandler
        
        Public Event GetEngFormNonRefFieldsCompleted As GetEngFormNonRefFieldsCompletedEventHandler
        
        ''' <summary>
        ''' If one handler throws during a raise, the exception propagates to the code that called
        ''' RaiseEvent. Handlers added after it are not invoked for that raise.
        ''' </summary>
        Public Event StartExportCompleted As StartExportCompletedEventHandler
        
        Public Event ImportTRCompleteCompleted As ImportTRCompleteCompletedEventHandler
        
        Public Event TransferAxFileCompleted As TransferAxFileCompletedEventHandler
        
        Public Event GetFileCompleted As GetFileCompletedEventHandler
        
        Public Event XmlGetFileCompleted As XmlGetFileCompletedEventHandler
        
        Public Event GetUltraAllFileCompleted As GetUltraAllFileCompletedEventHandler
        
        Public Event GetPathofExportCompleted As GetPathofExportCompletedEventHandler
        
        Public Event GetExportFilePathsCompleted As GetExportFilePathsCompletedEventHandler
        
        Public Event blnCheckValidExport_ProCompleted As blnCheckValidExport_ProCompletedEventHandler
        
        Public Event GetLacFileCompleted As GetLacFileCompletedEventHandler
        
        Public Event GetExportSkipDataCompleted As GetExportSkipDataCompletedEventHandler
        
        Public Event GetControlNumberCompleted As GetControlNumberCompletedEventHandler
        
        Public Event GetChecklistDataSetCompleted As GetChecklistDataSetCompletedEventHandler
        
        Public Event GetSPPolicyDataCompleted As GetSPPolicyDataCompletedEventHandler
        
        Public Event GetSPPolicyDetailsCompleted As GetSPPolicyDetailsCompletedEventHandler
        
        Public Event SaveCheckListDataCompleted As SaveCheckListDataCompletedEventHandler
        
        Public Event PopulateEngagementCompleted As PopulateEngagementCompletedEventHandler
        
        Public Event PopulatePagesCompleted As PopulatePagesCompletedEventHandler
        
        Public Event PopulateSPELEngagementCompleted As PopulateSPELEngagementCompletedEventHandler
        
        Public Event GetNoteTypesCompleted As GetNoteTypesCompletedEventHandler
        
        Public Event GetVendorSpaceUsersCompleted As GetVendorSpaceUsersCompletedEventHandler
        
        Public Event GetServiceCenterQuickNotesCompleted As GetServiceCenterQuickNotesCompletedEventHandler
        
        Public Event GetQuickResponsesCompleted As GetQuickResponsesCompletedEventHandler
        
        ''' <summary>
        ''' RemoveHandler needs the same method reference that was used with AddHandler. Assigning a
        ''' new instance to a WithEvents field moves its Handles subscriptions from the old instance
        ''' to the new one, and assigning Nothing detaches them.
        ''' </summary>
        Public Event GetShapesCompleted As GetShapesCompletedEventHandler
        
    End Class
    
End Namespace
