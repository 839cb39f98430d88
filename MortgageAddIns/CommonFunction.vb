' Helpers for an Excel add-in that fill cells from extracted form data and attach cell comments
' naming where each value came from, plus shared error logging, message boxes and a connectivity
' check. The two DataTable properties must be set by the caller first: GetFaxCodeData filters
' dtFaxCodeData for the code taken from a cell formula and returns either a summed number or a
' text value. For each row with a value it builds a note through GetDataComment, which looks up
' the source file name in dtTemplateInfo. Notes go on the target cell, are appended to an existing
' note for numeric types, and in the address-based overload are then resized by FormatComments.
' Errors are appended to a text log by WriteToErrorLog.
Imports Microsoft.VisualBasic

Public Class CommonFunction
    ''' <summary>
    ''' Lookup of source files, read by GetDataComment; it must have ApplicationFileID and FileName
    ''' columns, and each ID used must match at least one row or GetDataComment throws.
    ''' </summary>
    Public Property dtTemplateInfo As DataTable
    ''' <summary>
    ''' Extracted field values, one row per field. GetFaxCodeData filters it on FaxDWPCodeYear and
    ''' reads FFValue, DataType, ApplicationFileID, FilePageNo, FaxFormName and FaxFieldName.
    ''' </summary>
    Public Property dtFaxCodeData As DataTable
    ''' <summary>
    ''' Does nothing if the cell has no comment. Otherwise it sets the comment text to 11 pt regular
    ''' Calibri in the automatic colour, then auto-sizes the box.
    ''' </summary>
    Public Sub FormatComments(ByVal SheetName As String, ByVal Range As String)
        If Not Globals.ThisAddIn.Application.Worksheets(SheetName).Range(Range).Comment Is Nothing Then

            With Globals.ThisAddIn.Application.Worksheets(SheetName).Range(Range).Comment.Shape.TextFrame.Characters.Font
                .Name = "Calibri"
                .Size = 11
                .Bold = False
                .ColorIndex = 0
            End With

            With Globals.ThisAddIn.Application.Worksheets(SheetName).Range(Range).Comment
                .Shape.TextFrame.AutoSize = True

                ' An auto-sized box wider than 300 points is narrowed to 200 while keeping about
                ' the same area, so long notes wrap. For example, 400 × 50 gives an area of 20000,
                ' so the box becomes 200 wide and 100 high.
                If .Shape.Width > 300 Then
                    Dim area As Long
                    area = .Shape.Width * .Shape.Height
                    .Shape.Width = 200
                    .Shape.Height = area / 200
                End If
            End With
        End If
    End Sub
    ''' <summary>
    ''' Same formatting as the address-based overload, but the cell is given by row and column
    ''' numbers.
    ''' </summary>
    Public Sub FormatComments(ByVal SheetName As String, ByVal CellRow As Integer, ByVal CellColumn As Integer)
        If Not Globals.ThisAddIn.Application.Worksheets(SheetName).cells(CellRow, CellColumn).Comment Is Nothing Then

            With Globals.ThisAddIn.Application.Worksheets(SheetName).cells(CellRow, CellColumn).Comment.Shape.TextFrame.Characters.Font
                .Name = "Calibri"
                .Size = 11
                .Bold = False
                .ColorIndex = 0
            End With

            With Globals.ThisAddIn.Application.Worksheets(SheetName).cells(CellRow, CellColumn).Comment
                .Shape.TextFrame.AutoSize = True

                If .Shape.Width > 300 Then
                    Dim area As Long
                    area = .Shape.Width * .Shape.Height
                    .Shape.Width = 200
                    .Shape.Height = area / 200
                End If
            End With
        End If
    End Sub
    ''' <summary>
    ''' Deletes the comment and adds it again with the same text. The new comment gets a fresh box,
    ''' so the old box's size and styling are dropped before the same font and resizing steps are
    ''' applied. Does nothing when the cell has no comment.
    ''' </summary>
    Public Sub AddFormatComments(ByVal SheetName As String, ByVal CellRow As Integer, ByVal CellColumn As Integer)
        If Not Globals.ThisAddIn.Application.Worksheets(SheetName).cells(CellRow, CellColumn).Comment Is Nothing Then
            Dim msg As String
            msg = Globals.ThisAddIn.Application.Worksheets(SheetName).cells(CellRow, CellColumn).Comment.Text

            Globals.ThisAddIn.Application.Worksheets(SheetName).cells(CellRow, CellColumn).Comment.delete
            Globals.ThisAddIn.Application.Worksheets(SheetName).cells(CellRow, CellColumn).addComment(msg)

            With Globals.ThisAddIn.Application.Worksheets(SheetName).cells(CellRow, CellColumn).Comment.Shape.TextFrame.Characters.Font
                .Name = "Calibri"
                .Size = 11
                .Bold = False
                .ColorIndex = 0
            End With

            With Globals.ThisAddIn.Application.Worksheets(SheetName).cells(CellRow, CellColumn).Comment
                .Shape.TextFrame.AutoSize = True

                If .Shape.Width > 300 Then
                    Dim area As Long
                    area = .Shape.Width * .Shape.Height
                    .Shape.Width = 200
                    .Shape.Height = area / 200
                End If
            End With
        End If
    End Sub

    Public Function GetCellData(ByVal strFileLoaction As String)
        Try
            Dim _FilePath As String = strFileLoaction

            Dim _ConnString As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & _FilePath & ";Extended Properties='Excel 12.0;HDR=NO;IMEX=1;'"
            Dim con As New OleDb.OleDbConnection(_ConnString)
            con.Open()
            Dim dtExcelSheets As New Data.DataTable("Sheets")
            'Getting excel Sheets..

            dtExcelSheets = con.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, Nothing)
            con.Close()

        Catch ex As Exception

        End Try


    End Function


    ''' <summary>
    ''' Returns the value for one coded cell and adds source notes to the cell at FormulaAddress on
    ''' SheetName. Rows must match all three keys. Any exception is logged and rethrown to the
    ''' caller.
    ''' </summary>
    Public Function GetFaxCodeData(ByVal FaxFormSetID As String, ByVal ApplicationFaxFormSetID As String, ByVal CellData As String, ByVal SheetName As String, ByVal FormulaAddress As String) As String
        Try
            Dim Comment As String
            Dim RetuenValue As String = "0"
            Dim TemplateCellData As String
            ' Removes the wrapper characters from the formula text, leaving the bare code. For
            ' example, LB("X1") becomes X1.
            TemplateCellData = CellData.Replace("LB(", "").Replace(")", "").Replace("\", "").Replace("""", "")
            Dim drCode As DataRow()
            Dim strFilter As String
            strFilter = "FaxFormSetID= '" & FaxFormSetID & "' and ApplicationFaxFormSetID= '" & ApplicationFaxFormSetID & "' and FaxDWPCodeYear ='" & TemplateCellData & "'"
            drCode = dtFaxCodeData.Select(strFilter)
            ' If no row matches, the result is the string "0".
            If drCode.Length = 0 Then Return "0"
            For Each drCodeValue In drCode
                ' Rows with an empty value are skipped, so they add nothing to the result and get
                ' no note.
                If drCodeValue("FFValue") <> "" Then
                    ' DataType 1 and 2 are numeric. Their values are summed across all matching
                    ' rows, and the running total is stored as the function result after each row.
                    If drCodeValue("DataType") = 1 Or drCodeValue("DataType") = 2 Then
                        RetuenValue = Convert.ToDecimal(RetuenValue) + Convert.ToDecimal(drCodeValue("FFValue"))
                        GetFaxCodeData = RetuenValue

                        If drCodeValue("DataType") = 2 Then
                            ' The percent check only changes how the value is shown in the note,
                            ' not the sum. With a "%" number format, a value of 0.045 is shown as
                            ' 4.5.
                            If Globals.ThisAddIn.Application.Worksheets(SheetName).Range(FormulaAddress).numberformat.ToString.Contains("%") Then
                                Comment = GetDataComment(drCodeValue("ApplicationFileID").ToString, drCodeValue("FFValue").ToString, drCodeValue("FilePageNo").ToString, drCodeValue("FaxFormName").ToString, drCodeValue("FaxFieldName").ToString, True)
                            Else
                                Comment = GetDataComment(drCodeValue("ApplicationFileID").ToString, drCodeValue("FFValue").ToString, drCodeValue("FilePageNo").ToString, drCodeValue("FaxFormName").ToString, drCodeValue("FaxFieldName").ToString, False)
                            End If
                        Else
                            Comment = GetDataComment(drCodeValue("ApplicationFileID").ToString, drCodeValue("FFValue").ToString, drCodeValue("FilePageNo").ToString, drCodeValue("FaxFormName").ToString, drCodeValue("FaxFieldName").ToString, False)
                        End If


                        ' For numeric rows the new note is appended on a new line after any
                        ' existing comment text. A cell with several matching rows therefore
                        ' collects one note per row.
                        If Not Globals.ThisAddIn.Application.Worksheets(SheetName).Range(FormulaAddress).comment Is Nothing Then

                            Dim varComment As Microsoft.Office.Interop.Excel.Comment

                            Dim retcomment As String


                            varComment = Globals.ThisAddIn.Application.Worksheets(SheetName).Range(FormulaAddress).comment

                            retcomment = varComment.Text

                            Globals.ThisAddIn.Application.Worksheets(SheetName).Range(FormulaAddress).comment.delete

                            Globals.ThisAddIn.Application.Worksheets(SheetName).Range(FormulaAddress).addcomment(retcomment & vbNewLine & Comment)

                        Else
                            Globals.ThisAddIn.Application.Worksheets(SheetName).Range(FormulaAddress).addComment(Comment)
                        End If
                    Else
                        ' For any other DataType the result is this row's raw text, so when
                        ' several rows match, the last one with a value wins.
                        GetFaxCodeData = drCodeValue("FFValue").ToString

                        Comment = GetDataComment(drCodeValue("ApplicationFileID").ToString, drCodeValue("FFValue").ToString, drCodeValue("FilePageNo").ToString, drCodeValue("FaxFormName").ToString, drCodeValue("FaxFieldName").ToString)
                        ' For text values an existing comment is kept unchanged, and the new note
                        ' is only added when the cell has none.
                        If Not Globals.ThisAddIn.Application.Worksheets(SheetName).Range(FormulaAddress).comment Is Nothing Then
                        Else
                            Globals.ThisAddIn.Application.Worksheets(SheetName).Range(FormulaAddress).addComment(Comment)
                        End If
                    End If

                End If
            Next
        Catch ex As Exception
            WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Builds the four-line note: the value; the source file name and page; the form type; and the
    ''' field name. The file name comes from the first dtTemplateInfo row with this
    ''' ApplicationFileID. If no row matches, indexing drCode(0) throws, and the error is logged and
    ''' rethrown.
    ''' </summary>
    Private Function GetDataComment(ByVal ApplicationFileID As String, ByVal FFValue As String, ByVal FilePageNo As String, ByVal FaxFormName As String, ByVal FaxFieldName As String) As String
        Try
            Dim drCode As DataRow()
            Dim strFilter As String
            strFilter = "ApplicationFileID= '" & ApplicationFileID & "'"
            drCode = dtTemplateInfo.Select(strFilter)

            Return "Value: " & FFValue & vbNewLine & "File: " & drCode(0)("FileName").ToString & ", PageNo: " & FilePageNo & vbNewLine & "Form Type: " & FaxFormName & vbNewLine & FaxFieldName

        Catch ex As Exception
            WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Same note as the five-argument overload, except that with blpercentage set the value is
    ''' multiplied by 100 before it is shown. The value must then parse as a number, or CDbl throws.
    ''' </summary>
    Private Function GetDataComment(ByVal ApplicationFileID As String, ByVal FFValue As String, ByVal FilePageNo As String, ByVal FaxFormName As String, ByVal FaxFieldName As String, ByVal blpercentage As Boolean) As String
        Try


            Dim drCode As DataRow()
            Dim strFilter As String
            strFilter = "ApplicationFileID= '" & ApplicationFileID & "'"
            drCode = dtTemplateInfo.Select(strFilter)
            If blpercentage Then
                FFValue = CDbl(FFValue) * 100
            End If

            Return "Value: " & FFValue & vbNewLine & "File: " & drCode(0)("FileName").ToString & ", PageNo: " & FilePageNo & vbNewLine & "Form Type: " & FaxFormName & vbNewLine & FaxFieldName
        Catch ex As Exception
            WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Address-based variant. FormulaLocation is split on "!", and the sheet part has "=" and quote
    ''' marks removed. For example, ='Rates'!B5 gives sheet Rates and range B5. Only the code is
    ''' used to filter rows here, and every note added is then passed to FormatComments.
    ''' </summary>
    Public Function GetFaxCodeData(ByVal CellData As String, ByVal FormulaLocation As String) As String

        ' The Integer 0 is converted to the string "0", which is returned when nothing matches.
        Dim RetuenValue As String = 0
        Dim formulaAddressSplit() As String = FormulaLocation.Split("!")

        Dim TemplateCellData As String
        TemplateCellData = CellData.Replace("LB(", "").Replace(")", "").Replace("\", "").Replace("""", "")
        Dim drCode As DataRow()
        Dim strFilter As String
        Dim strTemplateFilter As String
        strFilter = "FaxDWPCodeYear= '" & TemplateCellData & "'"
        strTemplateFilter = "FaxDWPCodeYear= '" & TemplateCellData.Replace("\", "") & "'"
        drCode = dtFaxCodeData.Select(strFilter)
        ' Returns early so an empty match never touches the worksheet.
        If drCode Is Nothing OrElse drCode.Length = 0 Then
            RetuenValue = 0
            Return RetuenValue
        End If
        Try
            For Each drCodeValue In drCode
                ' A row that throws ends the loop, and the handler below logs and shows the error.
                Try
                    Dim Comment As String
                    If drCodeValue("DataType").ToString = "1" Or drCodeValue("DataType").ToString = "2" Then

                        ' Here an empty value counts as 0 in the sum, so the result still reflects
                        ' the other rows. Only rows with a value get a note.
                        If drCodeValue("FFValue") = "" Then
                            RetuenValue = Convert.ToDecimal(RetuenValue) + Convert.ToDecimal(0)
                        Else
                            RetuenValue = Convert.ToDecimal(RetuenValue) + Convert.ToDecimal(drCodeValue("FFValue"))
                        End If

                        If drCodeValue("FFValue") <> "" Then
                            If drCodeValue("DataType") = 2 Then
                                If Globals.ThisAddIn.Application.Worksheets(formulaAddressSplit(0).Replace("=", "").Replace("'", "")).Range(formulaAddressSplit(1)).numberformat.ToString.Contains("%") Then
                                    Comment = GetDataComment(drCodeValue("ApplicationFileID").ToString, drCodeValue("FFValue").ToString, drCodeValue("FilePageNo").ToString, drCodeValue("FaxFormName").ToString, drCodeValue("FaxFieldName").ToString, True)
                                Else
                                    Comment = GetDataComment(drCodeValue("ApplicationFileID").ToString, drCodeValue("FFValue").ToString, drCodeValue("FilePageNo").ToString, drCodeValue("FaxFormName").ToString, drCodeValue("FaxFieldName").ToString, False)
                                End If
                            Else
                                Comment = GetDataComment(drCodeValue("ApplicationFileID").ToString, drCodeValue("FFValue").ToString, drCodeValue("FilePageNo").ToString, drCodeValue("FaxFormName").ToString, drCodeValue("FaxFieldName").ToString, False)
                            End If


                            If Globals.ThisAddIn.Application.Worksheets(formulaAddressSplit(0).Replace("=", "").Replace("'", "")).Range(formulaAddressSplit(1)).Comment Is Nothing Then
                                Globals.ThisAddIn.Application.Worksheets(formulaAddressSplit(0).Replace("=", "").Replace("'", "")).Range(formulaAddressSplit(1)).AddComment(Comment)
                            Else
                                Dim varComment As Microsoft.Office.Interop.Excel.Comment

                                Dim retcomment As String

                                varComment = Globals.ThisAddIn.Application.Worksheets(formulaAddressSplit(0).Replace("=", "").Replace("'", "")).Range(formulaAddressSplit(1)).Comment

                                retcomment = varComment.Text

                                Globals.ThisAddIn.Application.Worksheets(formulaAddressSplit(0).Replace("=", "").Replace("'", "")).Range(formulaAddressSplit(1)).Comment.delete

                                Globals.ThisAddIn.Application.Worksheets(formulaAddressSplit(0).Replace("=", "").Replace("'", "")).Range(formulaAddressSplit(1)).AddComment(retcomment & vbNewLine & Comment)
                            End If
                            FormatComments(formulaAddressSplit(0).Replace("=", "").Replace("'", ""), formulaAddressSplit(1))
                        End If
                    Else
                        ' For text types, an empty value resets the result to "0". Otherwise the
                        ' row's text replaces it, so the last row decides.
                        If drCodeValue("FFValue") = "" Then
                            RetuenValue = 0
                        Else
                            RetuenValue = Convert.ToString(drCodeValue("FFValue"))
                        End If

                        If drCodeValue("FFValue") <> "" Then
                            Comment = GetDataComment(drCodeValue("ApplicationFileID").ToString, drCodeValue("FFValue").ToString, drCodeValue("FilePageNo").ToString, drCodeValue("FaxFormName").ToString, drCodeValue("FaxFieldName").ToString)
                            If Globals.ThisAddIn.Application.Worksheets(formulaAddressSplit(0).Replace("=", "").Replace("'", "")).Range(formulaAddressSplit(1)).Comment Is Nothing Then
                                Globals.ThisAddIn.Application.Worksheets(formulaAddressSplit(0).Replace("=", "").Replace("'", "")).Range(formulaAddressSplit(1)).AddComment(Comment)
                            Else
                            End If
                            FormatComments(formulaAddressSplit(0).Replace("=", "").Replace("'", ""), formulaAddressSplit(1))
                        End If
                    End If
                Catch
                    Throw
                End Try
            Next
        Catch ex As Exception
            WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
        Return RetuenValue
    End Function


    ''' <summary>
    ''' Maps the codes VA and VR to "Row", and HA and HC to "Column". Any other value, including an
    ''' empty string, gives "Sheet". Comparisons are case-sensitive under the default Option Compare
    ''' Binary.
    ''' </summary>
    Public Function GetOrientationType(ByVal Orientation As String) As String
        Try
            If Orientation = "VA" Then
                GetOrientationType = "Row"
            ElseIf Orientation = "VR" Then
                GetOrientationType = "Row"
            ElseIf Orientation = "HA" Then
                GetOrientationType = "Column"
            ElseIf Orientation = "HC" Then
                GetOrientationType = "Column"
            Else
                GetOrientationType = "Sheet"
            End If
            Return GetOrientationType
        Catch ex As Exception
            WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Shows a themed message box and returns the button clicked. "OK" and "Error" give a single OK
    ''' button with an info or error icon. "YesNoCancel" gives three buttons with the first as
    ''' default. Any other type gives Yes/No with no icon.
    ''' </summary>
    Public Shared Function MessageWidow(ByVal strMessage As String, ByVal strMessageType As String) As DialogResult
        Select Case strMessageType
            Case "OK"
                Return Telerik.WinControls.RadMessageBox.Show(strMessage, "GalleVik Addins", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Info)
            Case "Error"
                Return Telerik.WinControls.RadMessageBox.Show(strMessage, "GalleVik Addins", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)
            Case "YesNoCancel"
                Return Telerik.WinControls.RadMessageBox.Show(strMessage, "GalleVik Addins", MessageBoxButtons.YesNoCancel, Telerik.WinControls.RadMessageIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button1)
            Case Else
                Return Telerik.WinControls.RadMessageBox.Show(strMessage, "GalleVik Addins", MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.None, System.Windows.Forms.MessageBoxDefaultButton.Button1)
        End Select
    End Function
    ''' <summary>
    ''' Appends one entry to Errors\LBErrorlog.txt under the add-in's base directory, creating the
    ''' folder when absent. Each entry has a title, message, stack trace and local time, followed by
    ''' a separator line.
    ''' </summary>
    Public Sub WriteToErrorLog(ByVal msg As String, ByVal stkTrace As String, ByVal title As String)
        Try
            Dim fs As System.IO.FileStream = Nothing
            Dim sw As System.IO.StreamWriter = Nothing
            Dim path As String = AppDomain.CurrentDomain.BaseDirectory
            'Checking for file availibility
            If Not System.IO.Directory.Exists(System.IO.Path.Combine(path, "Errors")) Then
                System.IO.Directory.CreateDirectory(System.IO.Path.Combine(path, "Errors"))
            End If
            ' This first open with OpenOrCreate creates the file if it is missing. It is closed
            ' right away, and the write happens in the Append-mode stream below.
            fs = New System.IO.FileStream(System.IO.Path.Combine(path, "Errors", "LBErrorlog.txt"), IO.FileMode.OpenOrCreate, IO.FileAccess.ReadWrite)
            sw = New IO.StreamWriter(fs)
            sw.Close()
            fs.Close()
            fs = New System.IO.FileStream(System.IO.Path.Combine(path, "Errors", "LBErrorlog.txt"), IO.FileMode.Append, IO.FileAccess.Write)
            sw = New System.IO.StreamWriter(fs)
            sw.Write("Title: " + title + vbCrLf)
            sw.Write("Message: " + msg + vbCrLf)
            sw.Write("StackTrace: " + stkTrace + vbCrLf)
            sw.Write("Date/Time: " + DateTime.Now.ToString() + vbCrLf)
            sw.Write("================================================" + vbCrLf)
            sw.Close()
            fs.Close()
        Catch

        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Sends a request to a fixed address and returns True if any response comes back. A failure
    ''' returns False: no network, DNS errors, or an HTTP error status, since GetResponse throws a
    ''' WebException for those.
    ''' </summary>
    Public Function IsValidUrl() As Boolean
        Dim result As Boolean = False
        Dim UrlItm As String = "https://updates.example/Enhancements/Enhancements.html"
        Dim wrs As System.Net.HttpWebRequest
        Dim wrp As System.Net.HttpWebResponse = Nothing
        Try
            wrs = DirectCast(System.Net.HttpWebRequest.Create(UrlItm), Net.HttpWebRequest)
            wrp = DirectCast(wrs.GetResponse(), System.Net.HttpWebResponse)
            Return True
        Catch ex As Exception
            Return False
        Finally
            ' The response is closed in Finally so its connection is released whether the check
            ' passes or fails.
            If (wrp IsNot Nothing) Then
                wrp.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Shows the network-failure form modally and on top of other windows. The call blocks until
    ''' the user closes it.
    ''' </summary>
    Public Sub NetworkFailedWindow()
        Dim Networkfailed As New frmNetworkFailedWindow
        Networkfailed.TopMost = True
        Networkfailed.ShowDialog()
    End Sub

End Class
