' Lays out and holds the state of one verification window. The designer code stacks a toolbar
' panel, an ID-verification panel and a main panel above a status strip. The main panel is split
' into a source-document area on top and an input form below. Other parts of the partial class
' share the fields declared here, and most properties simply pass a backing field through. Timers
' and the error provider are owned by the components container, so disposing the form releases
' them. When the form is disposed, it forces a garbage collection and clears two shared flags.
Option Strict Off
Option Explicit On 

Imports PVPLibrary.WebServiceMarshal
Imports EvriFen
Imports PVPLibrary


Partial Public Class RENVIVANContainer
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Builds every control through InitializeComponent, and the string constructor chains to this
    ''' one.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The window for one launch: the user comes from the launch string.
    ''' </summary>
    Public Sub New(ByVal strCommandLineParam As String)
        ' Must run first so the panels, timers and status labels exist by the time
        ' SetCommandLineParameters is called.
        Me.New()
        SetCommandLineParameters(strCommandLineParam)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Every timer and the ErrorProvider are created with this container, so disposing it in
    ''' Dispose stops and releases all of them together.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents pnlIDVerification As System.Windows.Forms.Panel
    ''' <summary>
    ''' Docking runs from the last control added back to the first, so the status strip takes the
    ''' bottom (y 599), the toolbar takes y 0 to 30, ID verification takes 30 to 60, and pnlMain
    ''' fills from 60 with height 539. Inside pnlMain the source document is 312 high, the splitter
    ''' 3, and the input form fills the remaining 539 - 315 = 224.
    ''' </summary>
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pnlSourceDoc As System.Windows.Forms.Panel
    Friend WithEvents pnlInputForm As System.Windows.Forms.Panel
    Friend WithEvents Timer_PageChange As System.Windows.Forms.Timer
    Friend WithEvents Timer_Field As System.Windows.Forms.Timer
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    ''' <summary>
    ''' The interval is 30000 ms, so this timer ticks every 30 seconds while enabled;
    ''' Timer_PageChange, Timer_Field, Timer_RDCLoad and Timer_Refresh get no interval here and keep
    ''' the default of 100 ms.
    ''' </summary>
    Friend WithEvents Timer_RDCstatus As System.Windows.Forms.Timer
    Friend WithEvents Timer_RDCLoad As System.Windows.Forms.Timer
    Friend WithEvents Timer_Refresh As System.Windows.Forms.Timer
    ''' <summary>
    ''' The interval is 900000 ms, so it ticks every 15 minutes while enabled.
    ''' </summary>
    Friend WithEvents Timer_AutoSave As System.Windows.Forms.Timer
    Friend WithEvents ToolStripStatusLabelSaving As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabelLocked As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' This is a plain status label, not a split button, so it has no drop-down; its text is five
    ''' spaces in a fixed 22-pixel slot.
    ''' </summary>
    Friend WithEvents ToolStripSplitButton1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pnlToolbar As System.Windows.Forms.Panel
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RENVIVANContainer))
        Me.pnlToolbar = New System.Windows.Forms.Panel
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.pnlIDVerification = New System.Windows.Forms.Panel
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.pnlInputForm = New System.Windows.Forms.Panel
        Me.pnlSourceDoc = New System.Windows.Forms.Panel
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabelSaving = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripSplitButton1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabelLocked = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.Timer_PageChange = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_Field = New System.Windows.Forms.Timer(Me.components)
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Timer_RDCstatus = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_RDCLoad = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_Refresh = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_AutoSave = New System.Windows.Forms.Timer(Me.components)
        Me.pnlMain.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlToolbar
        '
        Me.pnlToolbar.BackColor = System.Drawing.SystemColors.Control
        Me.pnlToolbar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlToolbar.Location = New System.Drawing.Point(0, 0)
        Me.pnlToolbar.Name = "pnlToolbar"
        Me.pnlToolbar.Size = New System.Drawing.Size(1028, 30)
        Me.pnlToolbar.TabIndex = 3
        '
        'Splitter1
        '
        Me.Splitter1.BackColor = System.Drawing.Color.Silver
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(0, 312)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(1028, 3)
        Me.Splitter1.TabIndex = 0
        Me.Splitter1.TabStop = False
        '
        'pnlIDVerification
        '
        Me.pnlIDVerification.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlIDVerification.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlIDVerification.Location = New System.Drawing.Point(0, 30)
        Me.pnlIDVerification.Name = "pnlIDVerification"
        Me.pnlIDVerification.Size = New System.Drawing.Size(1028, 30)
        Me.pnlIDVerification.TabIndex = 4
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.SystemColors.Control
        Me.pnlMain.Controls.Add(Me.pnlInputForm)
        Me.pnlMain.Controls.Add(Me.Splitter1)
        Me.pnlMain.Controls.Add(Me.pnlSourceDoc)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 60)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(1028, 539)
        Me.pnlMain.TabIndex = 5
        '
        'pnlInputForm
        '
        Me.pnlInputForm.BackColor = System.Drawing.SystemColors.Control
        Me.pnlInputForm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlInputForm.Location = New System.Drawing.Point(0, 315)
        Me.pnlInputForm.Name = "pnlInputForm"
        Me.pnlInputForm.Size = New System.Drawing.Size(1028, 224)
        Me.pnlInputForm.TabIndex = 1
        '
        'pnlSourceDoc
        '
        Me.pnlSourceDoc.BackColor = System.Drawing.SystemColors.Control
        Me.pnlSourceDoc.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSourceDoc.Location = New System.Drawing.Point(0, 0)
        Me.pnlSourceDoc.Name = "pnlSourceDoc"
        Me.pnlSourceDoc.Size = New System.Drawing.Size(1028, 312)
        Me.pnlSourceDoc.TabIndex = 1
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabelSaving, Me.ToolStripSplitButton1, Me.ToolStripStatusLabelLocked, Me.ToolStripStatusLabel2})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 599)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1028, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(891, 17)
        Me.ToolStripStatusLabel1.Spring = True
        Me.ToolStripStatusLabel1.Tag = "Press F11 to view column totals"
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabelSaving
        '
        Me.ToolStripStatusLabelSaving.Name = "ToolStripStatusLabelSaving"
        Me.ToolStripStatusLabelSaving.Size = New System.Drawing.Size(0, 17)
        Me.ToolStripStatusLabelSaving.Tag = "Show Save"
        '
        'ToolStripSplitButton1
        '
        Me.ToolStripSplitButton1.Name = "ToolStripSplitButton1"
        Me.ToolStripSplitButton1.Size = New System.Drawing.Size(22, 17)
        Me.ToolStripSplitButton1.Text = "     "
        '
        'ToolStripStatusLabelLocked
        '
        Me.ToolStripStatusLabelLocked.Name = "ToolStripStatusLabelLocked"
        Me.ToolStripStatusLabelLocked.Size = New System.Drawing.Size(0, 17)
        Me.ToolStripStatusLabelLocked.Tag = "ShowLocked"
        Me.ToolStripStatusLabelLocked.ToolTipText = "dgdfgdg"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.AutoSize = False
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(100, 17)
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'Timer_RDCstatus
        '
        Me.Timer_RDCstatus.Interval = 30000
        '
        'Timer_AutoSave
        '
        Me.Timer_AutoSave.Interval = 900000
        '
        'RENVIVANContainer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1028, 621)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlIDVerification)
        Me.Controls.Add(Me.pnlToolbar)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "RENVIVANContainer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GalleVik Verification"
        Me.pnlMain.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    ''' <summary>
    ''' Managed components are released only when disposing is True, so a finalizer call skips the
    ''' container and goes straight to the base, which disposes the child controls.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)

        If disposing Then
            ' The check guards against Dispose running before InitializeComponent created the
            ' container.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)

    End Sub

