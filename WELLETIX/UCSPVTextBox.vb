' A Windows Forms user control whose designer part creates a component container, puts a tooltip
' in it and gives the control a font-scaled 38 by 21 size. The rest declares the control's state:
' a hosted text box, reference and template-field objects, labels for reference, drop and date
' buttons, plus and minus images read from embedded resources, and two flag properties kept in
' backing fields.
Option Strict On
Option Explicit On

Imports PVPLibrary
Imports System.Windows.Forms
Imports System.Drawing


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class UCSPVTextBox
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Calling InitializeComponent here means components and ToolTip1 exist as soon as construction
    ''' returns.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the container throws.
        Try
            ' Only an explicit Dispose (disposing True) releases the container; a False call goes
            ' straight to the base.
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'UCSPVTextBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "UCSPVTextBox"
        Me.Size = New System.Drawing.Size(38, 21)
        Me.ResumeLayout(False)

    End Sub

#End Region
    Public ParentName As String
    Public _FaxRowNumber As Integer
    Public BlnMulti As Boolean
    Public DataType As Integer
    Public objTemplateField As RENVIVANTemplateField
    Private objRefButton As New Label
    Private strValue As String = ""
    Private intOperation As Integer
    Private strPopButton As String = "N"
    Private objDropButton As New Label
    Private objDateButton As New Label
    Private blnPopulate As Boolean = False
    Private IntCOuntAdded As Integer = 0
    ''' <summary>
    ''' These initializers run while the control is constructed; if a named resource is absent the
    ''' stream is Nothing, Bitmap throws, and construction fails.
    ''' </summary>
    Private imgMinus As Image = New System.Drawing.Bitmap(Me.GetType.Assembly.GetManifestResourceStream("WELLETIX.RefMinus.gif"))
    Private imgPlus As Image = New System.Drawing.Bitmap(Me.GetType.Assembly.GetManifestResourceStream("WELLETIX.RefPlus.gif"))
    Public ObjTextBox As System.Windows.Forms.TextBox
    Public ObjRef As RENVIVANReference
    Private strFaxDwpCode As String = ""
    Private BoolShiftKeyPressed As Boolean = False
    ''' <summary>Set by DetectKeyPress where a key should give the field a reference; the reference is made as the
    ''' key's character arrives (ObjTextBox_KeyPress).</summary>
    Private blnCreateReference As Boolean = False
    Private objInfLabel As System.Windows.Forms.Label
    Private _freeze As Boolean
    Private strString As String
    Private StrNumber As String
    Private CntValue As Integer
    Public PanelRow As WELLETIX.UCSPVCollapsePanelNew.PanelFaxRow
    Public ControlPrpts As WELLETIX.UCSPVCollapsePanelNew.ControlProperties
    Private objMuniBondInfo As System.Windows.Forms.Label
    Private _StateNonTaxableByUser As Boolean
    ''' <summary>
    ''' Get and Set only read and write _freeze, raising no event.
    ''' </summary>
    Public Property Freeze() As Boolean
        Get
            Return _freeze
        End Get
        Set(ByVal Value As Boolean)
            _freeze = Value
        End Set
    End Property
    ''' <summary>
    ''' Same plain backing-field pattern as Freeze, stored in _StateNonTaxableByUser.
    ''' </summary>
    Public Property StateNonTaxableByUser() As Boolean
        Get
            Return _StateNonTaxableByUser
        End Get
        Set(ByVal Value As Boolean)
            _StateNonTaxableByUser = Value
        End Set
    End Property

End Class
