' Keeps Excel cell comments and workbook state in step for the refresh toolbar. It merges queued
' user-defined comment text into cells, re-formats comments across each sheet's used range,
' deletes the two view-form worksheets, and resets submission-queue bookkeeping and cached data
' tables. Cells are addressed either as "Sheet!Address" keys or as six-part underscore-separated
' range names whose last part is a numeric index. CreateNewNameRange derives the next index.
' WriteRepeatableEntitySetCorrect shifts field positions by the offset between index 1 and a new
' range, then writes the values and source comments.
Imports System.Windows
Imports Microsoft.Office.Interop
Imports Add_Ins_Helper.Common
Imports Add_Ins_Helper.TemplateDesignerData
Imports Add_Ins_Helper.GlobalVariables
Imports System.Windows.Forms
Imports Add_Ins_Helper


Partial Public Class ucRefreshToolbar
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Each key of dctUserDefinedComment is split on "!" into a sheet name and a cell address, so
    ''' "Loan!B4" gives sheet "Loan" and range "B4". A range holds only one comment, so an existing
    ''' comment is deleted first. Its text is then re-added below the queued text, separated by a
    ''' new line.
    ''' </summary>
    Private Sub SetUserDefinedComments()
        Try
            For Each item In dctUserDefinedComment
                Dim strAddressSplitArray() As String = item.Key.Split("!")
                If Globals.ThisAddIn.Application.Worksheets(strAddressSplitArray(0)).Range(strAddressSplitArray(1)).Comment IsNot Nothing Then
                    Dim Comm As Excel.Comment
                    Dim strNewLable As String
                    Comm = Globals.ThisAddIn.Application.Worksheets(strAddressSplitArray(0)).Range(strAddressSplitArray(1)).Comment
                    strNewLable = Comm.Text
                    Globals.ThisAddIn.Application.Worksheets(strAddressSplitArray(0)).Range(strAddressSplitArray(1)).Comment.delete()
                    Globals.ThisAddIn.Application.Worksheets(strAddressSplitArray(0)).Range(strAddressSplitArray(1)).AddComment(item.Value & vbNewLine & strNewLable)
                Else
                    Globals.ThisAddIn.Application.Worksheets(strAddressSplitArray(0)).Range(strAddressSplitArray(1)).AddComment(item.Value)
                End If
                ' Formatting is applied after every add, whether the comment was merged or newly
                ' created.
                CommonFnct.FormatComments(strAddressSplitArray(0), strAddressSplitArray(1))
            Next
            ' The queue is cleared only after every entry succeeds. On an exception the remaining
            ' entries stay queued, and the error is logged and rethrown to the caller.
            dctUserDefinedComment.Clear()
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try
        
    End Sub

    ''' <summary>
    ''' Nothing happens when the cell has no comment. Otherwise the comment is removed, and its text
    ''' is passed with the combined "sheet!address" key to GetNonUserDefinedComment.
    ''' </summary>
    Private Sub GetUserDefinedCommentsonly(ByVal sheetName As String, ByVal Address As String)
        Dim strNewLable As String
        If Globals.ThisAddIn.Application.Worksheets(sheetName).Range(Address).Comment IsNot Nothing Then
            Dim Comm As Excel.Comment
            Comm = Globals.ThisAddIn.Application.Worksheets(sheetName).Range(Address).Comment
            strNewLable = Comm.Text
            Globals.ThisAddIn.Application.Worksheets(sheetName).Range(Address).Comment.delete()
            Dim strExistLable As String
            strExistLable = GetNonUserDefinedComment(strNewLable, sheetName & "!" & Address, True)
        End If
    End Sub

    ''' <summary>
    ''' On Error Resume Next turns a missing sheet into a nonzero Err.Number when its Name is read,
    ''' which serves as an existence probe. DisplayAlerts is switched off so Excel's delete
    ''' confirmation does not block, and it is turned back on at the end.
    ''' </summary>
    Public Sub DeleteViewFormSheet()
        Dim FORM_DATA_SHEET_NAME As String = "ViewFormDataSheet"
        Dim FORM_STRUCTURE_SHEET_NAME As String = "ViewFormStructureSheet"
        Dim sheet As String

        sheet = Nothing
        On Error Resume Next
        sheet = Globals.ThisAddIn.Application.Worksheets(FORM_DATA_SHEET_NAME).Name
        If Err.Number = 0 Then
            Globals.ThisAddIn.Application.DisplayAlerts = False
            Globals.ThisAddIn.Application.Worksheets(FORM_DATA_SHEET_NAME).Delete()
            ' Err is reset so the second probe starts from zero.
            Err.Clear()
        Else
            Err.Clear()
        End If

        sheet = Nothing
        sheet = Globals.ThisAddIn.Application.Worksheets(FORM_STRUCTURE_SHEET_NAME).Name
        If Err.Number = 0 Then
            Globals.ThisAddIn.Application.DisplayAlerts = False
            Globals.ThisAddIn.Application.Worksheets(FORM_STRUCTURE_SHEET_NAME).Delete()
        Else
            Err.Clear()
        End If
        Globals.ThisAddIn.Application.DisplayAlerts = True
    End Sub
    ''' <summary>
    ''' Writes intUpdatedSubmissionQueueID into the named custom document property and mirrors it
    ''' into intSubmissionQueueID. It then refreshes the per-file dictionaries, which are keyed by
    ''' the SPLBFileID property. Exceptions are logged and not rethrown.
    ''' </summary>
    Public Function CustomProperty(prop As String) As Object
        Dim CustomDocProp As Object
        Try
            CustomDocProp = Globals.ThisAddIn.Application.ActiveWorkbook.CustomDocumentProperties(prop)
            CustomDocProp.value = TemplateDesignerData.intUpdatedSubmissionQueueID
            TemplateDesignerData.intSubmissionQueueID = TemplateDesignerData.intUpdatedSubmissionQueueID

            ' Remove followed by Add replaces any existing entry. The value is taken from
            ' dctFileUpdatedSubmissionQueue for the same file id, and a missing id there raises
            ' into the catch.
            If Not Globals.ThisAddIn.dctFileSubmissionQueue.ContainsKey(CustomLBProperty("SPLBFileID")) Then
                Globals.ThisAddIn.dctFileSubmissionQueue.Add(CustomLBProperty("SPLBFileID"), Globals.ThisAddIn.dctFileUpdatedSubmissionQueue(CustomLBProperty("SPLBFileID")))
            Else
                Globals.ThisAddIn.dctFileSubmissionQueue.Remove(CustomLBProperty("SPLBFileID"))
                Globals.ThisAddIn.dctFileSubmissionQueue.Add(CustomLBProperty("SPLBFileID"), Globals.ThisAddIn.dctFileUpdatedSubmissionQueue(CustomLBProperty("SPLBFileID")))
            End If

            ' The refresh status for the file is reset to 0 whether or not an entry existed.
            If Not Globals.ThisAddIn.dctFileRefreshStatus.ContainsKey(CustomLBProperty("SPLBFileID")) Then
                Globals.ThisAddIn.dctFileRefreshStatus.Add(CustomLBProperty("SPLBFileID"), 0)
            Else
                Globals.ThisAddIn.dctFileRefreshStatus.Remove(CustomLBProperty("SPLBFileID"))
                Globals.ThisAddIn.dctFileRefreshStatus.Add(CustomLBProperty("SPLBFileID"), 0)
            End If

            If Not Globals.Ribbons.TDS.RefreshTaskPane Is Nothing Then Globals.Ribbons.TDS.RefreshTaskPane.Visible = False

            ' Both the schema and the rows are removed, so the next load can define its own
            ' columns.
            dtAppendedFormula.Columns.Clear()
            dtFormulaData.Columns.Clear()
            dtFormulaData1.Columns.Clear()
            dtDesignerData.Columns.Clear()

            dtAppendedFormula.Clear()
            dtFormulaData.Clear()
            dtFormulaData1.Clear()
            dtDesignerData.Clear()
            dctAppendedFaxData.Clear()
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
        End Try

        Return CustomDocProp
    End Function
    ''' <summary>
    ''' Visits every worksheet in the active workbook except "RepeatableGroupSheet". It calls
    ''' AddFormatComments once per cell of the used range, with indexes counted from 1 within that
    ''' range; a 3-row by 4-column used range gives 12 calls. Errors are logged and shown in a
    ''' message box.
    ''' </summary>
    Private Sub UpdateComments()
        Try
            For Each mainsheet In Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets
                Dim rng As Excel.Range
                With mainsheet
                    rng = .UsedRange
                End With
                If mainsheet.name <> "RepeatableGroupSheet" Then
                    For iRow = 1 To rng.Rows.Count
                        For iCol = 1 To rng.Columns.Count
                            With rng.Cells(iRow, iCol)
                                CommonFnct.AddFormatComments(mainsheet.name, iRow, iCol)
                            End With
                        Next
                    Next
                End If
            Next
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Only copies the event arguments into a local variable, so wheel events cause no further
    ''' action here.
    ''' </summary>
    Private Sub ucRefreshToolbar_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        Dim anEvent As MouseEventArgs = e
    End Sub
    ''' <summary>
    ''' Range names follow the pattern "p0_p1_p2_p3_p4_n". The incoming strLastRange is replaced by
    ''' the index-1 name built from the first five parts of strNewRange. The row and column offset
    ''' between the two ranges is added to every field, so with index 1 at row 10 and the new range
    ''' at row 15, every field moves down 5 rows.
    ''' </summary>
    Private Sub WriteRepeatableEntitySetCorrect(ByVal arrFields As ArrayList, ByVal strLastRange As String, ByVal strNewRange As String)
        Dim iRow, iCol, iNewRow, iNewCol As Integer, strCellText As String
        Dim strLastRangeSplitArray() As String = strNewRange.Split("_")
        strLastRange = strLastRangeSplitArray(0) & "_" & strLastRangeSplitArray(1) & "_" & strLastRangeSplitArray(2) & "_" & strLastRangeSplitArray(3) & "_" & strLastRangeSplitArray(4) & "_" & 1
        iRow = Globals.ThisAddIn.Application.Range(strLastRange).Row
        iCol = Globals.ThisAddIn.Application.Range(strLastRange).Column
        iNewRow = Globals.ThisAddIn.Application.Range(strNewRange).Row
        iNewCol = Globals.ThisAddIn.Application.Range(strNewRange).Column
        Dim Cell As Excel.Range
        For Each field As Add_Ins_Helper.LBField In arrFields
            strCellText = field.FFValue
            ' The fields are updated in place, so arrFields holds the shifted positions after the
            ' call.
            field.CellRow = field.CellRow + (iNewRow - iRow)
            field.CellColumn = field.CellColumn + (iNewCol - iCol)
            ' Application.Cells resolves against the active sheet.
            Cell = Globals.ThisAddIn.Application.Cells(field.CellRow, field.CellColumn)
            Cell.Value = strCellText
            ' Only fields with a positive ApplicationFieldID get highlighting and a source
            ' comment. Fields marked "N" for AutoVerified are shaded light yellow, and a cell's
            ' existing comment is left as it is.
            If field.ApplicationFieldID > 0 Then
                If field.AutoVerified = "N" Then
                    Cell.Interior.Color = Drawing.Color.LightYellow
                End If
                If Cell.Comment Is Nothing Then
                    Dim strCommentValue As String = "Value: " & field.FFValue & vbNewLine & "File: " & field.OriginalFileName & ", PageNo: " & field.FilePageNo & vbNewLine & "Form Type: " & field.FaxFormName & vbNewLine & field.FaxFieldName
                    Cell.AddComment(strCommentValue)
                End If
            End If
        Next field
    End Sub
    ''' <summary>
    ''' Increments the last underscore part, so "Grp_a_b_c_d_3" becomes "Grp_a_b_c_d_4". A name with
    ''' fewer than six parts, or a non-numeric last part, raises an error that is logged and shown,
    ''' and Nothing is returned.
    ''' </summary>
    Private Function CreateNewNameRange(ByVal strLastrange As String) As String
        Dim intLen As Integer
        Dim strNewNameRange As String
        Try
            intLen = 1
            Dim strLastRangeSplitArray() As String = strLastrange.Split("_")
            strNewNameRange = strLastRangeSplitArray(0) & "_" & strLastRangeSplitArray(1) & "_" & strLastRangeSplitArray(2) & "_" & strLastRangeSplitArray(3) & "_" & strLastRangeSplitArray(4) & "_" & (Convert.ToInt64(strLastRangeSplitArray(5)) + 1)
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
        Return strNewNameRange
    End Function
End Class
