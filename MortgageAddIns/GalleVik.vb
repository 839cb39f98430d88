' Excel ribbon handlers that check a template workbook and upload it to a web service. Validation
' resolves each repeatable group's defined name into a sheet and row/column bounds. It then checks
' that each group's cells map to a single form type and that every "LB(" tag cell holds at most
' one quoted text. Uploading saves, closes, reads and reopens the workbook to get its bytes, sends
' them, and runs the save steps only when a nonzero template id comes back. The fields bytearray,
' intTemplateid and objSaveTemplateData carry state between steps, so ByteConversion must run
' before UploadExcelFile, and UploadExcelFile before the post-upload steps.
Imports Telerik.WinControls.UI
Imports Microsoft.Office.Tools.Ribbon
Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic
Imports System.Linq
Imports System.Xml.Linq.XDocument
Imports Telerik.WinControls.Enumerations
Imports System.IO
Imports System.Text.RegularExpressions
Imports Add_Ins_Helper

Partial Public Class GalleVik
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    ''' <summary>
    ''' Set to Nothing once the post-upload save steps finish, so each upload starts without them.
    ''' </summary>
    Dim dsRepeatableGroupData As DataSet
    Dim dsRepeatableData As DataSet
    ''' <summary>
    ''' Set from the configured service URL on each upload click; UploadExcelFile relies on it being
    ''' set first.
    ''' </summary>
    Dim objSaveTemplateData As Add_Ins_Helper.AddInsSupport
    ''' <summary>
    ''' Id returned by the upload; 0 means the upload failed and the post-upload steps are skipped.
    ''' </summary>
    Dim intTemplateid As Integer
    ''' <summary>
    ''' Workbook file contents filled by ByteConversion; it stays Nothing if reading the file
    ''' failed.
    ''' </summary>
    Dim bytearray As Byte()
    Dim CommonFnct As CommonFunction

    Friend WithEvents tbDesignTemplate As Microsoft.Office.Tools.Ribbon.RibbonToggleButton

    Private Sub tbValidatetemplate_Click(sender As System.Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        'Validation Process

        Try
            ' The service address must answer before any work starts; otherwise a network failure
            ' window is shown and nothing else happens.
            If CommonFnct.IsValidUrl() = False Then
                CommonFnct.NetworkFailedWindow()
                Exit Sub
            End If
            Dim valid As Boolean
            ' A workbook carrying the "SampleGeneration" custom property skips every check and
            ' shows no dialog at all.
            If CheckProperty("SampleGeneration") = False Then
                valid = True
                'check if the Repeatable Group Sheet's Name contains comma
                Dim oactivesheet As Excel.Sheets = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets
                ' Sheets are read late-bound as Object, so name resolves at run time; both commas
                ' and apostrophes are rejected here.
                Dim comma As IEnumerable(Of Object) = From item As Object In oactivesheet.Cast(Of Object)() Where (item.name.Contains(",")) Or (item.name.Contains("'"))


                If comma.Count <> 0 Then
                    MsgBox("Comma is not allowed in SheetName")
                    Exit Sub
                End If

                ' A RefersTo of "='Loan Data'!$B$3:$D$10" splits on "!" into sheet Loan Data and
                ' range B3:D10, giving startRow 3, startColumn 2, EndRow 10 and EndColumn 4; a
                ' single cell such as "=Sheet1!$C$5" gives start and end both at row 5, column 3.
                For Each item As RepeatableGroup In TemplateDesignerData.arrrepeatablegroup
                    Dim refersto As Excel.Name = Globals.ThisAddIn.Application.Names.Item(item.Name)
                    Dim str As String() = refersto.RefersTo.ToString().Split("!")
                    item.SheetName = str(0).Replace("=", "").Replace("'", "").Trim
                    item.Range = str(1).Replace("$", "")
                    Dim item2 As String() = item.Range.Split(":")
                    If item2.Length > 1 Then
                        ' Only Row and Column are read, and these come from the address alone, so
                        ' resolving it against the active sheet gives the same numbers.
                        item.startRow = Globals.ThisAddIn.Application.Range(item2(0)).Row
                        item.startColumn = Globals.ThisAddIn.Application.Range(item2(0)).Column

                        item.EndRow = Globals.ThisAddIn.Application.Range(item2(1)).Row
                        item.EndColumn = Globals.ThisAddIn.Application.Range(item2(1)).Column
                    Else

                        item.startRow = Globals.ThisAddIn.Application.Range(item2(0)).Row
                        item.startColumn = Globals.ThisAddIn.Application.Range(item2(0)).Column

                        item.EndRow = Globals.ThisAddIn.Application.Range(item2(0)).Row
                        item.EndColumn = Globals.ThisAddIn.Application.Range(item2(0)).Column
                    End If
                Next
                ' The first group that fails stops the loop, so later groups are not checked and
                ' only one error is shown.
                For Each item As RepeatableGroup In TemplateDesignerData.arrrepeatablegroup
                    If Not validateFormType(item) Then
                        Dim frm As New frmMessage("Data is not valid. Please Correct.", item.Name, "Show Error Details", "Cancel")
                        frm.ShowDialog()
                        Dim result = frm.Result()
                        frm.Dispose()
                        frm = Nothing
                        valid = False
                        Exit For
                    End If
                Next
                ' The sheet-wide tag scan runs only after every group has passed its form-type
                ' check.
                If valid = True Then
                    Dim err = ValidateCellData()
                    If err IsNot Nothing Then
                        ' The first offending cell is passed to the dialog as a Range so the error
                        ' details can point to it.
                        Dim frm As New frmMessage("Data is not valid. Please Correct.", CType(err, Global.Microsoft.Office.Interop.Excel.Range), "Show Error Details", "Cancel")
                        frm.ShowDialog()
                        Dim result = frm.Result()
                        frm.Dispose()
                        frm = Nothing
                        valid = False
                    End If
                End If
                If valid = True Then
                    Dim frm As New frmMessage("Data is Valid. To generate a sample output, please click on ‘Generate Sample’", "Generate Sample", "Close")
                    frm.ShowDialog()
                    Dim result = frm.Result()
                    frm.Dispose()
                    frm = Nothing
                End If
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Returns True as soon as a property named "SampleGeneration" is found, and False for an empty
    ''' collection or no match; on an exception it logs and returns the default False.
    ''' </summary>
    Private Function CheckSampleGenaration() As Boolean
        Try
            Dim val As Boolean
            For Each obj In Globals.ThisAddIn.Application.ActiveWorkbook.CustomDocumentProperties
                If obj.name = "SampleGeneration" Then
                    val = True
                    Return val
                Else
                    val = False
                End If
            Next
            Return val
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Dim err = ex.Message.ToString
        End Try
    End Function

    ''' <summary>
    ''' Indexing CustomDocumentProperties with a name that is not there raises an error, and the
    ''' Catch turns any such failure into False, meaning "absent".
    ''' </summary>
    Public Function CheckProperty(ByVal prop As String) As Boolean
        Try
            If Globals.ThisAddIn.Application.ActiveWorkbook.CustomDocumentProperties(prop) Is Nothing Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Walks the group's rectangle row by row; each cell whose value is a key in dctFaxcodeid
    ''' contributes a form type. The first one found fixes it, and any later cell with a different
    ''' type returns False at once. For example, types 7, 7 and a blank give True, while 7 then 9
    ''' returns False at the 9. An inverted rectangle, or an exception (after logging), returns the
    ''' default False.
    ''' </summary>
    Private Function validateFormType(ByVal obj As RepeatableGroup) As Boolean
        Try
            Dim valid As Boolean

            Dim formtype As Integer = 0
            For row = obj.startRow To obj.EndRow
                For col = obj.startColumn To obj.EndColumn
                    Dim cell As Excel.Range = Globals.ThisAddIn.Application.Worksheets(obj.SheetName).Cells(row, col)
                    If cell.Value IsNot Nothing AndAlso TemplateDesignerData.dctFaxcodeid.ContainsKey(cell.Value) Then
                        If TemplateDesignerData.dctFaxcodeid.ContainsKey(cell.Value) Then
                            ' Zero stands for "no type yet", so a key that maps to 0 never fixes
                            ' the type.
                            If formtype = 0 Then
                                formtype = TemplateDesignerData.dctFaxcodeid(cell.Value)
                                valid = True
                            Else
                                If formtype <> TemplateDesignerData.dctFaxcodeid(cell.Value) Then
                                    valid = False
                                    Return False
                                Else
                                    formtype = TemplateDesignerData.dctFaxcodeid(cell.Value)
                                    valid = True
                                End If
                            End If
                        End If
                    Else

                        ' Cells that are empty or not in the dictionary do not affect the result.
                        valid = True
                    End If
                Next
            Next

            Return valid
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Returns the first cell, outside the sheet named "RepeatableGroupSheet", whose "LB(" tag
    ''' parses to more than one quoted text, or Nothing if none does. There is no Catch, so errors
    ''' go to the caller's handler.
    ''' </summary>
    Private Function ValidateCellData() As Object
        Dim row As Integer
        For Each item In Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets
            'check if Repeatable Sheet tag Formula is valid
            Dim tempitem = item
            Dim cell As Excel.Range = tempitem.UsedRange

            If tempitem.name <> "RepeatableGroupSheet" Then
                ' The indices are relative to UsedRange, so Cells(1,1) is the top-left used cell,
                ' not A1.
                For row = 1 To cell.Rows.Count
                    For col = 1 To cell.Columns.Count
                        Dim dcell As Excel.Range
                        dcell = cell.Cells(row, col)
                        If dcell.Formula IsNot Nothing AndAlso dcell.Formula <> "" Then
                            ' A real formula's Formula text begins with "=", so only tags entered
                            ' as plain text match; "=" is added so the parser will tokenize them.
                            If dcell.Formula.ToString.StartsWith("LB(") Then
                                Dim strformula = Isformula("=" & dcell.Formula.ToString)

                                ' A single-entry result such as LB("Rate") passes, while
                                ' LB("A","B") gives two entries and its cell is returned.
                                If strformula IsNot Nothing AndAlso strformula(0) IsNot Nothing Then
                                    If strformula.Length > 1 Then
                                        Return dcell
                                    End If
                                End If
                            End If

                        End If

                    Next
                Next
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the quoted texts of a formula, each wrapped as LB("text"). The result is Nothing
    ''' when the input lacks a leading "=" or an exception is logged, and {Nothing} when no text is
    ''' found.
    ''' </summary>
    Private Function Isformula(ByVal strFormula As String) As String()
        Try
            ' The array always keeps one empty trailing slot: each text is written into the last
            ' slot and the array then grows by one.
            Dim result As String() = New String(0) {}
            If strFormula.StartsWith("=") Then
                Dim formula = New ExcelFormulaParser.ExcelFormula(strFormula)

                Dim watch As String = Nothing
                Dim tokens As New List(Of ExcelFormulaParser.ExcelFormulaToken)(formula)

                For x As Integer = 0 To tokens.Count - 1 Step 1

                    If tokens(x).Subtype = ExcelFormulaParser.ExcelFormulaTokenSubtype.Currency Then
                        watch = tokens(x).Value
                    ElseIf tokens(x).Subtype = ExcelFormulaParser.ExcelFormulaTokenSubtype.Logical Then
                        Continue For
                    ElseIf tokens(x).Subtype = ExcelFormulaParser.ExcelFormulaTokenSubtype.Text Then
                        ' A "<>" text is not collected. Every other text token is wrapped as LB("value").
                        If tokens(x).Value <> "<>" Then
                            result(result.Length - 1) = "LB(" & ControlChars.Quote.ToString & tokens(x).Value & ControlChars.Quote.ToString & ")"
                            Array.Resize(result, result.Length + 1)
                        End If
                    ElseIf tokens(x).Subtype = ExcelFormulaParser.ExcelFormulaTokenSubtype.Stop Then
                        watch = Nothing
                    End If
                Next

                ' Drops the empty trailing slot. Two texts grow the array 1→2→3 and it is cut to
                ' 2; with no texts it stays at length 1 holding Nothing.
                If result.Length <> 1 Then Array.Resize(result, result.Length - 1)
                Return result
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Function

    Private Sub btn_Manage_Tempt_Click(sender As System.Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)

        ' The service check sits outside the Try, so a failure in it is not logged here.
        If CommonFnct.IsValidUrl() = False Then
            CommonFnct.NetworkFailedWindow()
            Exit Sub
        End If

        Try
            objSaveTemplateData = AddInsSupport.GetInstance(ApplicationSettings.LoadWSUrl())

            ' When the toggle is off, it is turned on only long enough to run its click handler,
            ' then turned back off, so that handler runs before every upload.
            If tbDesignTemplate.Checked = False Then
                tbDesignTemplate.Checked = True
                Me.tbDesignTemplate_Click(sender, e)
                tbDesignTemplate.Checked = False
            End If
            Dim oactivesheet As Excel.Sheets = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets
            ' Only commas are rejected here, not apostrophes as in validation.
            Dim comma As IEnumerable(Of Object) = From item As Object In oactivesheet.Cast(Of Object)() Where (item.name.Contains(","))

            If comma.Count <> 0 Then
                MsgBox("Comma is not allowed in SheetName")
                Exit Sub
            End If
            ' ByteConversion leaves bytearray as Nothing on failure, which ends the upload before
            ' anything is sent.
            ByteConversion()
            If bytearray Is Nothing Then Exit Sub
            UploadExcelFile()

            ' Group bounds are resolved again from the reopened workbook's names before the save
            ' steps, which run only for a nonzero id and in this fixed order.
            If intTemplateid <> 0 Then
                For Each item As RepeatableGroup In TemplateDesignerData.arrrepeatablegroup
                    Dim refersto As Excel.Name = Globals.ThisAddIn.Application.Names.Item(item.Name)
                    Dim str As String() = refersto.RefersTo.ToString().Split("!")
                    item.SheetName = str(0).Replace("=", "").Replace("'", "").Trim
                    item.Range = str(1).Replace("$", "")
                    Dim item2 As String() = item.Range.Split(":")

                    If item2.Length > 1 Then
                        item.startRow = Globals.ThisAddIn.Application.Range(item2(0)).Row
                        item.startColumn = Globals.ThisAddIn.Application.Range(item2(0)).Column

                        item.EndRow = Globals.ThisAddIn.Application.Range(item2(1)).Row
                        item.EndColumn = Globals.ThisAddIn.Application.Range(item2(1)).Column
                    Else

                        item.startRow = Globals.ThisAddIn.Application.Range(item2(0)).Row
                        item.startColumn = Globals.ThisAddIn.Application.Range(item2(0)).Column

                        item.EndRow = Globals.ThisAddIn.Application.Range(item2(0)).Row
                        item.EndColumn = Globals.ThisAddIn.Application.Range(item2(0)).Column
                    End If
                Next

                AddFaxFormID()
                RepetableGroupSheetCreate()
                SaveGetRepatableGroupData()
                SaveCellData()
                dsRepeatableGroupData = Nothing
                dsRepeatableData = Nothing
                ' Takes the text before the first dot, so "Loan.Plan.xlsx" is reported as "Loan".
                Dim fullpath As String() = Globals.ThisAddIn.Application.ActiveWorkbook.Name.ToString().Split(".")
                MsgBox(fullpath(0) & " is uploaded successfully", MsgBoxStyle.OkOnly, "GalleVik")
            End If

        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        Finally
            Dim refersto As Excel.Name = Nothing
            Dim str As String() = Nothing
            Dim fullpath As String() = Nothing
            Dim item2 As String() = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Runs the same checks as the validate button but returns the outcome and shows no success
    ''' dialog. It returns False when the "SampleGeneration" property exists or an exception is
    ''' logged; resetting valid in Finally does not change a value already returned.
    ''' </summary>
    Private Function Validation() As Boolean
        Dim valid As Boolean
        Try
            If CheckProperty("SampleGeneration") = False Then
                For Each item As RepeatableGroup In TemplateDesignerData.arrrepeatablegroup
                    Dim refersto As Excel.Name = Globals.ThisAddIn.Application.Names.Item(item.Name)
                    Dim str As String() = refersto.RefersTo.ToString().Split("!")
                    item.SheetName = str(0).Replace("=", "").Replace("'", "").Trim
                    item.Range = str(1).Replace("$", "")
                    Dim item2 As String() = item.Range.Split(":")
                    If item2.Length > 1 Then
                        item.startRow = Globals.ThisAddIn.Application.Range(item2(0)).Row
                        item.startColumn = Globals.ThisAddIn.Application.Range(item2(0)).Column

                        item.EndRow = Globals.ThisAddIn.Application.Range(item2(1)).Row
                        item.EndColumn = Globals.ThisAddIn.Application.Range(item2(1)).Column
                    Else

                        item.startRow = Globals.ThisAddIn.Application.Range(item2(0)).Row
                        item.startColumn = Globals.ThisAddIn.Application.Range(item2(0)).Column

                        item.EndRow = Globals.ThisAddIn.Application.Range(item2(0)).Row
                        item.EndColumn = Globals.ThisAddIn.Application.Range(item2(0)).Column
                    End If
                Next
                valid = True
                For Each item As RepeatableGroup In TemplateDesignerData.arrrepeatablegroup
                    If Not validateFormType(item) Then
                        Dim frm As New frmMessage("Data is not valid. Please Correct.", item.Name, "Show Error Details", "Cancel")
                        frm.ShowDialog()
                        Dim result = frm.Result()
                        frm = Nothing
                        valid = False
                        Exit For
                    End If
                Next
                If valid = True Then
                    Dim err = ValidateCellData()
                    If err IsNot Nothing Then
                        Dim frm As New frmMessage("Data is not valid. Please Correct.", CType(err, Global.Microsoft.Office.Interop.Excel.Range), "Show Error Details", "Cancel")
                        frm.ShowDialog()
                        Dim result = frm.Result()
                        frm = Nothing
                        valid = False
                    End If
                End If
                If valid = True Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        Finally
            Dim refersto As Excel.Name = Nothing
            Dim str As String() = Nothing
            Dim item2 As String() = Nothing
            valid = False
            Dim err As Object = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Saves first so the file on disk matches the open workbook, and reads FullName before Close
    ''' because the workbook object is gone afterwards. The workbook is closed because Excel keeps
    ''' the file open, which would block the read.
    ''' </summary>
    Private Sub ByteConversion()
        Globals.ThisAddIn.Application.ActiveWorkbook.Save()
        Dim excelFilePath As String = Globals.ThisAddIn.Application.ActiveWorkbook.FullName
        bytearray = Nothing
        Try
            Globals.ThisAddIn.Application.ActiveWorkbook.Close()
            bytearray = ConvertFileInBytes(excelFilePath)
            Globals.ThisAddIn.Application.Workbooks.Open(excelFilePath)
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
            ' Reopens the file only if no open workbook has the same full path, so a failure after
            ' the reopen does not open a second copy.
            If Not Globals.ThisAddIn.Application.Workbooks.Cast(Of Excel.Workbook)().Any(Function(w) w.FullName = excelFilePath) Then
                Globals.ThisAddIn.Application.Workbooks.Open(excelFilePath)
            End If
        Finally
            excelFilePath = Nothing
        End Try

    End Sub
    ''' <summary>
    ''' Reads the whole file into a buffer sized to its length with one Read call; an empty file
    ''' gives an empty array. Errors are rethrown to the caller, and the stream is closed in Finally
    ''' either way.
    ''' </summary>
    Public Function ConvertFileInBytes(ByVal Filename As String) As Byte()
        Dim fs As FileStream = Nothing
        Dim Data As Byte()

        Try
            fs = New FileStream(Filename, FileMode.Open, IO.FileAccess.Read)
            Data = New [Byte](fs.Length - 1) {}

            fs.Read(Data, 0, fs.Length)
            Return Data
        Catch objException As Exception
            Throw objException
        Finally
            If fs IsNot Nothing Then
                fs.Close()
                fs.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Sends the bytes together with the account id, workbook name, sheet count, fixed flags and
    ''' user id, and keeps the id that comes back. Any failure is logged and shown, and sets the id
    ''' to 0 so the caller skips the post-upload steps.
    ''' </summary>
    Private Sub UploadExcelFile()

        Try
            intTemplateid = objSaveTemplateData.UploadBytes(TemplateDesignerData.intAccountid, bytearray, Globals.ThisAddIn.Application.ActiveWorkbook.Name, 1, Globals.ThisAddIn.Application.Sheets.Count, "S"c, "Y"c, "Y"c, "jdoe", TemplateDesignerData.intUserID)
        Catch ex As Exception
            intTemplateid = 0
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try

    End Sub
End Class
