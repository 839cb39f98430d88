' Declares the completion events of a SOAP web service client that inherits
' SoapHttpClientProtocol, with one public event for each named service call listed here. Each
' event is typed by its own handler delegate, so a caller subscribes with AddHandler or a
' WithEvents field and receives the sender and event arguments when that call is reported
' complete. The names follow the .NET event-based asynchronous pattern, in which a call started
' without waiting reports its outcome through the matching Completed event rather than through a
' return value. Because the class is Partial, these declarations merge with the rest of the class
' at compile time, and only code inside the class can raise them. Option Strict Off permits late
' binding and implicit narrowing conversions throughout the file.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace development
    
    Partial Public Class SPDatabaseService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Raising an event that has no handler attached does nothing, so a caller that never
        ''' subscribes simply gets no notification. When several handlers are attached, they run in
        ''' the order they were added.
        ''' </summary>
        Public Event CompareGUIDCompleted As CompareGUIDCompletedEventHandler
        
        Public Event GetVariances2007Completed As GetVariances2007CompletedEventHandler
        
        Public Event PopulateLSDMTDataCompleted As PopulateLSDMTDataCompletedEventHandler
        
        Public Event SaveVariance2007Completed As SaveVariance2007CompletedEventHandler
        
        Public Event SaveBatchVariance2007Completed As SaveBatchVariance2007CompletedEventHandler
        
        Public Event UpdateOldVariance2007Completed As UpdateOldVariance2007CompletedEventHandler
        
        Public Event DeleteVariance2007Completed As DeleteVariance2007CompletedEventHandler
        
        Public Event ImportTRPFxCompleted As ImportTRPFxCompletedEventHandler
        
        Public Event SaveVarianceOnSubmitCompleted As SaveVarianceOnSubmitCompletedEventHandler
        
        Public Event UpdateDiffVarianceDataCompleted As UpdateDiffVarianceDataCompletedEventHandler
        
        Public Event GetWizardURLCompleted As GetWizardURLCompletedEventHandler
        
        ''' <summary>
        ''' Its delegate, declared below, passes only an AsyncCompletedEventArgs and no returned
        ''' data. A handler learns of failure through e.Error and of cancellation through
        ''' e.Cancelled, so it should check both before treating the update as done.
        ''' </summary>
        Public Event UpdateLeadSheetVersionCompleted As UpdateLeadSheetVersionCompletedEventHandler
        
        Public Event GetDiagnosticDataCompleted As GetDiagnosticDataCompletedEventHandler
        
        Public Event UpdateDiagnosticDataCompleted As UpdateDiagnosticDataCompletedEventHandler
        
        Public Event GetSPPolicyCompleted As GetSPPolicyCompletedEventHandler
        
        Public Event GetImageCompleted As GetImageCompletedEventHandler
        
        Public Event UpdateReferenceFormIDCompleted As UpdateReferenceFormIDCompletedEventHandler
        
        Public Event GetProfxDefaultOptionsCompleted As GetProfxDefaultOptionsCompletedEventHandler
        
        Public Event SaveSignOffCompleted As SaveSignOffCompletedEventHandler
        
        Public Event PopulateSignOffHistoryCompleted As PopulateSignOffHistoryCompletedEventHandler
        
        Public Event RenameSheetNameInPagesCompleted As RenameSheetNameInPagesCompletedEventHandler
        
        Public Event LaunchAppByNewMethodCompleted As LaunchAppByNewMethodCompletedEventHandler
        
        Public Event SPDomainDefaultInputOptionCompleted As SPDomainDefaultInputOptionCompletedEventHandler
        
        ''' <summary>
        ''' Subscribers bind to the exact event name through Handles clauses or AddHandler, so
        ''' renaming this or any neighbouring event breaks every one of them.
        ''' </summary>
        Public Event SPDefaultInputOptionCompleted As SPDefaultInputOptionCompletedEventHandler
        
        Public Event UpdateReSubmitDataCompleted As UpdateReSubmitDataCompletedEventHandler
        
        Public Event GetProcessorDetailsCompleted As GetProcessorDetailsCompletedEventHandler
        
        Public Event Is1040NRCompleted As Is1040NRCompletedEventHandler
        
        Public Event PopulateEngagementIndexDataSetCompleted As PopulateEngagementIndexDataSetCompletedEventHandler
        
        Public Event PopulatePreDefinedIndexDescriptionCompleted As PopulatePreDefinedIndexDescriptionCompletedEventHandler
        
        Public Event EditTreeNodeCompleted As EditTreeNodeCompletedEventHandler
        
        Public Event DeleteTreeNodeCompleted As DeleteTreeNodeCompletedEventHandler
        
        Public Event AddTreeNodeCompleted As AddTreeNodeCompletedEventHandler
        
        Public Event AddNewPredefineWorkPaperCompleted As AddNewPredefineWorkPaperCompletedEventHandler
        
        Public Event EditPredefineWorkPaperCompleted As EditPredefineWorkPaperCompletedEventHandler
        
        Public Event GetPrintOptionsCompleted As GetPrintOptionsCompletedEventHandler
        
        Public Event SavePrintOptionsCompleted As SavePrintOptionsCompletedEventHandler
        
        Public Event GetCategoryCompleted As GetCategoryCompletedEventHandler
        
        Public Event GetAllDataMasterCompleted As GetAllDataMasterCompletedEventHandler
        
        Public Event GetFunc_By_CategoryCompleted As GetFunc_By_CategoryCompletedEventHandler
        
        Public Event GetFunc_By_NameCompleted As GetFunc_By_NameCompletedEventHandler
        
        Public Event GetFunc_By_FuncIDCompleted As GetFunc_By_FuncIDCompletedEventHandler
        
        Public Event saveMostRecentlyCompleted As saveMostRecentlyCompletedEventHandler
        
        Public Event GetParameter_By_FuncIDCompleted As GetParameter_By_FuncIDCompletedEventHandler
        
        Public Event GetParameter_By_ParameterIDCompleted As GetParameter_By_ParameterIDCompletedEventHandler
        
        Public Event GetFuncMater_NameCompleted As GetFuncMater_NameCompletedEventHandler
        
        Public Event PopulateEngDataForProCompleted As PopulateEngDataForProCompletedEventHandler
        
        Public Event SaveEngagementCompleted As SaveEngagementCompletedEventHandler
        
        Public Event CheckAuthenticationCompleted As CheckAuthenticationCompletedEventHandler
        
        Public Event IsPortingdoneCompleted As IsPortingdoneCompletedEventHandler
        
        ''' <summary>
        ''' As with every event here, a handler that is added and never removed keeps its subscriber
        ''' reachable for as long as this proxy instance lives. Detach it with RemoveHandler when
        ''' the subscriber is discarded.
        ''' </summary>
        Public Event GetNewLSCompleted As GetNewLSCompletedEventHandler
        
    End Class
    

    ''' <summary>
    ''' Callback signature used when UpdateLeadSheetVersion finishes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub UpdateLeadSheetVersionCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
End Namespace
