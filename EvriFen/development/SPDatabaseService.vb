' A client-side SOAP proxy for a remote database web service. The class inherits
' SoapHttpClientProtocol, so sending requests and reading responses come from the base class, and
' the WebServiceBinding attribute names the binding it speaks. The constructor reads the endpoint
' URL from application settings and decides whether default Windows credentials apply. The
' shadowed Url and UseDefaultCredentials properties share the private
' useDefaultCredentialsSetExplicitly flag, so credentials that only the constructor switched on
' are dropped if the URL later moves off a local file-system service. Any credential setting a
' caller made is left alone. Option Strict Off permits late binding and implicit narrowing
' conversions throughout the file.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace development
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="SPDatabaseServiceSoap", [Namespace]:="http://tempuri.org/SPWebService_1._0/SPDatabaseService")>  _
    Partial Public Class SPDatabaseService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each field holds a SendOrPostCallback and is named after one service operation with
        ''' OperationCompleted appended. The first nine names pair with the nine Completed events
        ''' declared after the properties, so renaming one of those operations means renaming its
        ''' field and its event together to keep the pairing readable.
        ''' </summary>
        Private PortingErrorDetailOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' These are instance fields, so every proxy object keeps its own set of callbacks and two
        ''' proxies never share one. None is given a value at its declaration, so each starts as
        ''' Nothing when an instance is created.
        ''' </summary>
        Private GetComplexityDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetScheduleDAndTTCountOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveComplexityDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTaxSoftwarePathOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetForeignCurrencyAmountsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PopulateCurrencyStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetOrganizerPageIdOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetFaxFormFieldNameOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CompareGUIDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetVariances2007OperationCompleted As System.Threading.SendOrPostCallback
        
        Private PopulateLSDMTDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveVariance2007OperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveBatchVariance2007OperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateOldVariance2007OperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteVariance2007OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Names such as ImportTRPFx are kept exactly as the operation is spelled. Changing their
        ''' casing or suffix here only renames the field; it does not change anything sent to the
        ''' service.
        ''' </summary>
        Private ImportTRPFxOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveVarianceOnSubmitOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateDiffVarianceDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetWizardURLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateLeadSheetVersionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDiagnosticDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateDiagnosticDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSPPolicyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetImageOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateReferenceFormIDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProfxDefaultOptionsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveSignOffOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PopulateSignOffHistoryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RenameSheetNameInPagesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LaunchAppByNewMethodOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SPDomainDefaultInputOptionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SPDefaultInputOptionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateReSubmitDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProcessorDetailsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Is1040NROperationCompleted As System.Threading.SendOrPostCallback
        
        Private PopulateEngagementIndexDataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PopulatePreDefinedIndexDescriptionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EditTreeNodeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteTreeNodeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddTreeNodeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddNewPredefineWorkPaperOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EditPredefineWorkPaperOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPrintOptionsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SavePrintOptionsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCategoryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAllDataMasterOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetFunc_By_CategoryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetFunc_By_NameOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetFunc_By_FuncIDOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The lower-case first letter of saveMostRecently differs from its neighbours but is still
        ''' a legal, distinct identifier. Because Visual Basic names are case-insensitive, adding
        ''' another field that differs only by case would clash with it.
        ''' </summary>
        Private saveMostRecentlyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetParameter_By_FuncIDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetParameter_By_ParameterIDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetFuncMater_NameOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PopulateEngDataForProOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveEngagementOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckAuthenticationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IsPortingdoneOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetNewLSOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUltraClientOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IsDRABEVODomainOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUltraZpxValueOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckLockedByOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveLockedByOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IsEncryptEngagementOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveRatingOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRatingDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveRatingDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRatingItemisedDataAtLoadOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRatingCategoryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteRatingItemisedDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveItemisedRatingDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataAtReportLoadScreenOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRatingReportOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetStatesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetStatesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendForOCROperationCompleted As System.Threading.SendOrPostCallback
        
        Private RecallWsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RecallSaveOperationCompleted As System.Threading.SendOrPostCallback
        
        Private WSEditNewFormSaveOperationCompleted As System.Threading.SendOrPostCallback
        
        Private WSAddNewFormSave_1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private WSEditNewFormSave_1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTaxSoftwareFormsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SendOrPostCallback takes a single Object argument and returns nothing. Any data handed
        ''' to one of these callbacks must therefore travel inside that one state object.
        ''' </summary>
        Private GetDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetParentAttachmentCodeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetEngFormNonRefFieldsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private StartExportOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ImportTRCompleteOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TransferAxFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private XmlGetFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUltraAllFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPathofExportOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetExportFilePathsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The bln prefix belongs to the operation name as written. It says nothing about the type
        ''' of this field, which is a SendOrPostCallback like every other entry in the block.
        ''' </summary>
        Private blnCheckValidExport_ProOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetLacFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetExportSkipDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetControlNumberOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetChecklistDataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSPPolicyDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSPPolicyDetailsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveCheckListDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PopulateEngagementOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PopulatePagesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PopulateSPELEngagementOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetNoteTypesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetVendorSpaceUsersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetServiceCenterQuickNotesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetQuickResponsesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetShapesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveShapesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private WriteCachingDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PopulateDropDownOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PopulateLSDMTDataCachingOperationCompleted As System.Threading.SendOrPostCallback
        
        Private WriteCachingFDTDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetExportPartialOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveDataPartialFormsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetResubmitPagesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetStampsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetStampImagesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddOrganizerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetEngagementStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDomainEngStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetURLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckFormStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The callback block ends here. A new operation follows the same pattern: one private
        ''' SendOrPostCallback field named after the operation plus OperationCompleted.
        ''' </summary>
        Private GetLeadSheetOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The field is False before the constructor runs, as any Boolean is. It becomes True when
        ''' the constructor finds a non-local URL or when anyone assigns UseDefaultCredentials
        ''' through this class. It stays False only while default credentials were turned on by the
        ''' constructor alone, and it is the one piece of state the two shadowed properties share.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            ' The base constructor runs first, so the protocol object exists before the settings
            ' URL is assigned to it.
            MyBase.New
            ' Assigning Me.Url goes through the shadowed setter below, not the base property. At
            ' this point the flag is still False, and the setter's condition is tested against
            ' whatever MyBase.Url held before this assignment.
            Me.Url = My.MySettings.Default.DORLEVIKClasses_development_SPDatabaseService
            ' Example: if IsLocalFileSystemWebService returns true for the settings URL, the
            ' branch switches default credentials on and marks them as not explicit. If it returns
            ' false, the credential setting is left at the base class's value and marked explicit.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This assignment goes through the shadowed UseDefaultCredentials setter, which
                ' also sets the flag to True as a side effect. The next line exists to undo that.
                Me.UseDefaultCredentials = true
                ' This line must stay after the credentials assignment. If it came first, the
                ' setter would overwrite it with True, and the Url setter would then never drop
                ' these constructor-chosen credentials when pointed at a remote service.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' Marking the setting explicit here means no later Url assignment will ever clear
                ' UseDefaultCredentials on this instance. The base default is kept exactly as it
                ' was.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows hides the base property rather than overriding it. Code that reaches the proxy
        ''' through a SoapHttpClientProtocol-typed variable uses the base Url directly and skips the
        ''' credential check in this setter.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold. Example: the constructor loads a local URL
                ' (credentials True, flag False), then a caller assigns a remote URL, so default
                ' credentials are switched off. If the caller had set UseDefaultCredentials
                ' itself, the flag would be True and the credentials would be kept. Moving from
                ' one local URL to another keeps them as well.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This writes to MyBase directly so the flag stays False. Nothing in this
                    ' setter ever turns credentials back on, so switching back to a local URL
                    ' later leaves them off.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new value is stored only after the check, because the check reads MyBase.Url
                ' to learn the previous address. Swapping the order would compare the new URL with
                ' itself.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' As with Url, this shadows the base member. Assigning through a base-typed reference
        ''' changes the credentials without updating the flag, so the Url setter may still clear
        ''' them later.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Every assignment marks the setting as explicit, including an assignment of
                ' False. Example: setting False and then assigning a remote URL leaves it False
                ' because the caller chose it. From then on, the Url setter never alters the
                ' credential choice on this instance.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event PortingErrorDetailCompleted As PortingErrorDetailCompletedEventHandler
        
        '''<remarks/>
        Public Event GetComplexityDataCompleted As GetComplexityDataCompletedEventHandler
        
        '''<remarks/>
        Public Event GetScheduleDAndTTCountCompleted As GetScheduleDAndTTCountCompletedEventHandler
        
        '''<remarks/>
        Public Event SaveComplexityDataCompleted As SaveComplexityDataCompletedEventHandler
        
        '''<remarks/>
        Public Event GetTaxSoftwarePathCompleted As GetTaxSoftwarePathCompletedEventHandler
        
        '''<remarks/>
        Public Event GetForeignCurrencyAmountsCompleted As GetForeignCurrencyAmountsCompletedEventHandler
        
        '''<remarks/>
        Public Event PopulateCurrencyStatusCompleted As PopulateCurrencyStatusCompletedEventHandler
        
        '''<remarks/>
        Public Event GetOrganizerPageIdCompleted As GetOrganizerPageIdCompletedEventHandler
        
        '''<remarks/>
        Public Event GetFaxFormFieldNameCompleted As GetFaxFormFieldNameCompletedEventHandler
        
    End Class
    
End Namespace
