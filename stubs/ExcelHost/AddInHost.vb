' Stand-in for Excel as the host of a VSTO add-in (Excel and the VSTO runtime's loader can't be had here). It plays
' that part and no more: it makes the Excel stand-in, loads the add-in assembly by reflection, creates its ThisAddIn
' (the class marked StartupObject) with a factory and a service provider that hands out the Excel Application, and
' starts it as the runtime does (Initialize, InitializeDataBindings, FinishInitialization -> Startup); it opens the
' workbook (WorkbookOpen, WorkbookActivate), lists the ribbon's controls, clicks them, gives the task panes and, on
' close, closes the workbooks (WorkbookBeforeClose) and shuts the add-in down (Shutdown).
Imports System.Reflection
Imports Microsoft.Office.Tools
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.VisualStudio.Tools.Applications.Runtime
Imports XL = Microsoft.Office.Interop.Excel

Public Class AddInHost
    Implements IServiceProvider

    Private ReadOnly _excel As New XL.Application()
    Private _factory As Microsoft.Office.Tools.Excel.ApplicationFactory
    Private _addIn As AddInBase
    Private _folder As String

    ''' <summary>The Excel stand-in the add-in works in.</summary>
    Public ReadOnly Property ExcelApplication As XL.Application
        Get
            Return _excel
        End Get
    End Property

    ''' <summary>The running add-in (its ThisAddIn).</summary>
    Public ReadOnly Property AddIn As AddInBase
        Get
            Return _addIn
        End Get
    End Property

    ''' <summary>Loads the add-in assembly and starts its ThisAddIn; its ribbons are made before Startup runs and
    ''' get their Load event after it.</summary>
    Public Sub LoadAddIn(assemblyPath As String)
        Dim full = IO.Path.GetFullPath(assemblyPath)
        _folder = IO.Path.GetDirectoryName(full)
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf FromAddInFolder
        Dim addInAssembly = Assembly.LoadFrom(full)
        Dim startup = LoadableTypes(addInAssembly).FirstOrDefault(Function(t) t.IsDefined(GetType(StartupObjectAttribute), False))
        If startup Is Nothing Then Throw New InvalidOperationException(assemblyPath & " holds no class marked StartupObject.")
        _factory = New Microsoft.Office.Tools.Excel.ApplicationFactory()
        _addIn = DirectCast(Activator.CreateInstance(startup, _factory, Me), AddInBase)
        Dim entry = DirectCast(_addIn, IEntryPoint)
        entry.Initialize()
        entry.InitializeDataBindings()
        entry.FinishInitialization()
        For Each shown In _factory.GetRibbonFactory().Ribbons.ToList()
            shown.OnLoad()
        Next
    End Sub

    ''' <summary>Opens the workbook (a new Book1 when none is given), raising the workbook events.</summary>
    Public Function OpenWorkbook(path As String) As XL.Workbook
        If String.IsNullOrEmpty(path) Then Return _excel.Workbooks.Add()
        Return _excel.Workbooks.Open(path)
    End Function

    ''' <summary>The controls of the add-in's ribbons, tab by tab and group by group.</summary>
    Public Function RibbonControls() As List(Of RibbonControl)
        Dim list As New List(Of RibbonControl)
        If _factory Is Nothing Then Return list
        For Each shown In _factory.GetRibbonFactory().Ribbons
            For Each ribbonTab In shown.Tabs
                For Each group In ribbonTab.Groups
                    list.AddRange(group.Items)
                Next
            Next
        Next
        Return list
    End Function

    ''' <summary>The ribbon control with that label (or name).</summary>
    Public Function RibbonControl(labelOrName As String) As RibbonControl
        Return RibbonControls().FirstOrDefault(Function(c) c.Label = labelOrName OrElse c.Name = labelOrName)
    End Function

    ''' <summary>Clicks a ribbon control as a user does: nothing happens while it is disabled.</summary>
    Public Sub Click(control As RibbonControl)
        control.PerformClick()
    End Sub

    ''' <summary>The task panes the add-in made (the host shows the visible ones).</summary>
    Public Function TaskPanes() As List(Of CustomTaskPane)
        If _factory Is Nothing Then Return New List(Of CustomTaskPane)
        Return _factory.TaskPanes()
    End Function

    ''' <summary>Closes the workbooks (each raises WorkbookBeforeClose, which may cancel) and then shuts the add-in
    ''' down. False when a workbook stayed open.</summary>
    Public Function Close() As Boolean
        For Each wb As XL.Workbook In _excel.Workbooks
            wb.Close(False)
        Next
        If _excel.Workbooks.Count > 0 Then Return False
        If _addIn IsNot Nothing Then
            DirectCast(_addIn, IEntryPoint).OnShutdown()
            _addIn = Nothing
        End If
        Return True
    End Function

    ''' <summary>What the add-in asks its host for: the Excel Application.</summary>
    Public Function GetService(serviceType As Type) As Object Implements IServiceProvider.GetService
        If serviceType.IsInstanceOfType(_excel) Then Return _excel
        Return Nothing
    End Function

    Private Function FromAddInFolder(sender As Object, e As ResolveEventArgs) As Assembly
        Dim file = IO.Path.Combine(_folder, New AssemblyName(e.Name).Name & ".dll")
        Return If(IO.File.Exists(file), Assembly.LoadFrom(file), Nothing)
    End Function

    Private Shared Function LoadableTypes(a As Assembly) As IEnumerable(Of Type)
        Try
            Return a.GetTypes()
        Catch ex As ReflectionTypeLoadException
            Return ex.Types.Where(Function(t) t IsNot Nothing)
        End Try
    End Function

End Class