#End Region


    'Declaring global variable for operation type
    Private enmOperationType As OperationTypeEnum
    ''' <summary>
    ''' Matches the form's initial Text set in InitializeComponent.
    ''' </summary>
    Private strHeading As String = "GalleVik Verification"
    'Declaring a global variable for selected ocr template
    Private objSelectedOCRTemplate As SPVOCRTemplate
    Private objSelectedTemplate As RENVIVANTemplate
    'Declaring a global variable for Selected page index
    Private intSelectedPageIndex As Integer
    'Declaring a global variable for Selected OCRTeamplate Index
    Private intSelectedOCRTemplateIndex As Integer
    'Declare slobal vaiable for from service center
    Private blnFromServiceCenter As Boolean = False
    'Declare slobal vaiable for Dua monitor mode
    Public blnDualMonitorMode As Boolean = False


    'Declare a gloabal variable for additional template field
    Private objAddTemplateField As RENVIVANTemplateField

    'Variable for setting diag mode
    Private blnDignostics As Boolean

    'Variable for setting superceded mode
    Private blnIsSuperceded As Boolean

    'for programatically saving
    Public blnSaved As Boolean

    Private blnInCorrection As Boolean

    Public objEngagement As Engagement
    Public strRDCActivity As String = ""

    'To submit the batch to DE when we hit the SP in auto mode in embedded mode
    Public blnSubmitRDC As Boolean
    Private objNextReference As RENVIVANReference

    Public CachingKey As String
    Public IsRDCDisabled As Boolean
    Public TempArea As String

    Private intUserID As Integer
    Private strUserDomain As String
    Private strUserName As String
    Public strTempArea As String
    Public ImageCachePath As String
    Public objDropDownList As DropDownList

    Public PageDownloadThread As Threading.Thread
    Private objLabelRDC As Label


    Public objTB As UCSPVToolbar
    Public objIV As UCIDVerification
    Private objSDLocal As UCSPVSourceDoc
    Public objIF As UCSPVInputFormNew
    Public objSelTextBox As UCSPVTextBox
    Public ObjSelDropDown As UCSPVDropDown
    Public ObjSelCheckBox As UCSPVCheckBox
    Public ObjSelRef As RENVIVANReference
    ' Variable for maintains the page change fromm PC & toolbar
    Public blnPageChangeMode As Boolean

    'To store server date and time
    Private dtmServerTime As Date = DateAdd(DateInterval.Minute, -720, Date.Now)
    'To store the Local date and time
    Private dtmLocalTime As Date = Date.Now
    Private strStickyNote As String = ""

    ''' <summary>
    ''' Both toggles start off for each new window.
    ''' </summary>
    Public IsIncorrectSSN_ON As Boolean = False
    Public IsBokmarkOnly_ON As Boolean = False
    Private objUCSPVQueueWaiting As UCSPVQueueWaiting
    Public AutoRefreshRENVIVANThread As Threading.Thread
    Public blnIsPageSendToDataEntryInProgres As Boolean ' Variable for maintains the page change fromm PC & toolbar

    ''' <summary>
    ''' Starts True, unlike the other flags here, which start False.
    ''' </summary>
    Private blnTimerRDCStatusEnabled As Boolean = True  ''APP - 117
    Private strRDCPageID As String = ""  ''APP - 117

    Public blnIsAnyValidationFailed As Boolean = False
    Public StrRENVIVANPolicyURL As String
    Public blnPopulatevalue As Boolean = False
    Private objSelectedOCRTypeVaration As RENVIVANTypeVariation
    Private _FaxRowNumberAdd As Integer
    Public IntFrom As Integer
    Public IntTo As Integer
    ''' <summary>
    ''' Values follow the inline key: 0 not set, 1 permanent delete, 2 make available; it starts at
    ''' 0.
    ''' </summary>
    Public IntPermanentDelete As Integer = 0 '0-Not Set,1-Permanent Delete,2-Make Available
    Public dsMuniBondMasters As DataSet
    Public dsTaxExemptCodes As DataSet
    Public ObjMuniBondLogic As MuniBondLogic
    Public _ShowMoveToButton As Boolean
    Public StrForeignTax As String
    Public StrForeignTaxField As String
    Public IntForeignTax As Integer
    Public BlnForeignTax As Boolean = False
    Public IntForeignTaxPage As Integer
    Public IntForeignTaxStart As Integer

    Private BlnDisplayFT As Boolean = False

    Private objScreen As Screen

    ''' <summary>
    ''' Created together with the form, and the SourceDocChildren property has no setter, so outside
    ''' callers can change its contents but cannot replace it.
    ''' </summary>
    Private objSDChildCollection As New SourceDocChildCollection

    Private objSDNew As UCSPVSourceDoc

    Public Property FaxRowNumberAdd() As Integer
        Get
            Return _FaxRowNumberAdd
        End Get
        Set(ByVal Value As Integer)
            _FaxRowNumberAdd = Value
        End Set
    End Property
    '------------ Public Property ------------

    Public Property OperationType() As OperationTypeEnum
        Get
            Return enmOperationType
        End Get
        Set(ByVal Value As OperationTypeEnum)
            enmOperationType = Value
        End Set
    End Property
    Public Property SelectedTemplate() As RENVIVANTemplate
        Get
            Return objSelectedTemplate
        End Get
        Set(ByVal Value As RENVIVANTemplate)
            objSelectedTemplate = Value
        End Set
    End Property
    Public Property SelectedOCRTemplate() As SPVOCRTemplate
        Get
            Return objSelectedOCRTemplate
        End Get
        Set(ByVal Value As SPVOCRTemplate)
            objSelectedOCRTemplate = Value
        End Set
    End Property
    Public Property SelectedOCRTemplateIndex() As Integer
        Get
            Return intSelectedOCRTemplateIndex
        End Get
        Set(ByVal Value As Integer)
            intSelectedOCRTemplateIndex = Value
        End Set
    End Property

    Public Property SelectedPageIndex() As Integer
        Get
            Return intSelectedPageIndex
        End Get
        Set(ByVal Value As Integer)
            intSelectedPageIndex = Value
        End Set

    End Property
    'Set the invoked from service center property
    Public Property FromServiceCenter() As Boolean
        Get
            Return blnFromServiceCenter
        End Get
        Set(ByVal Value As Boolean)
            blnFromServiceCenter = Value
        End Set
    End Property
    'Gets additional template field to be displayed
    Public Property AddTemplateField() As RENVIVANTemplateField
        Get
            Return objAddTemplateField
        End Get
        Set(ByVal Value As RENVIVANTemplateField)
            objAddTemplateField = Value
        End Set
    End Property

    Public Property IsSupercededPage() As Boolean
        Get
            Return blnIsSuperceded
        End Get
        Set(ByVal Value As Boolean)
            blnIsSuperceded = Value
        End Set
    End Property

    Public Property AddStickyNote() As String
        Get
            Return strStickyNote
        End Get
        Set(ByVal Value As String)
            strStickyNote = Value
        End Set
    End Property
    Public Property SelectedOCRTypeVariation() As RENVIVANTypeVariation
        Get
            Return objSelectedOCRTypeVaration
        End Get
        Set(ByVal Value As RENVIVANTypeVariation)
            objSelectedOCRTypeVaration = Value
        End Set
    End Property
    Public ReadOnly Property SourceDocChildren() As SourceDocChildCollection
        Get
            Return objSDChildCollection
        End Get
    End Property
    ''' <summary>
    ''' Returns the replacement viewer while it is alive. Once it is Nothing or disposed, the getter
    ''' rewrites objSDNew to objSDLocal, so callers fall back to the local viewer. The result is
    ''' Nothing only if objSDLocal is also Nothing.
    ''' </summary>
    Public Property objSD() As UCSPVSourceDoc
        Get
            If Me.objSDNew Is Nothing OrElse objSDNew.IsDisposed Then
                objSDNew = objSDLocal
            End If
            Return objSDNew
        End Get
        Set(ByVal value As UCSPVSourceDoc)
            objSDNew = value
        End Set
    End Property

    '''''''''''''''''''''''''''''''''''''''''
    '   Property hold the current zoom percentage
    '''''''''''''''''''''''''''''''''''''''''
    Public ReadOnly Property CurrentZoomPercent() As Integer
        Get
            ' Reads objSDLocal directly rather than objSD, so it reports the local viewer's zoom
            ' even while a replacement is set, and it throws if objSDLocal is Nothing.
            Return objSDLocal.intCurrZoom
        End Get
    End Property

    '''''''''''''''''''''''''''''''''''''''''
    '   Event dispose the data on new
    '''''''''''''''''''''''''''''''''''''''''
    Private Sub RENVIVANContainer_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Collects and then waits for finalizers so objects released by Dispose are finalized now.
        ' Any exception is swallowed so the flag reset below still runs.
        Try
            GC.Collect()
            GC.WaitForPendingFinalizers()
        Catch Exp As Exception
        End Try
        ' These CommonCode flags are shared beyond this instance, so clearing them lets the next
        ' window start with both False.
        CommonCode.blnFirstclickP = False
        CommonCode.blnMoveNextPageP = False

    End Sub
End Class
