' Stand-in for Excel's Application object (Microsoft.Office.Interop.Excel.Application): Excel can't be had here.
' CreateObject("Excel.Application") finds this class through its ProgId. A plain in-memory Excel: its workbooks
' are ClosedXML workbooks (see Workbook.vb); it raises the application events the add-in handles.
Imports System.Runtime.InteropServices

<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("ExcelHost")>

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>The members that callers reach through a cast to _Application.</summary>
    Public Interface _Application
        Function Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Excel.Range
        Sub [Goto](Optional Reference As Object = Nothing, Optional Scroll As Object = Nothing)
    End Interface

    <ProgId("Excel.Application")>
    Public Class Application
        Implements _Application

        Public Event SheetChange As AppEvents_SheetChangeEventHandler
        Public Event WorkbookOpen As AppEvents_WorkbookOpenEventHandler
        Public Event WorkbookActivate As AppEvents_WorkbookActivateEventHandler
        Public Event WorkbookBeforeClose As AppEvents_WorkbookBeforeCloseEventHandler
        Public Event WindowDeactivate As AppEvents_WindowDeactivateEventHandler

        Private ReadOnly _workbooks As Workbooks
        Private _undo As List(Of KeyValuePair(Of Excel.Range, Object))

        Public Sub New()
            _workbooks = New Workbooks(Me)
        End Sub

        ''' <summary>The Excel version this stand-in answers as (EXCEL_VERSION overrides it).</summary>
        Public ReadOnly Property Version As String
            Get
                Dim v = Environment.GetEnvironmentVariable("EXCEL_VERSION")
                Return If(String.IsNullOrEmpty(v), "16.0", v)
            End Get
        End Property

        ''' <summary>Instance handle of the Excel process; pointer-sized like the real one.</summary>
        Public ReadOnly Property HinstancePtr As IntPtr
            Get
                Return Process.GetCurrentProcess().Handle
            End Get
        End Property

        Public ReadOnly Property Application As Excel.Application
            Get
                Return Me
            End Get
        End Property

        ''' <summary>Excel's program folder: here the folder of the program that hosts it.</summary>
        Public ReadOnly Property Path As String
            Get
                Return AppDomain.CurrentDomain.BaseDirectory.TrimEnd(IO.Path.DirectorySeparatorChar)
            End Get
        End Property

        ''' <summary>Where a workbook that was never saved is saved.</summary>
        Public Property DefaultFilePath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)

        Public Property DisplayAlerts As Boolean = True
        Public Property EnableEvents As Boolean = True
        Public Property ScreenUpdating As Boolean = True
        Public Property Visible As Boolean
        Public Property Cursor As XlMousePointer = XlMousePointer.xlDefault

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return _workbooks
            End Get
        End Property

        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return _workbooks.Active
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Object
            Get
                Return If(ActiveWorkbook Is Nothing, Nothing, ActiveWorkbook.ActiveSheet)
            End Get
        End Property

        Public ReadOnly Property Sheets As Sheets
            Get
                Return RequireBook().Sheets
            End Get
        End Property

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return RequireBook().Worksheets
            End Get
        End Property

        Public ReadOnly Property Names As Names
            Get
                Return RequireBook().Names
            End Get
        End Property

        Public ReadOnly Property Cells As Excel.Range
            Get
                Return RequireSheet().Cells
            End Get
        End Property

        ''' <summary>The selected range of the active sheet.</summary>
        Public ReadOnly Property Selection As Object
            Get
                Return If(ActiveWorkbook Is Nothing, Nothing, RequireSheet().Selection)
            End Get
        End Property

        Public ReadOnly Property ActiveCell As Excel.Range
            Get
                If ActiveWorkbook Is Nothing Then Return Nothing
                Dim sel = RequireSheet().Selection
                Return sel.Cells(1, 1)
            End Get
        End Property

        ''' <summary>A range by A1 address (of the active sheet unless the address names a sheet), by name, or
        ''' the rectangle that spans two ranges or addresses.</summary>
        Public Function Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Excel.Range Implements _Application.Range
            Return RequireSheet().Range(Cell1, Cell2)
        End Function

        ''' <summary>Activates the sheet of the range (a Range, an address or a name) and selects it.</summary>
        Public Sub [Goto](Optional Reference As Object = Nothing, Optional Scroll As Object = Nothing) Implements _Application.Goto
            If IsMissingArg(Reference) Then Return
            Dim target = If(TypeOf Reference Is Excel.Range, DirectCast(Reference, Excel.Range), Range(Reference))
            target.Select()
        End Sub

        ''' <summary>The cells common to all the ranges given, or Nothing when they share none.</summary>
        Public Function Intersect(Arg1 As Excel.Range, Arg2 As Excel.Range, Optional Arg3 As Object = Nothing,
                                  Optional Arg4 As Object = Nothing, Optional Arg5 As Object = Nothing, Optional Arg6 As Object = Nothing,
                                  Optional Arg7 As Object = Nothing, Optional Arg8 As Object = Nothing, Optional Arg9 As Object = Nothing,
                                  Optional Arg10 As Object = Nothing, Optional Arg11 As Object = Nothing, Optional Arg12 As Object = Nothing,
                                  Optional Arg13 As Object = Nothing, Optional Arg14 As Object = Nothing, Optional Arg15 As Object = Nothing,
                                  Optional Arg16 As Object = Nothing, Optional Arg17 As Object = Nothing, Optional Arg18 As Object = Nothing,
                                  Optional Arg19 As Object = Nothing, Optional Arg20 As Object = Nothing, Optional Arg21 As Object = Nothing,
                                  Optional Arg22 As Object = Nothing, Optional Arg23 As Object = Nothing, Optional Arg24 As Object = Nothing,
                                  Optional Arg25 As Object = Nothing, Optional Arg26 As Object = Nothing, Optional Arg27 As Object = Nothing,
                                  Optional Arg28 As Object = Nothing, Optional Arg29 As Object = Nothing, Optional Arg30 As Object = Nothing) As Excel.Range
            Dim result = Arg1.IntersectWith(Arg2)
            For Each extra In New Object() {Arg3, Arg4, Arg5, Arg6, Arg7, Arg8, Arg9, Arg10, Arg11, Arg12, Arg13, Arg14, Arg15, Arg16,
                                            Arg17, Arg18, Arg19, Arg20, Arg21, Arg22, Arg23, Arg24, Arg25, Arg26, Arg27, Arg28, Arg29, Arg30}
                If result Is Nothing Then Exit For
                If TypeOf extra Is Excel.Range Then result = result.IntersectWith(DirectCast(extra, Excel.Range))
            Next
            Return result
        End Function

        ''' <summary>Puts back what the last change of cell contents overwrote.</summary>
        Public Sub Undo()
            Dim last = _undo
            _undo = Nothing
            If last Is Nothing Then Return
            For Each entry In last
                entry.Key.PutContent(entry.Value)
            Next
            If EnableEvents AndAlso last.Count > 0 Then RaiseEvent SheetChange(last(0).Key.Worksheet, last(0).Key)
        End Sub

        ''' <summary>Closes every workbook (each raises WorkbookBeforeClose) and ends this Excel.</summary>
        Public Sub Quit()
            For Each wb In _workbooks.ToList()
                wb.Close(False)
            Next
        End Sub

        Friend Sub RememberUndo(entries As List(Of KeyValuePair(Of Excel.Range, Object)))
            _undo = entries
        End Sub

        Friend Sub OnSheetChange(sheet As Worksheet, target As Excel.Range)
            If EnableEvents Then RaiseEvent SheetChange(sheet, target)
        End Sub

        Friend Sub OnWorkbookOpen(wb As Workbook)
            If EnableEvents Then RaiseEvent WorkbookOpen(wb)
        End Sub

        Friend Sub OnWorkbookActivate(wb As Workbook)
            If EnableEvents Then RaiseEvent WorkbookActivate(wb)
        End Sub

        Friend Function OnWorkbookBeforeClose(wb As Workbook) As Boolean
            Dim cancel As Boolean = False
            If EnableEvents Then RaiseEvent WorkbookBeforeClose(wb, cancel)
            Return cancel
        End Function

        Friend Sub OnWindowDeactivate(wb As Workbook)
            If EnableEvents Then RaiseEvent WindowDeactivate(wb, wb.Window)
        End Sub

        Private Function RequireBook() As Workbook
            If ActiveWorkbook Is Nothing Then Throw ExcelError("No workbook is open.")
            Return ActiveWorkbook
        End Function

        Private Function RequireSheet() As Worksheet
            Return DirectCast(RequireBook().ActiveSheet, Worksheet)
        End Function

        ''' <summary>An optional argument that was left out (Nothing, Type.Missing or an empty Variant).</summary>
        Friend Shared Function IsMissingArg(arg As Object) As Boolean
            Return arg Is Nothing OrElse TypeOf arg Is Global.System.Reflection.Missing
        End Function

        ''' <summary>The error Excel's COM objects give for a bad argument or a failed call.</summary>
        Friend Shared Function ExcelError(message As String) As COMException
            Return New COMException(message, &H800A03EC)
        End Function

    End Class

    Public Delegate Sub AppEvents_SheetChangeEventHandler(Sh As Object, Target As Range)
    Public Delegate Sub AppEvents_WorkbookOpenEventHandler(Wb As Workbook)
    Public Delegate Sub AppEvents_WorkbookActivateEventHandler(Wb As Workbook)
    Public Delegate Sub AppEvents_WorkbookBeforeCloseEventHandler(Wb As Workbook, ByRef Cancel As Boolean)
    Public Delegate Sub AppEvents_WindowDeactivateEventHandler(Wb As Workbook, Wn As Window)

End Namespace
