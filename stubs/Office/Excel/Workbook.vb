' Stand-in for Excel's Workbooks, Workbook and Window objects (Microsoft.Office.Interop.Excel): Excel can't be had
' here. Each workbook is an in-memory ClosedXML workbook; Open, Save and SaveAs read and write .xlsx files through
' ClosedXML, custom document properties included.
Imports ClosedXML.Excel

Namespace Microsoft.Office.Interop.Excel

    Public Class Workbooks
        Implements IEnumerable

        Private ReadOnly _app As Application
        Private ReadOnly _books As New List(Of Workbook)
        Private _active As Workbook
        Private _created As Integer

        Friend Sub New(app As Application)
            _app = app
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return _app
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _books.Count
            End Get
        End Property

        ''' <summary>A workbook by its 1-based index or its name.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Workbook
            Get
                If TypeOf Index Is String Then
                    Dim found = _books.FirstOrDefault(Function(b) String.Equals(b.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                    If found IsNot Nothing Then Return found
                Else
                    Dim i = CInt(Index)
                    If i >= 1 AndAlso i <= _books.Count Then Return _books(i - 1)
                End If
                Throw New Global.System.Runtime.InteropServices.COMException("Subscript out of range", &H8002000B)
            End Get
        End Property

        ''' <summary>Opens an .xlsx file (or activates it when it is open already), makes it the active workbook, then
        ''' raises WorkbookOpen and WorkbookActivate.</summary>
        Public Function Open(Filename As String, Optional UpdateLinks As Object = Nothing, Optional [ReadOnly] As Object = Nothing,
                             Optional Format As Object = Nothing, Optional Password As Object = Nothing,
                             Optional WriteResPassword As Object = Nothing, Optional IgnoreReadOnlyRecommended As Object = Nothing,
                             Optional Origin As Object = Nothing, Optional Delimiter As Object = Nothing, Optional Editable As Object = Nothing,
                             Optional Notify As Object = Nothing, Optional Converter As Object = Nothing, Optional AddToMru As Object = Nothing,
                             Optional Local As Object = Nothing, Optional CorruptLoad As Object = Nothing) As Workbook
            ' Only Filename is used: ReadOnly, Password, Format and the other arguments are
            ' ignored and the file always goes to ClosedXML, unlike Excel, which honours those
            ' arguments.
            Dim full = IO.Path.GetFullPath(Workbook.LocalPath(Filename))
            Dim already = _books.FirstOrDefault(Function(b) String.Equals(b.FullName, full, StringComparison.OrdinalIgnoreCase))
            If already IsNot Nothing Then
                Activate(already)
                Return already
            End If
            If Not IO.File.Exists(full) Then Throw Application.ExcelError("'" & Filename & "' could not be found.")
            Dim wb As New Workbook(_app, New XLWorkbook(full), full)
            _books.Add(wb)
            ' As in Excel, the opened workbook is already the active one while WorkbookOpen runs.
            If _active IsNot Nothing Then _app.OnWindowDeactivate(_active)
            _active = wb
            _app.OnWorkbookOpen(wb)
            _app.OnWorkbookActivate(wb)
            Return wb
        End Function

        ''' <summary>A new workbook BookN with one sheet, made the active one.</summary>
        Public Function Add(Optional Template As Object = Nothing) As Workbook
            ' Template is ignored, the new workbook always gets one sheet and no NewWorkbook event
            ' is raised, whereas Excel builds from a given template, uses SheetsInNewWorkbook and
            ' raises Application.NewWorkbook.
            _created += 1
            Dim x As New XLWorkbook()
            x.Worksheets.Add("Sheet1")
            Dim wb As New Workbook(_app, x, Nothing, "Book" & _created)
            _books.Add(wb)
            Activate(wb)
            Return wb
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _books.ToList().GetEnumerator()
        End Function

        Friend Function ToList() As List(Of Workbook)
            Return _books.ToList()
        End Function

        Friend ReadOnly Property Active As Workbook
            Get
                Return _active
            End Get
        End Property

        Friend Sub Activate(wb As Workbook)
            If wb Is _active Then Return
            If _active IsNot Nothing Then _app.OnWindowDeactivate(_active)
            _active = wb
            _app.OnWorkbookActivate(wb)
        End Sub

        Friend Sub Remove(wb As Workbook)
            _books.Remove(wb)
            If wb Is _active Then
                _app.OnWindowDeactivate(wb)
                _active = Nothing
                If _books.Count > 0 Then Activate(_books(_books.Count - 1))
            End If
        End Sub

    End Class

    Public Class Workbook

        Private ReadOnly _app As Application
        Private _fullName As String
        Private _name As String
        Private ReadOnly _wrappers As New Dictionary(Of IXLWorksheet, Worksheet)
        Private _activeSheet As IXLWorksheet
        Private _window As Window

        ''' <summary>The ClosedXML workbook that holds this workbook's sheets, cells, names and properties.</summary>
        Friend ReadOnly X As XLWorkbook

        Friend Sub New(app As Application, x As XLWorkbook, fullName As String, Optional name As String = Nothing)
            _app = app
            Me.X = x
            _fullName = fullName
            _name = If(fullName Is Nothing, name, IO.Path.GetFileName(fullName))
            _activeSheet = x.Worksheets.FirstOrDefault(Function(s) s.Visibility = XLWorksheetVisibility.Visible)
            If _activeSheet Is Nothing Then _activeSheet = x.Worksheets.First()
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return _app
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property

        ''' <summary>The file's full path, or the bare name while it was never saved.</summary>
        Public ReadOnly Property FullName As String
            Get
                Return If(_fullName, _name)
            End Get
        End Property

        Public ReadOnly Property Path As String
            Get
                Return If(_fullName Is Nothing, "", IO.Path.GetDirectoryName(_fullName))
            End Get
        End Property

        ''' <summary>
        ''' Only WriteFile sets this, so edits never clear it, unlike Excel, which sets Saved to
        ''' False when the workbook changes.
        ''' </summary>
        Public Property Saved As Boolean

        Public ReadOnly Property Sheets As Sheets
            Get
                Return New Sheets(Me)
            End Get
        End Property

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return New Sheets(Me)
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Object
            Get
                Return Wrap(_activeSheet)
            End Get
        End Property

        ''' <summary>All names of the workbook: its own and those of its sheets.</summary>
        Public ReadOnly Property Names As Names
            Get
                Return New Names(Me, Nothing)
            End Get
        End Property

        ''' <summary>The custom document properties (a Microsoft.Office.Core.DocumentProperties), saved in the file.</summary>
        Public ReadOnly Property CustomDocumentProperties As Object
            Get
                Return New Microsoft.Office.Core.DocumentProperties(X)
            End Get
        End Property

        Friend ReadOnly Property Window As Window
            Get
                If _window Is Nothing Then _window = New Window(Me)
                Return _window
            End Get
        End Property

        Public Sub Activate()
            _app.Workbooks.Activate(Me)
        End Sub

        ''' <summary>Saves to the file it came from; a workbook never saved goes to DefaultFilePath as Name.xlsx.</summary>
        Public Sub Save()
            If _fullName Is Nothing Then
                SaveAs(IO.Path.Combine(_app.DefaultFilePath, _name & ".xlsx"))
            Else
                WriteFile(_fullName)
            End If
        End Sub

        Public Sub SaveAs(Optional Filename As Object = Nothing, Optional FileFormat As Object = Nothing, Optional Password As Object = Nothing,
                          Optional WriteResPassword As Object = Nothing, Optional ReadOnlyRecommended As Object = Nothing,
                          Optional CreateBackup As Object = Nothing, Optional AccessMode As Object = Nothing,
                          Optional ConflictResolution As Object = Nothing, Optional AddToMru As Object = Nothing,
                          Optional TextCodepage As Object = Nothing, Optional TextVisualLayout As Object = Nothing, Optional Local As Object = Nothing)
            If Application.IsMissingArg(Filename) Then
                Save()
                Return
            End If
            Dim full = IO.Path.GetFullPath(LocalPath(CStr(Filename)))
            If IO.Path.GetExtension(full) = "" Then full &= ".xlsx"
            ' FileFormat, Password and the other options are ignored and ClosedXML always writes
            ' the .xlsx format whatever the extension, whereas Excel writes the format FileFormat
            ' asks for.
            WriteFile(full)
            _fullName = full
            _name = IO.Path.GetFileName(full)
        End Sub

        ''' <summary>Raises WorkbookBeforeClose (which may cancel), saves when SaveChanges is True, and closes.</summary>
        Public Sub Close(Optional SaveChanges As Object = Nothing, Optional Filename As Object = Nothing, Optional RouteWorkbook As Object = Nothing)
            If _app.OnWorkbookBeforeClose(Me) Then Return
            ' With SaveChanges missing the workbook closes unsaved without asking, where Excel
            ' prompts about unsaved changes while DisplayAlerts is on.
            If Not Application.IsMissingArg(SaveChanges) AndAlso CBool(SaveChanges) Then
                If Application.IsMissingArg(Filename) Then Save() Else SaveAs(Filename)
            End If
            _app.Workbooks.Remove(Me)
        End Sub

        Private Sub WriteFile(full As String)
            Dim folder = IO.Path.GetDirectoryName(full)
            If folder <> "" Then IO.Directory.CreateDirectory(folder)
            X.SaveAs(full)
            Saved = True
        End Sub

        ''' <summary>Excel takes either slash in a path; so does this stand-in on any system.</summary>
        Friend Shared Function LocalPath(path As String) As String
            Return path.Replace("\"c, IO.Path.DirectorySeparatorChar).Replace("/"c, IO.Path.DirectorySeparatorChar)
        End Function

        Friend Function Wrap(sheet As IXLWorksheet) As Worksheet
            If sheet Is Nothing Then Return Nothing
            Dim w As Worksheet = Nothing
            If Not _wrappers.TryGetValue(sheet, w) Then
                w = New Worksheet(Me, sheet)
                _wrappers(sheet) = w
            End If
            Return w
        End Function

        Friend Function OrderedSheets() As List(Of IXLWorksheet)
            Return X.Worksheets.OrderBy(Function(s) s.Position).ToList()
        End Function

        Friend Sub SetActiveSheet(sheet As Worksheet)
            _activeSheet = sheet.X
        End Sub

        Friend Sub Forget(sheet As Worksheet)
            _wrappers.Remove(sheet.X)
            If _activeSheet Is sheet.X Then
                _activeSheet = X.Worksheets.OrderBy(Function(s) s.Position).FirstOrDefault(Function(s) s.Visibility = XLWorksheetVisibility.Visible)
            End If
        End Sub

        ''' <summary>The sheet named in a reference ("Sheet1", "'Cover Page'", "[Book1.xlsx]Sheet1").</summary>
        Friend Function SheetByName(name As String) As Worksheet
            Dim n = name.Trim()
            If n.StartsWith("'") AndAlso n.EndsWith("'") AndAlso n.Length >= 2 Then n = n.Substring(1, n.Length - 2).Replace("''", "'")
            If n.StartsWith("[") AndAlso n.Contains("]") Then n = n.Substring(n.IndexOf("]"c) + 1)
            Dim found = X.Worksheets.FirstOrDefault(Function(s) String.Equals(s.Name, n, StringComparison.OrdinalIgnoreCase))
            If found Is Nothing Then Throw New Global.System.Runtime.InteropServices.COMException("Subscript out of range", &H8002000B)
            Return Wrap(found)
        End Function

    End Class

    ''' <summary>The window a workbook is shown in.</summary>
    Public Class Window

        Private ReadOnly _book As Workbook

        Friend Sub New(book As Workbook)
            _book = book
        End Sub

        ''' <summary>
        ''' Caption is read-only here and always the workbook's name, while Excel lets it be set.
        ''' </summary>
        Public ReadOnly Property Caption As Object
            Get
                Return _book.Name
            End Get
        End Property

    End Class

End Namespace
