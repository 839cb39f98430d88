' Stand-in for VSTO's ribbon designer types (Microsoft.Office.Tools.Ribbon): VSTO and Office's ribbon can't be had
' here. A ribbon holds tabs, groups and controls as its designer code adds them; the program that plays Excel
' (stubs/ExcelHost) shows the controls and raises their Click events.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Microsoft.Office.Core

Namespace Microsoft.Office.Tools.Ribbon

    Public Delegate Sub RibbonControlEventHandler(sender As Object, e As RibbonControlEventArgs)
    Public Delegate Sub RibbonUIEventHandler(sender As Object, e As RibbonUIEventArgs)

    Public Class RibbonControlEventArgs
        Inherits EventArgs

        Friend Sub New(control As RibbonControl)
            Me.Control = control
        End Sub

        Public ReadOnly Property Control As RibbonControl

    End Class

    Public Class RibbonUIEventArgs
        Inherits EventArgs

        Friend Sub New(ribbonUI As Object)
            Me.RibbonUI = ribbonUI
        End Sub

        Public ReadOnly Property RibbonUI As Object

    End Class

    Public Interface IRibbonExtension
    End Interface

    Public Enum RibbonControlIdType
        Custom = 0
        Office = 1
    End Enum

    Public Class RibbonControlId

        Public Property ControlIdType As RibbonControlIdType
        Public Property OfficeId As String

    End Class

    ''' <summary>Makes the ribbon parts for the designer code and keeps the add-in's ribbons.</summary>
    Public Class RibbonFactory

        Private ReadOnly _owner As Factory
        Private ReadOnly _ribbons As New List(Of RibbonBase)

        Friend Sub New(owner As Factory)
            _owner = owner
        End Sub

        ''' <summary>
        ''' In VSTO the ribbon tabs, groups and controls are interfaces that only the factory can
        ''' make; in this stub they are plain classes with public constructors, so code can also
        ''' make them with New.
        ''' </summary>
        Public Function CreateRibbonTab() As RibbonTab
            Return New RibbonTab()
        End Function

        Public Function CreateRibbonGroup() As RibbonGroup
            Return New RibbonGroup()
        End Function

        Public Function CreateRibbonButton() As RibbonButton
            Return New RibbonButton()
        End Function

        Public Function CreateRibbonToggleButton() As RibbonToggleButton
            Return New RibbonToggleButton()
        End Function

        Public Function CreateRibbonSeparator() As RibbonSeparator
            Return New RibbonSeparator()
        End Function

        Public Function CreateRibbonLabel() As RibbonLabel
            Return New RibbonLabel()
        End Function

        Friend Sub Register(ribbon As RibbonBase)
            If Not _ribbons.Contains(ribbon) Then _ribbons.Add(ribbon)
        End Sub

        ''' <summary>The add-in's ribbon of that class, made when it is asked for first.</summary>
        Friend Function Find(type As Type) As RibbonBase
            Dim found = _ribbons.FirstOrDefault(Function(r) type.IsInstanceOfType(r))
            If found Is Nothing Then found = DirectCast(Activator.CreateInstance(type, True), RibbonBase)
            Return found
        End Function

        Friend ReadOnly Property Ribbons As List(Of RibbonBase)
            Get
                Return _ribbons
            End Get
        End Property

    End Class

    ''' <summary>The base of a ribbon made with the ribbon designer.</summary>
    Public Class RibbonBase
        Inherits Component
        Implements IRibbonExtension

        ''' <summary>Raised when the host first shows the ribbon.</summary>
        Public Event Load As RibbonUIEventHandler

        Private ReadOnly _factory As RibbonFactory
        Private ReadOnly _tabs As New Collection(Of RibbonTab)

        Protected Sub New(factory As RibbonFactory)
            _factory = factory
            factory.Register(Me)
        End Sub

        Public ReadOnly Property Factory As RibbonFactory
            Get
                Return _factory
            End Get
        End Property

        Public ReadOnly Property Tabs As Collection(Of RibbonTab)
            Get
                Return _tabs
            End Get
        End Property

        Public Property Name As String
        Public Property RibbonType As String
        Public Property Tag As Object

        Public Sub SuspendLayout()
        End Sub

        Public Sub ResumeLayout(Optional performLayout As Boolean = True)
        End Sub

        Public Sub PerformLayout()
        End Sub

        Friend Sub OnLoad()
            ' The event arguments carry this ribbon itself as RibbonUI, unlike VSTO, where
            ' RibbonUI is the Office IRibbonUI object of the loaded ribbon.
            RaiseEvent Load(Me, New RibbonUIEventArgs(Me))
        End Sub

    End Class

    ''' <summary>The add-in's ribbons by class (the generated ThisRibbonCollection derives from it).</summary>
    Public Class RibbonCollectionBase
        Implements IEnumerable

        Private ReadOnly _factory As RibbonFactory

        Protected Sub New(factory As RibbonFactory)
            _factory = factory
        End Sub

        Protected Function GetRibbon(Of T As RibbonBase)() As T
            Return DirectCast(_factory.Find(GetType(T)), T)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _factory.Ribbons.ToList().GetEnumerator()
        End Function

    End Class

    ''' <summary>What all parts of a ribbon have.</summary>
    Public MustInherit Class RibbonComponent
        Inherits Component

        Public Property Name As String
        Public Property Tag As Object

        Public Sub SuspendLayout()
        End Sub

        Public Sub ResumeLayout(Optional performLayout As Boolean = True)
        End Sub

        Public Sub PerformLayout()
        End Sub

    End Class

    Public Class RibbonTab
        Inherits RibbonComponent

        Public Property Label As String
        Public Property Visible As Boolean = True
        Public Property KeyTip As String
        Public ReadOnly Property ControlId As New RibbonControlId()
        Public ReadOnly Property Groups As New Collection(Of RibbonGroup)

    End Class

    Public Class RibbonGroup
        Inherits RibbonComponent

        Public Property Label As String
        Public Property Visible As Boolean = True
        Public ReadOnly Property Items As New Collection(Of RibbonControl)

    End Class

    ''' <summary>A control on a ribbon group.</summary>
    Public MustInherit Class RibbonControl
        Inherits RibbonComponent

        Public Event Click As RibbonControlEventHandler

        Public Property Label As String
        Public Property Enabled As Boolean = True

        Public Property Visible As Boolean = True
        Public Property ScreenTip As String
        Public Property SuperTip As String
        Public Property KeyTip As String

        ''' <summary>Raises Click, as a user's click on an enabled control does (a toggle button is pressed or
        ''' released first).</summary>
        Friend Sub PerformClick()
            If Not Enabled Then Return
            Dim toggle = TryCast(Me, RibbonToggleButton)
            If toggle IsNot Nothing Then toggle.Checked = Not toggle.Checked
            RaiseEvent Click(Me, New RibbonControlEventArgs(Me))
        End Sub

    End Class

    Public Class RibbonButton
        Inherits RibbonControl

        Public Property Image As System.Drawing.Image

        Public Property ImageName As String
        Public Property OfficeImageId As String
        Public Property ShowImage As Boolean
        Public Property ShowLabel As Boolean = True
        Public Property ControlSize As RibbonControlSize = RibbonControlSize.RibbonControlSizeRegular
        Public Property Description As String

    End Class

    Public Class RibbonToggleButton
        Inherits RibbonButton

        ''' <summary>Pressed or not; a click toggles it before Click is raised.</summary>
        Public Property Checked As Boolean

    End Class

    Public Class RibbonSeparator
        Inherits RibbonControl
    End Class

    Public Class RibbonLabel
        Inherits RibbonControl
    End Class

End Namespace
