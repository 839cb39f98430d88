Imports Microsoft.Office.Tools.Excel
Imports Add_Ins_Helper.AddInsSupport
Imports AlriDorNew
Imports Add_Ins_Helper

<Microsoft.VisualStudio.Tools.Applications.Runtime.StartupObjectAttribute(0), _
 System.Security.Permissions.PermissionSetAttribute(System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")> _
Public NotInheritable Class ThisAddIn
    Inherits Microsoft.Office.Tools.AddInBase

    ''' <summary>
    ''' Created in InitializeControls; BeginInitialization, EndInitialization, OnShutdown and the
    ''' pane-adding methods all use it, so they depend on InitializeControls having run first.
    ''' </summary>
    Friend WithEvents CustomTaskPanes As Microsoft.Office.Tools.CustomTaskPaneCollection

    Friend WithEvents VstoSmartTags As Microsoft.Office.Tools.SmartTagCollection

    ''' <summary>
    ''' Set in Initialize from the host item; WithEvents lets the SheetChange, workbook and window
    ''' handlers below receive events from the running Excel instance.
    ''' </summary>
    Friend WithEvents Application As Microsoft.Office.Interop.Excel.Application

    ''' <summary>
    ''' Stores the factory in Globals.Factory before Initialize runs, because InitializeControls
    ''' casts Globals.Factory to create the task pane and smart tag collections.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Sub New(ByVal factory As Global.Microsoft.Office.Tools.Excel.ApplicationFactory, ByVal serviceProvider As Global.System.IServiceProvider)
        MyBase.New(factory, serviceProvider, "AddIn", "ThisAddIn")
        Globals.Factory = factory
    End Sub

    ''' <summary>
    ''' The order matters: the Application host item and Globals.ThisAddIn are set first so later
    ''' steps and all handlers can reach Excel through Globals, and InitializeControls must create
    ''' the pane and tag collections before data binding calls BeginInit on them.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
     System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Sub Initialize()
        MyBase.Initialize()
        Me.Application = Me.GetHostItem(Of Global.Microsoft.Office.Interop.Excel.Application)(GetType(Global.Microsoft.Office.Interop.Excel.Application), "Application")
        Globals.ThisAddIn = Me
        Global.System.Windows.Forms.Application.EnableVisualStyles()
        Me.InitializeCachedData()
        Me.InitializeControls()
        Me.InitializeComponents()
        Me.InitializeData()
    End Sub

    ''' <summary>
    ''' Raising Startup here runs ThisAddIn_Startup, which adds task panes to the collections
    ''' created during Initialize.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never), _
     System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0")> _
    Protected Overrides Sub FinishInitialization()
        Me.OnStartup()
    End Sub

    ''' <summary>
    ''' Brackets BindToData with BeginInit on the add-in, then the panes, then the tags, and EndInit
    ''' in the reverse order.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never), _
     System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Sub InitializeDataBindings()
        Me.BeginInitialization()
        Me.BindToData()
        Me.EndInitialization()
    End Sub

    ''' <summary>
    ''' Returns without doing anything when there is no DataHost; otherwise it fills cached members
    ''' only when the host reports that its cache is initialized.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0")> _
    Private Sub InitializeCachedData()
        If (Me.DataHost Is Nothing) Then
            Return
        End If
        If Me.DataHost.IsCacheInitialized Then
            Me.DataHost.FillCachedData(Me)
        End If
    End Sub

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
     System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub InitializeData()
    End Sub

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
     System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub BindToData()
    End Sub

    ''' <summary>
    ''' StartCaching, StopCaching, IsCached and NeedsFill all pass this add-in and the member name
    ''' straight to DataHost, which must be non-null when they are called.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
     System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub StartCaching(ByVal MemberName As String)
        Me.DataHost.StartCaching(Me, MemberName)
    End Sub

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
     System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub StopCaching(ByVal MemberName As String)
        Me.DataHost.StopCaching(Me, MemberName)
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Function IsCached(ByVal MemberName As String) As Boolean
        Return Me.DataHost.IsCached(Me, MemberName)
    End Function

    <System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
     System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub BeginInitialization()
        Me.BeginInit()
        Me.CustomTaskPanes.BeginInit()
        Me.VstoSmartTags.BeginInit()
    End Sub

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
     System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub EndInitialization()
        Me.VstoSmartTags.EndInit()
        Me.CustomTaskPanes.EndInit()
        Me.EndInit()
    End Sub

    <System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never), _
     System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub InitializeControls()
        ' Globals.Factory, set in the constructor, creates both collections with this add-in as
        ' their owner.
        Me.CustomTaskPanes = CType(Globals.Factory, Global.Microsoft.Office.Tools.Factory).CreateCustomTaskPaneCollection(Nothing, Nothing, "CustomTaskPanes", "CustomTaskPanes", Me)
        Me.VstoSmartTags = CType(Globals.Factory, Global.Microsoft.Office.Tools.Factory).CreateSmartTagCollection(Nothing, Nothing, "VstoSmartTags", "VstoSmartTags", Me)
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0")> _
    Private Sub InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Function NeedsFill(ByVal MemberName As String) As Boolean
        Return Me.DataHost.NeedsFill(Me, MemberName)
    End Function

    ''' <summary>
    ''' Disposes the smart tag collection, then the task pane collection, before the base shutdown
    ''' runs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
     System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Protected Overrides Sub OnShutdown()
        CType(Me.VstoSmartTags, Global.System.IDisposable).Dispose()
        CType(Me.CustomTaskPanes, Global.System.IDisposable).Dispose()
        MyBase.OnShutdown()
    End Sub

    Dim timerRefresh As New System.Windows.Forms.Timer()
    ''' <summary>
    ''' Ticks every 100 ms once Display starts it; timerDisplay_Tick stops it after the first pass
    ''' in which the user authenticates.
    ''' </summary>
    Dim timerDisplay As New System.Windows.Forms.Timer()
    ''' <summary>
    ''' Maps an SPLBFileID value to a submission queue ID. When an entry exists, ShowNewRefresh and
    ''' ShowRefresh send it to the service instead of the workbook's SubmissionQueueID property.
    ''' </summary>
    Friend dctFileSubmissionQueue As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' Used as a set of workbook names (the key and value are the same name) that already have
    ''' their own Information pane on versions above 14.0.
    ''' </summary>
    Dim dctRefeshstatus_2013 As New Dictionary(Of String, String)
    ''' <summary>
    ''' Maps a workbook name to that workbook's Information pane. It is filled in
    ''' Application_WorkbookActivate and read by RefreshWorker_DoWork and
    ''' Application_WindowDeactivate.
    ''' </summary>
    Dim dctTaskPane_2013 As New Dictionary(Of String, Microsoft.Office.Tools.CustomTaskPane)
    ''' <summary>
    ''' Maps an SPLBFileID value to the latest nonzero queue ID the service returned for that file;
    ''' an entry is replaced only when the new ID differs.
    ''' </summary>
    Friend dctFileUpdatedSubmissionQueue As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' Maps an SPLBFileID value to -1 when the service last reported updated data and to 0 when it
    ''' did not. GalleVikDisplay and Load assign it directly to Visible, where -1 converts to True
    ''' and 0 to False.
    ''' </summary>
    Friend dctFileRefreshStatus As New Dictionary(Of String, Integer)
    Dim CommonFnct As New CommonFunction
    ''' <summary>
    ''' Loop condition of IntervalWorker_DoWork; the worker keeps reporting progress for as long as
    ''' this stays False.
    ''' </summary>
    Private isApplicationClosed As Boolean = False
    Private intervalWorker As System.ComponentModel.BackgroundWorker = Nothing
    ''' <summary>
    ''' Written on the main thread by RefreshWorker_ProgressChanged and read afterwards by
    ''' RefreshWorker_DoWork, which waits for that write through the waitForProgressChangedEvent
    ''' handshake.
    ''' </summary>
    Dim doCheckProperty As Boolean = False
    Dim doCheckRefreshProperty As Boolean = False
    ''' <summary>
    ''' Handshake flag: ShiftControlToMainThread sets it and spins until
    ''' RefreshWorker_ProgressChanged clears it in its Finally block.
    ''' </summary>
    Private waitForProgressChangedEvent As Boolean = False

    ''' <summary>
    ''' On version 14.0 or lower, the designer pane and the single shared Information pane are both
    ''' created here. Later versions get only the designer pane here, and
    ''' Application_WorkbookActivate creates their Information panes per workbook.
    ''' </summary>
    Private Sub ThisAddIn_Startup() Handles Me.Startup
        Try
            If Globals.ThisAddIn.Application.Version <= 14.0 Then
                Add_Task_Pane()
                Add_WarnTool_Pane()
            Else
                Add_Task_Pane()
            End If

            ' Display sets the buttons for the workbook that is open at startup and starts the
            ' login timer; the interval worker then begins its 10-second refresh cycle.
            Display()

            InitIntervalWorker()

        Catch ex As Exception
            ' Any failure during startup is logged, and the add-in keeps loading without the parts
            ' that failed.
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
        End Try
    End Sub


    ''' <summary>
    ''' Hosts objFormFieldData in a pane docked on the right, 350 wide, and stores it on the TDS
    ''' ribbon as RepetableGroupTaskPane. SetFormHeight is called only after the pane exists.
    ''' </summary>
    Private Sub Add_Task_Pane()
        Try
            Dim strversion = Globals.ThisAddIn.Application.Version
            Globals.Ribbons.TDS.RepetableGroupTaskPane = Me.CustomTaskPanes.Add(Globals.Ribbons.TDS.objFormFieldData, "GalleVik Template Designer")
            Globals.Ribbons.TDS.RepetableGroupTaskPane.DockPosition = Microsoft.Office.Core.MsoCTPDockPosition.msoCTPDockPositionRight
            Globals.Ribbons.TDS.RepetableGroupTaskPane.Width = 350
            Globals.Ribbons.TDS.objFormFieldData.SetFormHeight()
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
        End Try
    End Sub

    ''' <summary>
    ''' Creates the one Information pane used on version 14.0 or lower. It is docked at the top,
    ''' locked in place, 60 high and hidden until a stored refresh status or the refresh pass shows
    ''' it.
    ''' </summary>
    Private Sub Add_WarnTool_Pane()
        Try
            Globals.Ribbons.TDS.RefreshTaskPane = Me.CustomTaskPanes.Add(Globals.Ribbons.TDS.objRefreshToolbar, "Information")
            Globals.Ribbons.TDS.RefreshTaskPane.DockPosition = Microsoft.Office.Core.MsoCTPDockPosition.msoCTPDockPositionTop
            Globals.Ribbons.TDS.RefreshTaskPane.DockPositionRestrict = Microsoft.Office.Core.MsoCTPDockPositionRestrict.msoCTPDockPositionRestrictNoChange
            Globals.Ribbons.TDS.RefreshTaskPane.Height = 60
            Globals.Ribbons.TDS.RefreshTaskPane.Visible = False
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
        End Try
    End Sub

    ''' <summary>
    ''' Called at startup and again every time a workbook is opened.
    ''' </summary>
    Private Sub Display()
        Dim intCtr As Integer
        Try
            ' Only the iteration where intCtr equals 100000 does anything. The buttons are
            ' therefore applied once after counting through the first 100000 values, and the
            ' remaining iterations pass with no effect.
            For intCtr = 0 To 1000000
                If intCtr = 100000 Then
                    If Globals.ThisAddIn.Application.Version <= 14.0 Then
                        GalleVikDisplay()
                    Else
                        GalleVikDisplay_2013()
                    End If

                    timerDisplay.Interval = 100
                    timerDisplay.Start()
                    ' Removing the handler before adding it keeps exactly one Tick handler
                    ' attached when Application_WorkbookOpen calls Display again. Otherwise each
                    ' open would add another handler, and each tick would run Load several times.
                    RemoveHandler timerDisplay.Tick, AddressOf timerDisplay_Tick
                    AddHandler timerDisplay.Tick, AddressOf timerDisplay_Tick

                End If
            Next
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the TDS ribbon buttons for the active workbook on version 14.0 or lower. It tests the
    ''' workbook's custom document properties in priority order: SPLBFileID, then SampleGeneration,
    ''' then SubmissionQueueID, then none of them.
    ''' </summary>
    Private Sub GalleVikDisplay()
        Try
            ' First restores the Information pane from the file's stored refresh status; for
            ' example, a stored -1 makes the pane visible.
            If CheckProperty("SubmissionQueueID") Then

                If Globals.ThisAddIn.dctFileRefreshStatus.ContainsKey(CustomLBProperty("SPLBFileID")) Then
                    Globals.Ribbons.TDS.RefreshTaskPane.Visible = Globals.ThisAddIn.dctFileRefreshStatus(CustomLBProperty("SPLBFileID"))
                End If
            End If

            Dim b As Boolean
            ' A workbook with SPLBFileID gets Add Document and View Forms, with every design
            ' button disabled, for an authenticated admin or a standard user on a matching
            ' machine. Any other user gets all five buttons disabled.
            If CheckProperty("SPLBFileID") Then
                b = IsUserAuthenticated()
                If b Then
                    Globals.Ribbons.TDS.tbDesignTemplate.Enabled = False
                    Globals.Ribbons.TDS.tbValidatetemplate.Enabled = False
                    Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = False
                    Globals.Ribbons.TDS.tbAddDocument.Enabled = True
                    Globals.Ribbons.TDS.tbViewForms.Enabled = True
                Else
                    ' IsStandardUser reloads the settings and may reset the Login/Logout button
                    ' again. It returns True only for a non-admin whose stored machine name
                    ' matches this machine.
                    If IsStandardUser() Then
                        Globals.Ribbons.TDS.tbDesignTemplate.Enabled = False
                        Globals.Ribbons.TDS.tbValidatetemplate.Enabled = False
                        Globals.Ribbons.TDS.tbAddDocument.Enabled = True
                        Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = False
                        Globals.Ribbons.TDS.tbViewForms.Enabled = True
                    Else
                        Globals.Ribbons.TDS.tbDesignTemplate.Enabled = False
                        Globals.Ribbons.TDS.tbValidatetemplate.Enabled = False
                        Globals.Ribbons.TDS.tbAddDocument.Enabled = False
                        Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = False
                        Globals.Ribbons.TDS.tbViewForms.Enabled = False
                    End If
                End If
            ElseIf CheckProperty("SampleGeneration") Then

                ' Sample-generation workbooks allow only validation, whoever is logged in.
                Globals.Ribbons.TDS.tbDesignTemplate.Enabled = False

                Globals.Ribbons.TDS.tbValidatetemplate.Enabled = True

                Globals.Ribbons.TDS.tbAddDocument.Enabled = False
                Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = False
                Globals.Ribbons.TDS.tbViewForms.Enabled = False
            ElseIf CheckProperty("SubmissionQueueID") Then
                ' A workbook that has SubmissionQueueID but no SPLBFileID leaves the buttons as
                ' they were.
                Exit Sub
            Else


                ' A workbook with none of the three properties is treated as a template being
                ' designed. An authenticated admin gets the design buttons, and the repeatable
                ' groups are reread from the workbook's RepeatableGroupSheet.
                b = IsUserAuthenticated()
                If b Then
                    Globals.Ribbons.TDS.tbDesignTemplate.Enabled = True
                    Globals.Ribbons.TDS.tbValidatetemplate.Enabled = True
                    Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = True
                    ' The shared group list is cleared before ReadFromSheet reads the active
                    ' workbook's rows.
                    TemplateDesignerData.arrrepeatablegroup.Clear()
                    ReadFromSheet()

                    Globals.Ribbons.TDS.tbAddDocument.Enabled = False
                    Globals.Ribbons.TDS.tbViewForms.Enabled = False
                Else
                    Globals.Ribbons.TDS.tbDesignTemplate.Enabled = False
                    Globals.Ribbons.TDS.tbValidatetemplate.Enabled = False
                    Globals.Ribbons.TDS.tbAddDocument.Enabled = False
                    Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = False
                    Globals.Ribbons.TDS.tbViewForms.Enabled = False
                End If
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same property and user tests as GalleVikDisplay, but without restoring the
    ''' shared Information pane, which later versions do not create at startup.
    ''' </summary>
    Private Sub GalleVikDisplay_2013()
        Try
            Dim b As Boolean

            If CheckProperty("SPLBFileID") Then
                b = IsUserAuthenticated()
                If b Then
                    Globals.Ribbons.TDS.tbDesignTemplate.Enabled = False
                    Globals.Ribbons.TDS.tbValidatetemplate.Enabled = False
                    Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = False
                    Globals.Ribbons.TDS.tbAddDocument.Enabled = True
                    Globals.Ribbons.TDS.tbViewForms.Enabled = True
                Else

                    If IsStandardUser() Then
                        Globals.Ribbons.TDS.tbDesignTemplate.Enabled = False
                        Globals.Ribbons.TDS.tbValidatetemplate.Enabled = False
                        Globals.Ribbons.TDS.tbAddDocument.Enabled = True
                        Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = False
                        Globals.Ribbons.TDS.tbViewForms.Enabled = True
                    Else
                        Globals.Ribbons.TDS.tbDesignTemplate.Enabled = False
                        Globals.Ribbons.TDS.tbValidatetemplate.Enabled = False
                        Globals.Ribbons.TDS.tbAddDocument.Enabled = False
                        Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = False
                        Globals.Ribbons.TDS.tbViewForms.Enabled = False
                    End If

                End If

            ElseIf CheckProperty("SampleGeneration") Then

                Globals.Ribbons.TDS.tbDesignTemplate.Enabled = False

                Globals.Ribbons.TDS.tbValidatetemplate.Enabled = True

                Globals.Ribbons.TDS.tbAddDocument.Enabled = False
                Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = False
                Globals.Ribbons.TDS.tbViewForms.Enabled = False
            ElseIf CheckProperty("SubmissionQueueID") Then
                Exit Sub
            Else


                b = IsUserAuthenticated()
                If b Then
                    Globals.Ribbons.TDS.tbDesignTemplate.Enabled = True
                    Globals.Ribbons.TDS.tbValidatetemplate.Enabled = True
                    Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = True
                    TemplateDesignerData.arrrepeatablegroup.Clear()
                    ReadFromSheet()

                    Globals.Ribbons.TDS.tbAddDocument.Enabled = False
                    Globals.Ribbons.TDS.tbViewForms.Enabled = False
                Else
                    Globals.Ribbons.TDS.tbDesignTemplate.Enabled = False
                    Globals.Ribbons.TDS.tbValidatetemplate.Enabled = False
                    Globals.Ribbons.TDS.tbAddDocument.Enabled = False
                    Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = False
                    Globals.Ribbons.TDS.tbViewForms.Enabled = False
                End If
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
        End Try
    End Sub

    ''' <summary>
    ''' Runs every 100 ms. While IsUserAuthenticated returns False the timer keeps running, so the
    ''' buttons are applied as soon as a valid admin login appears in the stored settings. A
    ''' non-admin login leaves it ticking.
    ''' </summary>
    Private Sub timerDisplay_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If IsUserAuthenticated() Then
                If Globals.ThisAddIn.Application.Version <= 14.0 Then
                    Load()
                Else
                    Load_2013()
                End If

                timerDisplay.Stop()
            End If
        Catch ex As Exception

            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
        End Try
    End Sub

    ''' <summary>
    ''' Fuller form of GalleVikDisplay for version 14.0 or lower. Besides setting the buttons, it
    ''' syncs the Information pane with the stored refresh status, hides the designer pane in file
    ''' workbooks and calls LoadFormFieldData for an admin designing a template.
    ''' </summary>
    Private Sub Load()
        Try
            If CheckProperty("SubmissionQueueID") Then
                ' With no stored status for this file, the Information pane is hidden rather than
                ' left as it was for the previously active workbook.
                If Globals.ThisAddIn.dctFileRefreshStatus.ContainsKey(CustomLBProperty("SPLBFileID")) Then
                    Globals.Ribbons.TDS.RefreshTaskPane.Visible = Globals.ThisAddIn.dctFileRefreshStatus(CustomLBProperty("SPLBFileID"))
                Else
                    If Not Globals.Ribbons.TDS.RefreshTaskPane Is Nothing Then
                        Globals.Ribbons.TDS.RefreshTaskPane.Visible = False
                    End If

                End If
                If Not Globals.Ribbons.TDS.RefreshTaskPane Is Nothing Then
                    If Globals.Ribbons.TDS.RefreshTaskPane.Visible = False Then

                    Else

                    End If

                End If


            End If
            Dim b As Boolean
            If CheckProperty("SPLBFileID") Then

                b = IsUserAuthenticated()
                If b Then

                    Globals.Ribbons.TDS.tbDesignTemplate.Enabled = False
                    Globals.Ribbons.TDS.tbValidatetemplate.Enabled = False
                    Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = False

                    Globals.Ribbons.TDS.tbAddDocument.Enabled = True
                    Globals.Ribbons.TDS.tbViewForms.Enabled = True
                    ' The designer pane is hidden in any workbook that carries SPLBFileID. Errors
                    ' here are ignored, so the button states already applied are kept.
                    Try
                        If Not Globals.Ribbons.TDS.RepetableGroupTaskPane Is Nothing Then
                            If Globals.Ribbons.TDS.RepetableGroupTaskPane.Visible Then
                                Globals.Ribbons.TDS.RepetableGroupTaskPane.Visible = False
                            End If

                        End If

                    Catch ex As Exception

                    End Try

                Else
                    If IsStandardUser() Then


                        Globals.Ribbons.TDS.tbDesignTemplate.Enabled = False
                        Globals.Ribbons.TDS.tbValidatetemplate.Enabled = False

                        Globals.Ribbons.TDS.tbAddDocument.Enabled = True
                        Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = False
                        Globals.Ribbons.TDS.tbViewForms.Enabled = True
                    Else

                        Globals.Ribbons.TDS.tbDesignTemplate.Enabled = False
                        Globals.Ribbons.TDS.tbValidatetemplate.Enabled = False
                        Globals.Ribbons.TDS.tbAddDocument.Enabled = False
                        Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = False

                        Globals.Ribbons.TDS.tbViewForms.Enabled = False
                    End If
                    Try
                        If Not Globals.Ribbons.TDS.RepetableGroupTaskPane Is Nothing Then
                            If Globals.Ribbons.TDS.RepetableGroupTaskPane.Visible Then
                                Globals.Ribbons.TDS.RepetableGroupTaskPane.Visible = False
                            End If

                        End If

                    Catch ex As Exception

                    End Try

                End If
            ElseIf CheckProperty("SampleGeneration") Then

                Globals.Ribbons.TDS.tbDesignTemplate.Enabled = False

                Globals.Ribbons.TDS.tbValidatetemplate.Enabled = True

                Globals.Ribbons.TDS.tbAddDocument.Enabled = False
                Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = False
                Globals.Ribbons.TDS.tbViewForms.Enabled = False
            ElseIf CheckProperty("SubmissionQueueID") Then
                Exit Sub
            Else


                b = IsUserAuthenticated()
                If b Then
                    Globals.Ribbons.TDS.tbDesignTemplate.Enabled = True
                    Globals.Ribbons.TDS.tbValidatetemplate.Enabled = True
                    Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = True
                    TemplateDesignerData.arrrepeatablegroup.Clear()
                    ReadFromSheet()

                    ' Both panes are hidden, and then LoadFormFieldData is called on the designer
                    ' form after the groups have been reread.
                    If Not Globals.Ribbons.TDS.RepetableGroupTaskPane Is Nothing Then
                        Globals.Ribbons.TDS.RepetableGroupTaskPane.Visible = False
                    End If
                    If Not Globals.Ribbons.TDS.RefreshTaskPane Is Nothing Then
                        Globals.Ribbons.TDS.RefreshTaskPane.Visible = False
                    End If

                    Globals.Ribbons.TDS.objFormFieldData.LoadFormFieldData()

                    Globals.Ribbons.TDS.tbAddDocument.Enabled = False
                    Globals.Ribbons.TDS.tbViewForms.Enabled = False
                Else
                    Globals.Ribbons.TDS.tbDesignTemplate.Enabled = False
                    Globals.Ribbons.TDS.tbValidatetemplate.Enabled = False
                    Globals.Ribbons.TDS.tbAddDocument.Enabled = False
                    Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = False
                    Globals.Ribbons.TDS.tbViewForms.Enabled = False
                    ' Without a valid login, both panes are hidden as well as every button being
                    ' disabled.
                    If Not Globals.Ribbons.TDS.RepetableGroupTaskPane Is Nothing Then
                        Globals.Ribbons.TDS.RepetableGroupTaskPane.Visible = False
                    End If
                    If Not Globals.Ribbons.TDS.RefreshTaskPane Is Nothing Then
                        Globals.Ribbons.TDS.RefreshTaskPane.Visible = False
                    End If

                End If

                Try
                Catch ex As Exception

                End Try

            End If


        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
        End Try
    End Sub

    ''' <summary>
    ''' Counterpart of Load for versions above 14.0, using the same button rules. There is no shared
    ''' Information pane to sync, because each workbook's pane is handled by RefreshWorker_DoWork
    ''' and Application_WindowDeactivate.
    ''' </summary>
    Private Sub Load_2013()
        Try
            Dim b As Boolean
            If CheckProperty("SPLBFileID") Then

                b = IsUserAuthenticated()
                If b Then
                    Globals.Ribbons.TDS.tbDesignTemplate.Enabled = False
                    Globals.Ribbons.TDS.tbValidatetemplate.Enabled = False
                    Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = False
                    Globals.Ribbons.TDS.tbAddDocument.Enabled = True
                    Globals.Ribbons.TDS.tbViewForms.Enabled = True
                Else
                    If IsStandardUser() Then
                        Globals.Ribbons.TDS.tbDesignTemplate.Enabled = False
                        Globals.Ribbons.TDS.tbValidatetemplate.Enabled = False

                        Globals.Ribbons.TDS.tbAddDocument.Enabled = True
                        Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = False
                        Globals.Ribbons.TDS.tbViewForms.Enabled = True
                    Else
                        Globals.Ribbons.TDS.tbDesignTemplate.Enabled = False
                        Globals.Ribbons.TDS.tbValidatetemplate.Enabled = False
                        Globals.Ribbons.TDS.tbAddDocument.Enabled = False
                        Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = False
                        Globals.Ribbons.TDS.tbViewForms.Enabled = False
                    End If
                End If
                ' Runs for every SPLBFileID workbook whatever the login result, hiding the
                ' designer pane; any error is ignored.
                Try
                    If Not Globals.Ribbons.TDS.RepetableGroupTaskPane Is Nothing Then
                        If Globals.Ribbons.TDS.RepetableGroupTaskPane.Visible Then
                            Globals.Ribbons.TDS.RepetableGroupTaskPane.Visible = False
                        End If

                    End If

                Catch ex As Exception

                End Try

            ElseIf CheckProperty("SampleGeneration") Then

                Globals.Ribbons.TDS.tbDesignTemplate.Enabled = False

                Globals.Ribbons.TDS.tbValidatetemplate.Enabled = True

                Globals.Ribbons.TDS.tbAddDocument.Enabled = False
                Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = False
                Globals.Ribbons.TDS.tbViewForms.Enabled = False
            ElseIf CheckProperty("SubmissionQueueID") Then
                Exit Sub
            Else


                b = IsUserAuthenticated()
                If b Then
                    Globals.Ribbons.TDS.tbDesignTemplate.Enabled = True
                    Globals.Ribbons.TDS.tbValidatetemplate.Enabled = True
                    Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = True
                    TemplateDesignerData.arrrepeatablegroup.Clear()
                    ReadFromSheet()
                    ' Unlike Load, this branch does not hide the panes before calling
                    ' LoadFormFieldData.
                    Globals.Ribbons.TDS.objFormFieldData.LoadFormFieldData()
                    Globals.Ribbons.TDS.tbAddDocument.Enabled = False
                    Globals.Ribbons.TDS.tbViewForms.Enabled = False
                Else
                    Globals.Ribbons.TDS.tbDesignTemplate.Enabled = False
                    Globals.Ribbons.TDS.tbValidatetemplate.Enabled = False
                    Globals.Ribbons.TDS.tbAddDocument.Enabled = False
                    Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = False
                    Globals.Ribbons.TDS.tbViewForms.Enabled = False
                End If

                Try
                Catch ex As Exception

                End Try

            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")

        End Try
    End Sub
    ''' <summary>
    ''' Returns True only for an admin whose remembered or current-session login is valid and whose
    ''' decrypted Authentication string names this machine. It also copies the user ID, name and
    ''' password into TemplateDesignerData, switches the ribbon's Login/Logout button, sets the
    ''' service URL and, on success, stores the account ID and email domain.
    ''' </summary>
    Public Function IsUserAuthenticated() As Boolean
        Try
            Dim objAppSettings As ApplicationSettings = ApplicationSettings.GetInstance()
            objAppSettings.LoadState()

            Dim bln_RememberMe As Boolean
            Dim str_Ep As String = ""
            Dim bln_IsAdminUser As Boolean

            ' This inner Catch swallows every error, so any failure below returns the function's
            ' default of False with nothing logged. Only failures in GetInstance or LoadState
            ' reach the logging Catch and its message box.
            Try
                bln_IsAdminUser = objAppSettings.IsAdminUser
                str_Ep = objAppSettings.Authentication
                TemplateDesignerData.intUserID = objAppSettings.UserID
                TemplateDesignerData.UserName = objAppSettings.UserName
                TemplateDesignerData.Password = objAppSettings.EP

                ' DateDiff with DateInterval.Day counts the day boundaries crossed; for example, a
                ' login at 23:00 yesterday checked at 01:00 today gives 1.
                Dim objDateDiff = DateDiff(DateInterval.Day, objAppSettings.LoggedInTime, Date.Now)

                ' A login counts as remembered when a positive UserID has RememberMe set and is at
                ' most 14 days old: a login 14 days ago passes, and one 15 days ago does not.
                If objAppSettings.UserID > 0 AndAlso objAppSettings.RememberMe AndAlso objDateDiff <= 14 Then
                    bln_RememberMe = True
                End If

                If bln_RememberMe Then
                    Globals.Ribbons.TDS.btnEnable.Label = "Logout"
                    Globals.Ribbons.TDS.btnEnable.Image = My.Resources.newdisable
                ElseIf Not objAppSettings.RememberMe Then
                    ' Without RememberMe, a positive UserID with the button already showing Logout
                    ' counts as a live session, and checking continues. Otherwise the button
                    ' reverts to Login and the result is False.
                    If objAppSettings.UserID > 0 AndAlso Globals.Ribbons.TDS.btnEnable.Label = "Logout" Then

                    Else
                        Globals.Ribbons.TDS.btnEnable.Label = "Login"
                        Globals.Ribbons.TDS.btnEnable.Image = My.Resources.newenable
                        Return False
                    End If

                Else
                    ' To reach this branch, RememberMe is set but the remembered-login test
                    ' failed, so either UserID is not positive or the login is over 14 days old.
                    ' This test therefore fails too, and the button reverts to Login.
                    If objAppSettings.UserID > 0 AndAlso Globals.Ribbons.TDS.btnEnable.Label = "Logout" AndAlso objDateDiff <= 14 Then

                    Else
                        Globals.Ribbons.TDS.btnEnable.Label = "Login"
                        Globals.Ribbons.TDS.btnEnable.Image = My.Resources.newenable
                        Return False
                    End If
                End If

                ' The service URL is chosen from WSType before the machine check, so it is set
                ' even when the result ends up False.
                TemplateDesignerData.setUrl(objAppSettings.WSType)

                If Not str_Ep Is Nothing Then
                    ' The decrypted text is split on '|'. Field 0 is compared with the machine
                    ' name, field 1 is passed as the IP address, and fields 3 and 4 supply the
                    ' account ID and email domain. IsUserAuthenticated is set to True before
                    ' fields 3 and 4 are read, so if they are missing, the swallowed exception
                    ' still leaves the result True.
                    Dim decr = Decrypt(str_Ep)
                    Dim str() = decr.Split("|")
                    If CompareMachineInfo(str(0), str(1)) = True AndAlso bln_IsAdminUser Then
                        IsUserAuthenticated = True
                        TemplateDesignerData.intAccountid = str(3)
                        TemplateDesignerData.strEmailDomain = str(4)
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If

            Catch

            End Try
        Catch ex1 As Exception
            CommonFnct.WriteToErrorLog(ex1.Message, ex1.StackTrace, "GalleVik AddinsError")
            MsgBox("IsUserAuthenticated:- " & ex1.Message.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same login checks and Login/Logout button updates as IsUserAuthenticated, but
    ''' returns True only when the machine matches and the user is not an admin. It stores only the
    ''' user ID in TemplateDesignerData.
    ''' </summary>
    Public Function IsStandardUser() As Boolean
        Try
            Dim objAppSettings As ApplicationSettings = ApplicationSettings.GetInstance()
            objAppSettings.LoadState()

            Dim bln_RememberMe As Boolean
            Dim str_Ep As String = ""
            Dim bln_IsAdminUser As Boolean

            Try
                bln_IsAdminUser = objAppSettings.IsAdminUser
                str_Ep = objAppSettings.Authentication
                TemplateDesignerData.intUserID = objAppSettings.UserID
                Dim objDateDiff = DateDiff(DateInterval.Day, objAppSettings.LoggedInTime, Date.Now)

                If objAppSettings.UserID > 0 AndAlso objAppSettings.RememberMe AndAlso objDateDiff <= 14 Then
                    bln_RememberMe = True
                End If

                If bln_RememberMe Then
                    Globals.Ribbons.TDS.btnEnable.Label = "Logout"
                    Globals.Ribbons.TDS.btnEnable.Image = My.Resources.newdisable
                ElseIf Not objAppSettings.RememberMe Then
                    If objAppSettings.UserID > 0 AndAlso Globals.Ribbons.TDS.btnEnable.Label = "Logout" Then

                    Else
                        Globals.Ribbons.TDS.btnEnable.Label = "Login"
                        Globals.Ribbons.TDS.btnEnable.Image = My.Resources.newenable
                        Return False
                    End If

                Else
                    If objAppSettings.UserID > 0 AndAlso Globals.Ribbons.TDS.btnEnable.Label = "Logout" AndAlso objDateDiff <= 14 Then

                    Else
                        Globals.Ribbons.TDS.btnEnable.Label = "Login"
                        Globals.Ribbons.TDS.btnEnable.Image = My.Resources.newenable
                        Return False
                    End If
                End If

                TemplateDesignerData.setUrl(objAppSettings.WSType)
                If Not str_Ep Is Nothing Then
                    Dim decr = Decrypt(str_Ep)
                    Dim str() = decr.Split("|")
                    ' Only fields 0 and 1 of the decrypted string are read here; fewer than two
                    ' fields throws into the silent Catch, giving False.
                    If CompareMachineInfo(str(0), str(1)) Then
                        If Not bln_IsAdminUser Then
                            Return True
                        Else
                            Return False
                        End If

                    Else
                        Return False
                    End If
                Else
                    Return False
                End If

            Catch
            End Try
        Catch ex1 As Exception
            CommonFnct.WriteToErrorLog(ex1.Message, ex1.StackTrace, "GalleVik AddinsError")
            MsgBox("IsStandardUser:- " & ex1.Message.ToString)
        End Try
    End Function


    ''' <summary>
    ''' Removes ten characters starting at zero-based index 3, then maps each remaining character
    ''' through a fixed shift of its character code chosen by range. Upper-case letters, lower-case
    ''' letters, digits and a span of punctuation codes each move by a set amount, and any other
    ''' character is kept as it is.
    ''' </summary>
    Public Function Decrypt(ByVal icText As String) As String
        Try
            Dim ocText As String = ""
            Dim ch As String = ""
            ' Remove(3, 10) needs at least 13 characters. A shorter string throws into the Catch
            ' below, and the function then returns Nothing, which makes the caller's Split fail
            ' and its result False.
            icText = icText.Remove(3, 10)
            Dim Count As Integer = Len(icText)
            ' Mid is one-based, so k runs from 1 to the length left after the removal.
            For k As Integer = 1 To Count
                ch = Mid(icText, k, 1)
                If Asc(ch) >= 75 And Asc(ch) <= 90 Then
                    ch = Chr(Asc(ch) - 10)
                ElseIf Asc(ch) >= 65 And Asc(ch) < 75 Then
                    ch = Chr(Asc(ch) + 16)
                ElseIf Asc(ch) >= 107 And Asc(ch) <= 122 Then
                    ch = Chr(Asc(ch) - 10)
                ElseIf Asc(ch) >= 97 And Asc(ch) < 107 Then
                    ch = Chr(Asc(ch) + 16)
                ElseIf Asc(ch) >= 51 And Asc(ch) <= 57 Then
                    ch = Chr(Asc(ch) - 3)
                ElseIf Asc(ch) >= 48 And Asc(ch) <= 50 Then
                    ch = Chr(Asc(ch) + 7)
                ElseIf Asc(ch) >= 41 And Asc(ch) < 47 Then
                    ch = Chr(Asc(ch) - 8)
                ElseIf Asc(ch) >= 33 And Asc(ch) < 40 Then
                    ch = Chr(Asc(ch) + 7)
                End If
                ocText = ocText & ch
            Next
            Return ocText
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Function
    ''' <summary>
    ''' The result comes from comparing Environment.MachineName with strMachineName. If the
    ''' host-name lookup fails, or returns no addresses so that First throws, the error is logged
    ''' and shown and the function returns False.
    ''' </summary>
    Public Function CompareMachineInfo(ByVal strMachineName As String, ByVal strIpaddress As String) As Boolean
        Try
            Dim hst As String = System.Net.Dns.GetHostName
            Dim ipentry As System.Net.IPHostEntry = System.Net.Dns.GetHostByName(hst)
            Dim ipadd() As System.Net.IPAddress = ipentry.AddressList
            Dim ipaddress As String = ipadd.First.AddressFamily.ToString
            If System.Environment.MachineName.ToString = strMachineName.ToString Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds the repeatable groups from the active workbook's RepeatableGroupSheet. Row 1 of its
    ''' used range is a header. Each later row gives the name, comments, range address, offset,
    ''' orientation label and sheet name in columns 1 to 6, which become one RepeatableGroup passed
    ''' to AddRepatableGrop.
    ''' </summary>
    Public Sub ReadFromSheet()
        Try
            Dim trc As New TemplateDesignerData
            Dim Worksheetname As String = "RepeatableGroupSheet"
            If SheetExists() Then
                Dim rng As Microsoft.Office.Interop.Excel.Range = Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets("RepeatableGroupSheet").UsedRange()
                Dim l As System.Int32
                Dim m As System.Int32 = rng.Rows.Count
                ' Rows and cells are indexed relative to the used range, so they match sheet rows
                ' only when the used range starts at row 1.
                For l = 2 To m
                    Dim repeat As New RepeatableGroup
                    Dim rngRead As Microsoft.Office.Interop.Excel.Range
                    rngRead = rng.Cells(l, 1)
                    repeat.RepeatableName = rngRead.value
                    rngRead = rng.Cells(l, 2)
                    repeat.Comments = rngRead.value
                    rngRead = rng.Cells(l, 3)
                    repeat.Range = rngRead.value
                    ' Rows with an empty range cell are skipped, and the partly filled
                    ' RepeatableGroup for that row is discarded.
                    If rngRead.value Is Nothing Then Continue For
                    Dim strRange() As String = rngRead.value.ToString().Split(":")
                    rngRead = rng.Cells(l, 4)
                    repeat.Offset = rngRead.value
                    rngRead = rng.Cells(l, 5)
                    repeat.OrientationName = rngRead.value
                    rngRead = rng.Cells(l, 6)
                    repeat.SheetName = rngRead.value
                    ' Labels map to the codes VA, VR, HA and HC. Any other label, including an
                    ' empty one, is rewritten as Repeat Sheet with the code RS.
                    If repeat.OrientationName = "Vertical Array" Then
                        repeat.Orientation = "VA"
                    ElseIf repeat.OrientationName = "Vertical Rows" Then
                        repeat.Orientation = "VR"
                    ElseIf repeat.OrientationName = "Horizontal Array" Then
                        repeat.Orientation = "HA"
                    ElseIf repeat.OrientationName = "Horizontal Column" Then
                        repeat.Orientation = "HC"
                    Else
                        repeat.OrientationName = "Repeat Sheet"
                        repeat.Orientation = "RS"
                    End If
                    ' Application.Range resolves the address against the active sheet to get row
                    ' and column numbers. For example, "B3:D7" gives start row 3, column 2 and end
                    ' row 7, column 4, while a single cell "C5" gives row 5, column 3 for both
                    ' ends.
                    If strRange.Length > 1 Then
                        repeat.startRow = Globals.ThisAddIn.Application.Range(strRange(0)).Row
                        repeat.startColumn = Globals.ThisAddIn.Application.Range(strRange(0)).Column
                        repeat.EndRow = Globals.ThisAddIn.Application.Range(strRange(1)).Row
                        repeat.EndColumn = Globals.ThisAddIn.Application.Range(strRange(1)).Column
                    Else
                        repeat.startRow = Globals.ThisAddIn.Application.Range(strRange(0)).Row
                        repeat.startColumn = Globals.ThisAddIn.Application.Range(strRange(0)).Column
                        repeat.EndRow = Globals.ThisAddIn.Application.Range(strRange(0)).Row
                        repeat.EndColumn = Globals.ThisAddIn.Application.Range(strRange(0)).Column
                    End If
                    trc.AddRepatableGrop(repeat)
                Next
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox("ReadFromSheet" & ex.Message.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Uses On Error Resume Next. Reading the Name of a missing sheet raises an error, so a nonzero
    ''' Err.Number means RepeatableGroupSheet is absent; having no active workbook also reads as
    ''' absent.
    ''' </summary>
    Public Function SheetExists() As Boolean
        Dim Worksheetname As String = "RepeatableGroupSheet"
        Dim SheetName As String

        On Error Resume Next
        SheetName = Globals.ThisAddIn.Application.Worksheets(Worksheetname).Name

        If Err.Number = 0 Then
            SheetExists = True
            Exit Function
        End If

        Err.Clear()

        SheetExists = False

    End Function

    Private Sub timerRefresh_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If CheckProperty("SubmissionQueueID") Then

            End If


        Catch ex As Exception

            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
        End Try
    End Sub
    ''' <summary>
    ''' Starts one long-running background worker at startup that signals every 10 seconds.
    ''' WorkerReportsProgress must be True, or ReportProgress would throw.
    ''' </summary>
    Private Sub InitIntervalWorker()
        intervalWorker = New System.ComponentModel.BackgroundWorker()
        intervalWorker.WorkerReportsProgress = True
        AddHandler intervalWorker.DoWork, AddressOf IntervalWorker_DoWork
        AddHandler intervalWorker.ProgressChanged, AddressOf IntervalWorker_ProgressChanged
        AddHandler intervalWorker.RunWorkerCompleted, AddressOf IntervalWorker_RunWorkerCompleted
        intervalWorker.RunWorkerAsync()
    End Sub
    ''' <summary>
    ''' Runs on a thread-pool thread. It sleeps 10 seconds, then reports progress 10, so
    ''' IntervalWorker_ProgressChanged runs through the synchronization context captured when
    ''' RunWorkerAsync was called. Any exception ends the loop and is stored in e.Result for the
    ''' completed handler to log.
    ''' </summary>
    Private Sub IntervalWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            While isApplicationClosed = False
                System.Threading.Thread.Sleep(10000)
                CType(sender, System.ComponentModel.BackgroundWorker).ReportProgress(10)
            End While
        Catch ex As Exception
            e.Result = ex
        End Try
    End Sub
    ''' <summary>
    ''' Progress 10 is the only value this worker reports, and each report tries to start one
    ''' refresh pass.
    ''' </summary>
    Private Sub IntervalWorker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)
        Select Case e.ProgressPercentage
            Case 10
                RefreshWorkerStart()
        End Select
    End Sub
    ''' <summary>
    ''' Logs an exception left in e.Result by IntervalWorker_DoWork. Once this runs, the loop has
    ''' ended, so no further 10-second refreshes are triggered.
    ''' </summary>
    Private Sub IntervalWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        If TypeOf (e.Result) Is Exception Then
            Dim ex As Exception = CType(e.Result, Exception)
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            ex = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Replaced with a new worker for each refresh pass; the IsBusy check in RefreshWorkerStart
    ''' keeps at most one pass running at a time.
    ''' </summary>
    Private RefreshWorker As System.ComponentModel.BackgroundWorker
    Private Sub RefreshWorkerStart()
        ' If the previous pass is still running, for example waiting on the service, this tick is
        ' skipped rather than queued.
        If Not RefreshWorker Is Nothing AndAlso RefreshWorker.IsBusy Then Return
        RefreshWorker = New System.ComponentModel.BackgroundWorker()
        RefreshWorker.WorkerReportsProgress = True
        AddHandler RefreshWorker.DoWork, AddressOf RefreshWorker_DoWork
        AddHandler RefreshWorker.ProgressChanged, AddressOf RefreshWorker_ProgressChanged
        AddHandler RefreshWorker.RunWorkerCompleted, AddressOf RefreshWorker_RunWorkerCompleted
        RefreshWorker.RunWorkerAsync()
    End Sub


    ''' <summary>
    ''' True when the active workbook has a custom document property with this name. Indexing a
    ''' missing property raises an error, and so does having no active workbook; both land in the
    ''' Catch and give False.
    ''' </summary>
    Public Function CheckProperty(ByVal prop As String) As Boolean
        Try
            If Globals.ThisAddIn.Application.ActiveWorkbook.CustomDocumentProperties(prop) Is Nothing Then
                CheckProperty = False
            Else
                CheckProperty = True
            End If

        Catch ex As Exception

            CheckProperty = False
        End Try
        Return CheckProperty
    End Function
    ''' <summary>
    ''' Performs the same service check as ShowNewRefresh, but shows or hides the shared Information
    ''' pane itself instead of returning a result.
    ''' </summary>
    Private Sub ShowRefresh()
        Dim ds_Refresh As DataSet
        Dim intQueueID As Integer
        ' GetInstance returns an untyped Object for the configured service URL, so the two service
        ' calls below are resolved at run time.
        Dim objSupport As Object = GetInstance(ApplicationSettings.LoadWSUrl)
        Dim objTemplateDesignerData As New TemplateDesignerData
        ds_Refresh = objSupport.GetLoanApplicationInfo(CustomLBProperty("SPLBFileID"))

        ' With no loan-application rows, nothing is recorded and the pane is left unchanged.
        If ds_Refresh.Tables(0).Rows.Count > 0 Then

            If dctFileSubmissionQueue.ContainsKey(CustomLBProperty("SPLBFileID")) = False Then

                ' The submission queue ID comes from dctFileSubmissionQueue when it has an entry
                ' for this file, and otherwise from the workbook's SubmissionQueueID property.
                intQueueID = objSupport.IsOutputFaxFormDataUpdated(ds_Refresh.Tables(0).Rows(0)("ApplicationID"), CustomSubmissionProperty("SubmissionQueueID"))
            Else
                intQueueID = objSupport.IsOutputFaxFormDataUpdated(ds_Refresh.Tables(0).Rows(0)("ApplicationID"), dctFileSubmissionQueue(CustomLBProperty("SPLBFileID")))
            End If

            ' A nonzero queue ID means updated data exists for the file, so the file's status is
            ' stored as -1.
            If intQueueID Then

                If dctFileRefreshStatus.ContainsKey(CustomLBProperty("SPLBFileID")) = False Then
                    dctFileRefreshStatus.Add(CustomLBProperty("SPLBFileID"), -1)
                Else
                    dctFileRefreshStatus.Remove(CustomLBProperty("SPLBFileID"))
                    dctFileRefreshStatus.Add(CustomLBProperty("SPLBFileID"), -1)
                End If

                Try
                    ' If the pane is already visible, only the queue dictionary is updated. If
                    ' touching the pane throws, the Catch below still records the queue ID.
                    If Not Globals.Ribbons.TDS.RefreshTaskPane.Visible Then

                        Globals.Ribbons.TDS.RefreshTaskPane.Visible = True

                        TemplateDesignerData.intUpdatedSubmissionQueueID = intQueueID


                        If dctFileUpdatedSubmissionQueue.ContainsKey(CustomLBProperty("SPLBFileID")) = False Then
                            dctFileUpdatedSubmissionQueue.Add(CustomLBProperty("SPLBFileID"), intQueueID)
                        Else

                            If intQueueID <> dctFileUpdatedSubmissionQueue.Item(CustomLBProperty("SPLBFileID")) Then
                                dctFileUpdatedSubmissionQueue.Remove(CustomLBProperty("SPLBFileID"))
                                dctFileUpdatedSubmissionQueue.Add(CustomLBProperty("SPLBFileID"), intQueueID)
                            End If

                        End If
                    Else
                        If dctFileUpdatedSubmissionQueue.ContainsKey(CustomLBProperty("SPLBFileID")) = False Then


                            dctFileUpdatedSubmissionQueue.Add(CustomLBProperty("SPLBFileID"), intQueueID)
                        Else
                            If intQueueID <> dctFileUpdatedSubmissionQueue.Item(CustomLBProperty("SPLBFileID")) Then
                                dctFileUpdatedSubmissionQueue.Remove(CustomLBProperty("SPLBFileID"))
                                dctFileUpdatedSubmissionQueue.Add(CustomLBProperty("SPLBFileID"), intQueueID)
                            End If

                        End If

                    End If
                Catch ex As Exception
                    TemplateDesignerData.intUpdatedSubmissionQueueID = intQueueID

                    If dctFileUpdatedSubmissionQueue.ContainsKey(CustomLBProperty("SPLBFileID")) = False Then
                        dctFileUpdatedSubmissionQueue.Add(CustomLBProperty("SPLBFileID"), intQueueID)
                    Else

                        If intQueueID <> dctFileUpdatedSubmissionQueue.Item(CustomLBProperty("SPLBFileID")) Then
                            dctFileUpdatedSubmissionQueue.Remove(CustomLBProperty("SPLBFileID"))
                            dctFileUpdatedSubmissionQueue.Add(CustomLBProperty("SPLBFileID"), intQueueID)
                        End If

                    End If

                End Try


            Else
                ' A zero result stores status 0 and hides the pane if it is showing; errors from
                ' the pane are ignored.
                If dctFileRefreshStatus.ContainsKey(CustomLBProperty("SPLBFileID")) = False Then
                    dctFileRefreshStatus.Add(CustomLBProperty("SPLBFileID"), 0)
                Else

                    dctFileRefreshStatus.Remove(CustomLBProperty("SPLBFileID"))
                    dctFileRefreshStatus.Add(CustomLBProperty("SPLBFileID"), 0)

                End If

                Try
                    If Globals.Ribbons.TDS.RefreshTaskPane.Visible Then
                        Globals.Ribbons.TDS.RefreshTaskPane.Visible = False
                    End If
                Catch ex As Exception

                End Try


            End If
        End If

    End Sub

    ''' <summary>
    ''' Makes a worker thread wait for work done on the main thread. It sets the ByRef flag, reports
    ''' progress with the given percentage and state, then sleeps in steps of sleepTime until the
    ''' ProgressChanged handler sets the flag back to False. Because the field
    ''' waitForProgressChangedEvent is passed ByRef, the handler's write is seen here; with
    ''' sleepTime 100, the flag is polled ten times a second.
    ''' </summary>
    Private Sub ShiftControlToMainThread(ByRef flag As Boolean, ByRef backgroundWorker As System.ComponentModel.BackgroundWorker, ByRef progressPercentage As Integer, ByVal userState As Object, ByRef sleepTime As Integer)
        Dim bw As System.ComponentModel.BackgroundWorker = backgroundWorker
        flag = True
        bw.ReportProgress(progressPercentage, userState)
        While flag = True
            System.Threading.Thread.Sleep(sleepTime)
        End While
        bw = Nothing
    End Sub

    ''' <summary>
    ''' One refresh pass on a background thread. It first fetches doCheckProperty on the main
    ''' thread, then refreshes the login and button state. Then, for workbooks with
    ''' SubmissionQueueID, it asks ShowNewRefresh whether updated data exists and shows or hides the
    ''' matching Information pane.
    ''' </summary>
    Private Sub RefreshWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try

            Dim BgWorker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)

            ' Progress 1 makes RefreshWorker_ProgressChanged read the SubmissionQueueID property;
            ' this call blocks until that handler has finished.
            ShiftControlToMainThread(waitForProgressChangedEvent, BgWorker, 1, Nothing, 100)

            Loginstatus()

            If doCheckProperty Then
                If Globals.ThisAddIn.Application.Version > 14.0 Then

                    ' On versions above 14.0, the pane is looked up by the active workbook's name.
                    ' A workbook not yet registered by Application_WorkbookActivate throws here,
                    ' and the exception goes to e.Result for the completed handler to log.
                    Dim objTaskPaneRefresh As Microsoft.Office.Tools.CustomTaskPane = dctTaskPane_2013.Item(Globals.ThisAddIn.Application.ActiveWorkbook.Name)
                    ' When the first call returns False, ShowNewRefresh is called again for the
                    ' ElseIf, so in that case the service is queried twice.
                    If ShowNewRefresh() Then
                        objTaskPaneRefresh.Visible = True

                    ElseIf Not ShowNewRefresh() Then
                        objTaskPaneRefresh.Visible = False
                    End If



                    ' Returning here keeps the shared pane used on version 14.0 or lower from
                    ' being touched on later versions.
                    Return
                End If
                ' On version 14.0 or lower, the shared pane's Visible is written only when it
                ' would change.
                If ShowNewRefresh() AndAlso Not Globals.Ribbons.TDS.RefreshTaskPane.Visible Then

                    Globals.Ribbons.TDS.RefreshTaskPane.Visible = True

                ElseIf Not ShowNewRefresh() AndAlso Globals.Ribbons.TDS.RefreshTaskPane.Visible Then
                    Try
                        Globals.Ribbons.TDS.RefreshTaskPane.Visible = False
                    Catch ex As Exception

                    End Try

                End If
            Else
                Return
            End If
        Catch ex As Exception
            e.Result = ex
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Re-evaluates the stored login on every refresh pass and sets the Login/Logout button and the
    ''' five ribbon buttons. Unlike IsUserAuthenticated, it uses IsAdminUser directly and does not
    ''' decrypt anything or check the machine name.
    ''' </summary>
    Private Sub Loginstatus()


        Dim objAppSettings As ApplicationSettings = ApplicationSettings.GetInstance()
        objAppSettings.LoadState()
        Dim objDateDiff = DateDiff(DateInterval.Day, objAppSettings.LoggedInTime, Date.Now)
        If objAppSettings.UserID > 0 AndAlso objAppSettings.RememberMe AndAlso objDateDiff <= 14 Then
            Globals.Ribbons.TDS.btnEnable.Label = "Logout"
            Globals.Ribbons.TDS.btnEnable.Image = My.Resources.newdisable

            ' For a remembered login: an admin in an SPLBFileID workbook gets Add Document and
            ' View Forms, and a SampleGeneration workbook allows validation only. An admin
            ' anywhere else gets the design buttons, and every other case gets none.
            If CheckProperty("SPLBFileID") AndAlso objAppSettings.IsAdminUser Then

                Globals.Ribbons.TDS.tbDesignTemplate.Enabled = False
                Globals.Ribbons.TDS.tbValidatetemplate.Enabled = False
                Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = False

                Globals.Ribbons.TDS.tbAddDocument.Enabled = True
                Globals.Ribbons.TDS.tbViewForms.Enabled = True

            ElseIf CheckProperty("SampleGeneration") Then

                Globals.Ribbons.TDS.tbDesignTemplate.Enabled = False

                Globals.Ribbons.TDS.tbValidatetemplate.Enabled = True

                Globals.Ribbons.TDS.tbAddDocument.Enabled = False
                Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = False
                Globals.Ribbons.TDS.tbViewForms.Enabled = False
            ElseIf objAppSettings.IsAdminUser Then


                Globals.Ribbons.TDS.tbDesignTemplate.Enabled = True
                Globals.Ribbons.TDS.tbValidatetemplate.Enabled = True
                Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = True

                Globals.Ribbons.TDS.tbAddDocument.Enabled = False
                Globals.Ribbons.TDS.tbViewForms.Enabled = False

            Else
                Globals.Ribbons.TDS.tbDesignTemplate.Enabled = False
                Globals.Ribbons.TDS.tbValidatetemplate.Enabled = False
                Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = False

                Globals.Ribbons.TDS.tbAddDocument.Enabled = False
                Globals.Ribbons.TDS.tbViewForms.Enabled = False

            End If
        ElseIf Not objAppSettings.RememberMe Then
            ' Without RememberMe, a positive UserID with the button already showing Logout is
            ' taken as a live session, and everything is left unchanged. Otherwise the button
            ' reverts to Login and every button is disabled.
            If objAppSettings.UserID > 0 AndAlso Globals.Ribbons.TDS.btnEnable.Label = "Logout" Then

            Else
                Globals.Ribbons.TDS.btnEnable.Label = "Login"
                Globals.Ribbons.TDS.btnEnable.Image = My.Resources.newenable

                Globals.Ribbons.TDS.tbDesignTemplate.Enabled = False
                Globals.Ribbons.TDS.tbValidatetemplate.Enabled = False
                Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = False

                Globals.Ribbons.TDS.tbAddDocument.Enabled = False
                Globals.Ribbons.TDS.tbViewForms.Enabled = False

            End If
        Else
            ' To reach this branch, RememberMe is set but the login is older than 14 days or has
            ' no positive UserID, so this test fails too and everything is disabled.
            If objAppSettings.UserID > 0 AndAlso Globals.Ribbons.TDS.btnEnable.Label = "Logout" AndAlso objDateDiff <= 14 Then

            Else
                Globals.Ribbons.TDS.btnEnable.Label = "Login"
                Globals.Ribbons.TDS.btnEnable.Image = My.Resources.newenable
                Globals.Ribbons.TDS.tbDesignTemplate.Enabled = False
                Globals.Ribbons.TDS.tbValidatetemplate.Enabled = False
                Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = False

                Globals.Ribbons.TDS.tbAddDocument.Enabled = False
                Globals.Ribbons.TDS.tbViewForms.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks the service whether the active workbook's file has updated data. A nonzero queue ID is
    ''' stored with status -1 and gives True; zero is stored with status 0 and gives False. With no
    ''' loan-application rows, it returns False and records nothing.
    ''' </summary>
    Private Function ShowNewRefresh() As Boolean
        Dim ds_Refresh As DataSet
        Dim intQueueID As Integer
        Dim objSupport As Object = GetInstance(ApplicationSettings.LoadWSUrl)
        Dim objTemplateDesignerData As New TemplateDesignerData

        ' CustomLBProperty yields the SPLBFileID value as an Object, which is converted to String
        ' wherever it is used as a dictionary key.
        ds_Refresh = objSupport.GetLoanApplicationInfo(CustomLBProperty("SPLBFileID"))

        If ds_Refresh.Tables(0).Rows.Count > 0 Then


            If dctFileSubmissionQueue.ContainsKey(CustomLBProperty("SPLBFileID")) = False Then

                intQueueID = objSupport.IsOutputFaxFormDataUpdated(ds_Refresh.Tables(0).Rows(0)("ApplicationID"), CustomSubmissionProperty("SubmissionQueueID"))
            Else
                intQueueID = objSupport.IsOutputFaxFormDataUpdated(ds_Refresh.Tables(0).Rows(0)("ApplicationID"), dctFileSubmissionQueue(CustomLBProperty("SPLBFileID")))
            End If


            ' An Integer used in an If counts as True when it is nonzero; for example, 42 is
            ' stored as the updated queue ID, while 0 leads to the False branch.
            If intQueueID Then

                If dctFileRefreshStatus.ContainsKey(CustomLBProperty("SPLBFileID")) = False Then
                    dctFileRefreshStatus.Add(CustomLBProperty("SPLBFileID"), -1)
                Else
                    dctFileRefreshStatus.Remove(CustomLBProperty("SPLBFileID"))
                    dctFileRefreshStatus.Add(CustomLBProperty("SPLBFileID"), -1)
                End If

                TemplateDesignerData.intUpdatedSubmissionQueueID = intQueueID

                ' Remove followed by Add replaces the entry, while an equal ID leaves it
                ' untouched.
                If dctFileUpdatedSubmissionQueue.ContainsKey(CustomLBProperty("SPLBFileID")) = False Then
                    dctFileUpdatedSubmissionQueue.Add(CustomLBProperty("SPLBFileID"), intQueueID)
                Else
                    If intQueueID <> dctFileUpdatedSubmissionQueue.Item(CustomLBProperty("SPLBFileID")) Then
                        dctFileUpdatedSubmissionQueue.Remove(CustomLBProperty("SPLBFileID"))
                        dctFileUpdatedSubmissionQueue.Add(CustomLBProperty("SPLBFileID"), intQueueID)
                    End If

                End If
                Return True
            Else
                If dctFileRefreshStatus.ContainsKey(CustomLBProperty("SPLBFileID")) = False Then
                    dctFileRefreshStatus.Add(CustomLBProperty("SPLBFileID"), 0)
                Else

                    dctFileRefreshStatus.Remove(CustomLBProperty("SPLBFileID"))
                    dctFileRefreshStatus.Add(CustomLBProperty("SPLBFileID"), 0)

                End If
                Return False

            End If
        End If
    End Function

    ''' <summary>
    ''' Runs work that the refresh worker needs done on the main thread; progress 1 reads the
    ''' SubmissionQueueID property into doCheckProperty.
    ''' </summary>
    Private Sub RefreshWorker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)

        Try
            Select Case e.ProgressPercentage
                Case 1
                    doCheckProperty = CheckProperty("SubmissionQueueID")

                Case 2

                    Dim boolResult As Boolean = CType(e.UserState, System.Boolean)

            End Select
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
        Finally
            ' Cleared even after an error, because this is what releases the worker waiting in
            ' ShiftControlToMainThread.
            waitForProgressChangedEvent = False
        End Try

    End Sub

    ''' <summary>
    ''' Logs an exception stored in e.Result by RefreshWorker_DoWork; a pass that ended normally
    ''' leaves Result empty.
    ''' </summary>
    Private Sub RefreshWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        If TypeOf (e.Result) Is Exception Then
            Dim ex As Exception = CType(e.Result, Exception)
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            ex = Nothing
        End If
        Try

        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
        End Try


    End Sub
    ''' <summary>
    ''' Returns the value of the active workbook's named custom document property as an untyped
    ''' Object. When the property or the workbook is missing, the error is logged and Nothing is
    ''' returned.
    ''' </summary>
    Function CustomLBProperty(ByVal prop As String)
        Try
            CustomLBProperty = Globals.ThisAddIn.Application.ActiveWorkbook.CustomDocumentProperties(prop)
            CustomLBProperty = CustomLBProperty.value

        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")

        End Try

    End Function

    ''' <summary>
    ''' Performs the same lookup as CustomLBProperty and is used for the SubmissionQueueID property.
    ''' </summary>
    Function CustomSubmissionProperty(ByVal prop As String)
        Try

            CustomSubmissionProperty = Globals.ThisAddIn.Application.ActiveWorkbook.CustomDocumentProperties(prop)
            CustomSubmissionProperty = CustomSubmissionProperty.value
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")

        End Try

    End Function

    ''' <summary>
    ''' When True, the next single-cell change is treated as a drop: Application_SheetChange merges
    ''' it into the cell's previous formula and then clears this flag.
    ''' </summary>
    Friend dragTriggered As Boolean

    Private Sub Application_SheetChange(ByVal Sh As Object, ByVal Target As Microsoft.Office.Interop.Excel.Range) Handles Application.SheetChange
        'Avoid infinite loop
        If Target.Cells.Count = 1 And dragTriggered Then
            ' Events are switched off so that the Undo and the two writes below do not raise
            ' SheetChange again.
            Globals.ThisAddIn.Application.EnableEvents = False
            Dim val As String = Target.Formula
            ' Undo restores the cell's previous content, so the formula read next is the old one,
            ' while val holds the dropped one.
            Application.Undo()
            Dim change As String = Target.Formula
            ' For example, a cell holding "=A1" that receives "B1" ends up as "=A1+B1"; if the
            ' cell was empty, it simply gets "B1".
            If Not change Is Nothing AndAlso change <> "" Then
                Target.Formula = change + "+" + val
            Else
                Target.Value = val
            End If
            Globals.ThisAddIn.Application.EnableEvents = True
            ' Cleared so that only the one change following the drag is merged.
            dragTriggered = False
        End If
    End Sub


    ''' <summary>
    ''' Forgets the closing file's per-file state. The property checks read the active workbook,
    ''' while the dictionaries used on versions above 14.0 are cleared by the closing workbook's
    ''' name.
    ''' </summary>
    Private Sub Application_WorkbookBeforeClose(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook, ByRef Cancel As Boolean) Handles Application.WorkbookBeforeClose
        Try

            If CheckProperty("SPLBFileID") Then
                dctFileUpdatedSubmissionQueue.Remove(CustomLBProperty("SPLBFileID"))
                dctFileSubmissionQueue.Remove(CustomLBProperty("SPLBFileID"))
                dctFileRefreshStatus.Remove(CustomLBProperty("SPLBFileID"))
                ' On version 14.0 or lower, the shared Information pane is hidden. Later versions
                ' drop the workbook's pane entries, so Application_WorkbookActivate creates a new
                ' pane if the workbook is opened again.
                If Globals.ThisAddIn.Application.Version <= 14.0 Then
                    If Not Globals.Ribbons.TDS.RefreshTaskPane Is Nothing Then
                        Globals.Ribbons.TDS.RefreshTaskPane.Visible = False
                    End If
                Else
                    dctTaskPane_2013.Remove(Wb.Name)
                    dctRefeshstatus_2013.Remove(Wb.Name)
                End If
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")

            MsgBox(ex.Message.ToString)
        End Try

    End Sub
    Private Sub Application_WorkbookOpen(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook) Handles Application.WorkbookOpen

        Try
            ' Each open reruns Display, which sets the buttons and restarts the login timer.
            Display()
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")

            MsgBox("Application_WorkbookOpen" & ex.Message.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' On versions above 14.0, the first activation of an SPLBFileID workbook creates its own
    ''' Information pane, docked at the top and 60 high, and registers it by workbook name so later
    ''' activations reuse it. The buttons are then set with Load_2013; older versions go straight to
    ''' Load.
    ''' </summary>
    Private Sub Application_WorkbookActivate(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook) Handles Application.WorkbookActivate
        Try
            If Globals.ThisAddIn.Application.Version > 14.0 Then
                If (CheckProperty("SPLBFileID")) AndAlso Not dctRefeshstatus_2013.ContainsKey(Globals.ThisAddIn.Application.ActiveWorkbook.Name) Then
                    Dim objTaskPanerefresh As Microsoft.Office.Tools.CustomTaskPane = CustomTaskPanes.Add(Globals.Ribbons.TDS.objRefreshToolbar, "Information")
                    objTaskPanerefresh.DockPosition = Microsoft.Office.Core.MsoCTPDockPosition.msoCTPDockPositionTop
                    objTaskPanerefresh.DockPositionRestrict = Microsoft.Office.Core.MsoCTPDockPositionRestrict.msoCTPDockPositionRestrictNoChange
                    objTaskPanerefresh.Height = 60
                    ' Both dictionaries take the same key; the ContainsKey test above keeps Add
                    ' from throwing on a name that is already present.
                    dctRefeshstatus_2013.Add(Globals.ThisAddIn.Application.ActiveWorkbook.Name, Globals.ThisAddIn.Application.ActiveWorkbook.Name)
                    dctTaskPane_2013.Add(Globals.ThisAddIn.Application.ActiveWorkbook.Name, objTaskPanerefresh)
                End If
                Load_2013()

            Else

                Load()
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox("Application_WorkbookActivate:" & ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Clears all per-file and per-workbook state, disposes the panes and their hosted controls,
    ''' and detaches the worker handlers so that no further progress or completion events reach this
    ''' add-in.
    ''' </summary>
    Private Sub ThisAddIn_Shutdown() Handles Me.Shutdown
        Try
            TemplateDesignerData.arrrepeatablegroup.Clear()
            dctFileUpdatedSubmissionQueue.Clear()
            dctFileSubmissionQueue.Clear()
            dctFileRefreshStatus.Clear()
            ' On version 14.0 or lower, both shared panes were created at startup and are disposed
            ' here; later versions have only dictionary entries to clear.
            If Globals.ThisAddIn.Application.Version <= 14.0 Then
                Globals.Ribbons.TDS.RepetableGroupTaskPane.Dispose()
                Globals.Ribbons.TDS.RefreshTaskPane.Dispose()
            Else
                dctRefeshstatus_2013.Clear()
                dctTaskPane_2013.Clear()
            End If
            Globals.Ribbons.TDS.objFormFieldData.Dispose()
            Globals.Ribbons.TDS.objRefreshToolbar.Dispose()
            If Not RefreshWorker Is Nothing Then
                RemoveHandler RefreshWorker.DoWork, AddressOf RefreshWorker_DoWork
                RemoveHandler RefreshWorker.ProgressChanged, AddressOf RefreshWorker_ProgressChanged
                RemoveHandler RefreshWorker.RunWorkerCompleted, AddressOf RefreshWorker_RunWorkerCompleted
                RefreshWorker = Nothing
            End If
            If Not intervalWorker Is Nothing Then
                RemoveHandler intervalWorker.DoWork, AddressOf IntervalWorker_DoWork
                RemoveHandler intervalWorker.ProgressChanged, AddressOf IntervalWorker_ProgressChanged
                RemoveHandler intervalWorker.RunWorkerCompleted, AddressOf IntervalWorker_RunWorkerCompleted
                intervalWorker = Nothing
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try

    End Sub

    Private Sub ThisAddIn_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed

        ' Clears the shared repeatable-group list again when the add-in object itself is disposed.
        TemplateDesignerData.arrrepeatablegroup.Clear()
    End Sub

    'Handler gets called for every validation failure or warning
    'To distinguish errors from warnings, check the ValidationEventArgs.Severity property, 
    ' or the XmlSeverityType passed as the first argument to this callback.
    Private Shared Sub ValidationCallback(ByVal sender As Object, ByVal args As System.Xml.Schema.ValidationEventArgs)
        If args.Severity = System.Xml.Schema.XmlSeverityType.Warning Then

            Console.Write("WARNING: ")
        ElseIf args.Severity = System.Xml.Schema.XmlSeverityType.Error Then

            Console.Write("ERROR: ")
        End If

        Console.WriteLine(args.Message)
    End Sub


    ''' <summary>
    ''' Hides a workbook's own Information pane when one of its windows loses activation. Workbooks
    ''' without an entry, which includes every workbook on version 14.0 or lower, are ignored.
    ''' </summary>
    Private Sub Application_WindowDeactivate(Wb As Microsoft.Office.Interop.Excel.Workbook, Wn As Microsoft.Office.Interop.Excel.Window) Handles Application.WindowDeactivate
        If dctRefeshstatus_2013.ContainsKey(Wb.Name) Then
            Dim objTaskPaneRefresh As Microsoft.Office.Tools.CustomTaskPane = dctTaskPane_2013(Wb.Name)
            objTaskPaneRefresh.Visible = False
        End If

    End Sub


End Class
