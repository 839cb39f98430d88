' Stand-in for the Visual Studio Tools for Office runtime (Microsoft.Office.Tools, Microsoft.VisualStudio.Tools.
' Applications.Runtime): the base of an add-in and its start and shutdown. VSTO can't be had here. The program that
' plays Excel (stubs/ExcelHost) creates the add-in with a factory and a service provider that hands out the Excel
' Application, and drives it through IEntryPoint as the runtime does.
Imports System.ComponentModel

Namespace Microsoft.VisualStudio.Tools.Applications.Runtime

    ''' <summary>Marks the add-in's class (ThisAddIn) as the one the runtime starts.</summary>
    <AttributeUsage(AttributeTargets.Class)>
    Public NotInheritable Class StartupObjectAttribute
        Inherits Attribute

        Public Sub New(index As Integer)
            Me.Index = index
        End Sub

        Public ReadOnly Property Index As Integer

    End Class

    ''' <summary>The steps through which the runtime starts and stops an add-in.</summary>
    Public Interface IEntryPoint
        Sub Initialize()
        Sub InitializeDataBindings()
        Sub FinishInitialization()
        Sub OnShutdown()
    End Interface

End Namespace

Namespace Microsoft.Office.Tools

    ''' <summary>The base of an application-level add-in (the generated ThisAddIn).</summary>
    Public MustInherit Class AddInBase
        Inherits Component
        Implements Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint

        ''' <summary>Raised last in the start (from OnStartup).</summary>
        Public Event Startup As EventHandler
        ''' <summary>Raised when the host closes the add-in (from OnShutdown).</summary>
        Public Event Shutdown As EventHandler

        Private ReadOnly _factory As Factory
        Private ReadOnly _services As IServiceProvider
        Private ReadOnly _cookie As String
        Private ReadOnly _identifier As String
        Private _initializing As Integer
        Private _ribbons As Ribbon.IRibbonExtension()

        Protected Sub New(factory As Factory, serviceProvider As IServiceProvider, primaryCookie As String, identifier As String)
            _factory = factory
            _services = serviceProvider
            _cookie = primaryCookie
            _identifier = identifier
        End Sub

        Public Property Tag As Object

        ''' <summary>The add-in's cached data; an add-in keeps none unless its host hands a store in.</summary>
        Protected ReadOnly Property DataHost As CachedDataHostStub
            Get
                Return TryCast(_services.GetService(GetType(CachedDataHostStub)), CachedDataHostStub)
            End Get
        End Property

        ''' <summary>An object of the host (the Excel Application for "Application") from the service provider.</summary>
        Protected Function GetHostItem(Of T)(type As Type, primaryCookie As String) As T
            Dim item = _services.GetService(type)
            If item Is Nothing Then Throw New InvalidOperationException("The host gives no " & type.FullName & " for '" & primaryCookie & "'.")
            Return DirectCast(item, T)
        End Function

        Protected Overridable Sub Initialize()
        End Sub

        Protected Overridable Sub InitializeDataBindings()
        End Sub

        Protected Overridable Sub FinishInitialization()
            OnStartup()
        End Sub

        Protected Overridable Sub OnStartup()
            RaiseEvent Startup(Me, EventArgs.Empty)
        End Sub

        Protected Overridable Sub OnShutdown()
            RaiseEvent Shutdown(Me, EventArgs.Empty)
        End Sub

        Protected Sub BeginInit()
            _initializing += 1
        End Sub

        Protected Sub EndInit()
            _initializing -= 1
        End Sub

        ''' <summary>The add-in's ribbons: by default one of each RibbonBase class of the add-in's assembly.</summary>
        Protected Overridable Function CreateRibbonObjects() As Ribbon.IRibbonExtension()
            Dim made As New List(Of Ribbon.IRibbonExtension)
            For Each t In Me.GetType().Assembly.GetTypes()
                If GetType(Ribbon.RibbonBase).IsAssignableFrom(t) AndAlso Not t.IsAbstract AndAlso t.GetConstructor(Type.EmptyTypes) IsNot Nothing Then
                    made.Add(_factory.GetRibbonFactory().Find(t))
                End If
            Next
            Return made.ToArray()
        End Function

        ''' <summary>The ribbons the host shows.</summary>
        Friend Function Ribbons() As Ribbon.IRibbonExtension()
            If _ribbons Is Nothing Then _ribbons = CreateRibbonObjects()
            Return _ribbons
        End Function

        Private Sub EntryInitialize() Implements Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint.Initialize
            Initialize()
        End Sub

        Private Sub EntryInitializeDataBindings() Implements Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint.InitializeDataBindings
            InitializeDataBindings()
        End Sub

        ''' <summary>The ribbons are made (as Office asks for them) before the add-in's Startup runs.</summary>
        Private Sub EntryFinishInitialization() Implements Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint.FinishInitialization
            Ribbons()
            FinishInitialization()
        End Sub

        Private Sub EntryOnShutdown() Implements Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint.OnShutdown
            OnShutdown()
            Dispose()
        End Sub

    End Class

    ''' <summary>Makes the add-in's task pane and smart tag collections and gives its ribbon factory.</summary>
    Public Class Factory

        Private ReadOnly _ribbonFactory As Ribbon.RibbonFactory
        Private ReadOnly _panes As New List(Of CustomTaskPaneCollection)

        Public Sub New()
            _ribbonFactory = New Ribbon.RibbonFactory(Me)
        End Sub

        Public Function CreateCustomTaskPaneCollection(host As Object, hostItemProvider As Object, primaryCookie As String,
                                                       identifier As String, containerComponent As Object) As CustomTaskPaneCollection
            Dim made As New CustomTaskPaneCollection()
            _panes.Add(made)
            Return made
        End Function

        Public Function CreateSmartTagCollection(host As Object, hostItemProvider As Object, primaryCookie As String,
                                                 identifier As String, containerComponent As Object) As SmartTagCollection
            Return New SmartTagCollection()
        End Function

        Public Function GetRibbonFactory() As Ribbon.RibbonFactory
            Return _ribbonFactory
        End Function

        ''' <summary>Every task pane of the collections made here (what the host shows).</summary>
        Friend Function TaskPanes() As List(Of CustomTaskPane)
            Return _panes.SelectMany(Function(c) c.Panes).ToList()
        End Function

    End Class

    ''' <summary>Smart tags of the add-in (Excel shows none here).</summary>
    Public Class SmartTagCollection
        Implements IDisposable

        Private ReadOnly _tags As New List(Of Object)

        Public Sub BeginInit()
        End Sub

        Public Sub EndInit()
        End Sub

        Public Sub Add(smartTag As Object)
            _tags.Add(smartTag)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _tags.Clear()
        End Sub

    End Class

    ''' <summary>The store of an add-in's cached data members: which members are cached and the values kept.</summary>
    Public Class CachedDataHostStub

        Private ReadOnly _cached As New HashSet(Of String)
        Private ReadOnly _values As New Dictionary(Of String, Object)

        Public ReadOnly Property IsCacheInitialized As Boolean
            Get
                Return _values.Count > 0
            End Get
        End Property

        ''' <summary>Sets each kept value into the member of that name of the add-in.</summary>
        Public Sub FillCachedData(hostItem As Object)
            For Each kv In _values
                Dim field = hostItem.GetType().GetField(kv.Key, Global.System.Reflection.BindingFlags.Instance Or Global.System.Reflection.BindingFlags.Public Or Global.System.Reflection.BindingFlags.NonPublic)
                If field IsNot Nothing Then field.SetValue(hostItem, kv.Value)
            Next
        End Sub

        Public Sub StartCaching(hostItem As Object, memberName As String)
            _cached.Add(memberName)
        End Sub

        Public Sub StopCaching(hostItem As Object, memberName As String)
            _cached.Remove(memberName)
            _values.Remove(memberName)
        End Sub

        Public Function IsCached(hostItem As Object, memberName As String) As Boolean
            Return _cached.Contains(memberName)
        End Function

        Public Function NeedsFill(hostItem As Object, memberName As String) As Boolean
            Return _values.ContainsKey(memberName)
        End Function

    End Class

End Namespace
