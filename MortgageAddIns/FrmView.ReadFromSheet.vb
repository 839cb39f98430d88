' Flattens the form's list of fax forms into worksheet rows and rebuilds that list from such a
' sheet. Each row holds one field plus a copy of its parent form's values, so a form's columns
' repeat on every row of its fields. ReadFromSheet starts a form at each row where column 25
' changes, then addFaxFormFieldData scans the sheet for rows whose columns 1 and 25 both match
' that form and attaches them as fields. Both readers share the UsedRange field and append to
' arrobjFaxForms. The remaining handlers swap the cursor while the splitter is dragged.
Imports AlriDorNew
Imports Add_Ins_Helper

Partial Public Class FrmView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes one row per field, so a form with no fields leaves no trace on the sheet; row 1 is
    ''' not written.
    ''' </summary>
    Public Sub WriteToExcelFileold(ByVal xlWorkSheet As Microsoft.Office.Interop.Excel.Worksheet)
        Try
            ' Data starts at row 2, the same row ReadFromSheet begins reading from.
            Dim idx As Integer = 2
            For Each objFaxForm As FaxForm In arrobjFaxForms
                Dim faxform As FaxForm = objFaxForm
                For Each objfaxfield As FaxFormField In faxform.arrobjfields
                    ' Columns 1 to 11 and 25 to 27 and 31 to 32 hold form values, repeated on each
                    ' of the form's rows; columns 12 to 24 and 33 to 34 hold the field's own
                    ' values.
                    xlWorkSheet.Cells(idx, 1) = objFaxForm.FormId
                    xlWorkSheet.Cells(idx, 2) = objFaxForm.FormName
                    xlWorkSheet.Cells(idx, 3) = objFaxForm.FaxCode
                    xlWorkSheet.Cells(idx, 4) = objFaxForm.checked
                    xlWorkSheet.Cells(idx, 5) = objFaxForm.strGroupType
                    xlWorkSheet.Cells(idx, 6) = objFaxForm.OriginalYr
                    xlWorkSheet.Cells(idx, 7) = objFaxForm.ModifiedYr
                    xlWorkSheet.Cells(idx, 8) = objFaxForm.Taxyear
                    xlWorkSheet.Cells(idx, 9) = objFaxForm.OriginalTaxyear
                    xlWorkSheet.Cells(idx, 10) = objFaxForm.ModifiedState
                    xlWorkSheet.Cells(idx, 11) = objFaxForm.Dirty
                    xlWorkSheet.Cells(idx, 12) = objfaxfield.FieldId
                    xlWorkSheet.Cells(idx, 13) = objfaxfield.Namerange
                    xlWorkSheet.Cells(idx, 14) = objfaxfield.FaxCode
                    xlWorkSheet.Cells(idx, 15) = objfaxfield.checked
                    xlWorkSheet.Cells(idx, 16) = objfaxfield.Taxyear
                    xlWorkSheet.Cells(idx, 17) = objfaxfield.OriginalTaxyear
                    xlWorkSheet.Cells(idx, 18) = objfaxfield.amount
                    xlWorkSheet.Cells(idx, 19) = objfaxfield.CellRow
                    xlWorkSheet.Cells(idx, 20) = objfaxfield.CellColumn
                    xlWorkSheet.Cells(idx, 21) = objfaxfield.OriginalYr
                    xlWorkSheet.Cells(idx, 22) = objfaxfield.ModifiedYr
                    xlWorkSheet.Cells(idx, 23) = objfaxfield.ModifiedState
                    xlWorkSheet.Cells(idx, 24) = objfaxfield.Dirty
                    xlWorkSheet.Cells(idx, 25) = objFaxForm.ApplicationFaxFormId
                    xlWorkSheet.Cells(idx, 26) = objFaxForm.LinkFaxFormid
                    xlWorkSheet.Cells(idx, 27) = objFaxForm.EffectiveRGFormidrmId
                    xlWorkSheet.Cells(idx, 31) = objFaxForm.SetID
                    xlWorkSheet.Cells(idx, 32) = objFaxForm.ApplicationSetID
                    xlWorkSheet.Cells(idx, 33) = objfaxfield.ApplicationFileID
                    xlWorkSheet.Cells(idx, 34) = objfaxfield.FilePageNo
                    ' Column 30 records the repeatable-form dictionaries: 1 for the delete
                    ' dictionary, 2 for the append one. If a form is in both, the append check
                    ' runs second, so 2 is what stays.
                    If dctadddeleteRepeteableFaxForm.ContainsKey(faxform) Then
                        xlWorkSheet.Cells(idx, 30) = 1
                    End If
                    ' Column 28 takes the form's value from the append dictionary; column 29 below
                    ' takes it from the clear dictionary.
                    If dctaddAppendRepeteableFaxForm.ContainsKey(faxform) Then
                        xlWorkSheet.Cells(idx, 28) = dctaddAppendRepeteableFaxForm(faxform)
                        xlWorkSheet.Cells(idx, 30) = 2
                    End If
                    If dctClearAppendRepeteableFaxForm.ContainsKey(faxform) Then
                        xlWorkSheet.Cells(idx, 29) = dctClearAppendRepeteableFaxForm(faxform)
                    End If
                    idx = idx + 1
                Next
            Next
        Catch ex As Exception
            ' Rows written before the failure remain on the sheet.
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing when the sheet is missing, and adds to arrobjFaxForms without clearing it, so
    ''' reading twice lists each form twice.
    ''' </summary>
    Public Sub ReadFromSheet(ByVal strSheetName As String)
        Try
            If SheetExists(strSheetName) Then
                ' Cells on UsedRange count from the used range's top-left corner, so the column
                ' numbers here assume the data starts in column A and row 1.
                UsedRange = Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets(strSheetName).UsedRange
                Dim i As Integer
                Dim intFaxform As Integer
                Dim intFaxformId As Integer
                intFaxform = 0
                i = 2
                ' Row 1 is skipped, matching the writer's start at row 2.
                For i = 2 To UsedRange.Rows.Count
                    ' A form is built only where column 25 differs from the previous form's value,
                    ' so a form's rows must be contiguous. For values 7, 7, 9, forms start at rows
                    ' 2 and 4 and row 3 is left to the field scan. Because intFaxform starts at 0,
                    ' a first row whose column 25 is 0 starts no form.
                    If intFaxform <> UsedRange.Cells(i, 25).value Then
                        Dim objFaxform As New FaxForm
                        objFaxform.FormId = UsedRange.Cells(i, 1).value
                        ' Kept so the field scan can match rows by form id as well as by column
                        ' 25.
                        intFaxformId = objFaxform.FormId
                        objFaxform.FormName = UsedRange.Cells(i, 2).value
                        objFaxform.FaxCode = UsedRange.Cells(i, 3).value
                        objFaxform.checked = UsedRange.Cells(i, 4).value
                        objFaxform.strGroupType = UsedRange.Cells(i, 5).value
                        objFaxform.OriginalYr = UsedRange.Cells(i, 6).value
                        objFaxform.ModifiedYr = UsedRange.Cells(i, 7).value
                        objFaxform.Taxyear = UsedRange.Cells(i, 8).value
                        objFaxform.OriginalTaxyear = UsedRange.Cells(i, 9).value
                        objFaxform.ModifiedState = UsedRange.Cells(i, 10).value
                        objFaxform.Dirty = UsedRange.Cells(i, 11).value
                        objFaxform.ApplicationFaxFormId = UsedRange.Cells(i, 25).value
                        ' Becomes the value later rows are compared against to detect the next
                        ' form.
                        intFaxform = UsedRange.Cells(i, 25).value
                        objFaxform.LinkFaxFormid = UsedRange.Cells(i, 26).value
                        objFaxform.EffectiveRGFormidrmId = UsedRange.Cells(i, 27).value
                        objFaxform.SetID = UsedRange.Cells(i, 31).value
                        objFaxform.ApplicationSetID = UsedRange.Cells(i, 32).value
                        If objFaxform.Dirty = 1 Then
                            If objFaxform.OriginalYr = 1 Then
                            Else
                            End If
                        Else
                            If objFaxform.ModifiedYr = 1 Then
                            Else
                            End If
                        End If
                        ' Replaces the form with the result of the field scan, which is Nothing if
                        ' reading a field threw.
                        objFaxform = addFaxFormFieldData(objFaxform, intFaxformId, intFaxform)
                        If UsedRange.Cells(i, 30).value = 1 Then
                        ElseIf UsedRange.Cells(i, 30).value = 2 Then
                        End If
                        ' A form whose fields could not be read comes back as Nothing and is not
                        ' listed.
                        If Not objFaxform Is Nothing Then arrobjFaxForms.Add(objFaxform)
                    End If
                Next
            End If
        Catch ex As Exception
            ' Forms added before the failure stay in arrobjFaxForms.
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Scans every data row of the sheet rather than only the current run, so matching rows
    ''' anywhere are attached. Returns the same form it was given, now holding its fields, or
    ''' Nothing after an exception has been logged and shown.
    ''' </summary>
    Private Function addFaxFormFieldData(ByVal objFaxForm As FaxForm, ByVal intFaxFormid As Integer, ByVal intApplicationFaxformid As Integer) As FaxForm
        Dim objFaxFormReturn As FaxForm = Nothing

        Try
            ' Refreshes the shared UsedRange from its own worksheet before scanning.
            UsedRange = UsedRange.Worksheet.UsedRange
            Dim i As Integer
            For i = 2 To UsedRange.Rows.Count
                ' Both the form id in column 1 and the id in column 25 must match; either alone is
                ' not enough to claim a row.
                If intFaxFormid = UsedRange.Cells(i, 1).value AndAlso intApplicationFaxformid = UsedRange.Cells(i, 25).value Then
                    Dim objFaxFormField As New FaxFormField
                    objFaxFormField.FieldId = UsedRange.Cells(i, 12).value
                    objFaxFormField.Namerange = UsedRange.Cells(i, 13).value
                    objFaxFormField.FaxCode = UsedRange.Cells(i, 14).value
                    objFaxFormField.checked = UsedRange.Cells(i, 15).value
                    objFaxFormField.Taxyear = UsedRange.Cells(i, 16).value
                    objFaxFormField.OriginalTaxyear = UsedRange.Cells(i, 17).value
                    objFaxFormField.amount = UsedRange.Cells(i, 18).value
                    objFaxFormField.CellRow = UsedRange.Cells(i, 19).value
                    objFaxFormField.CellColumn = UsedRange.Cells(i, 20).value
                    objFaxFormField.OriginalYr = UsedRange.Cells(i, 21).value
                    objFaxFormField.ModifiedYr = UsedRange.Cells(i, 22).value
                    objFaxFormField.ModifiedState = UsedRange.Cells(i, 23).value
                    objFaxFormField.Dirty = UsedRange.Cells(i, 24).value
                    objFaxFormField.ApplicationFileID = UsedRange.Cells(i, 33).value
                    objFaxFormField.FilePageNo = UsedRange.Cells(i, 34).value
                    objFaxForm.addFaxFormField(objFaxFormField)
                End If
            Next
            ' Reached only when the whole scan completes, so a partly filled form is never
            ' returned.
            objFaxFormReturn = objFaxForm
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString())
        End Try
        Return objFaxFormReturn
    End Function

    ''' <summary>
    ''' Shows the vertical-move cursor while the splitter is dragged; the next handler restores the
    ''' default once it is dropped.
    ''' </summary>
    Private Sub SplitContainer1_SplitterMoving(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterCancelEventArgs)
        Cursor.Current = Cursors.NoMoveVert
    End Sub
    Private Sub SplitContainer1_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs)
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Restores the default cursor when the mouse leaves the form, so the splitter cursor does not
    ''' linger.
    ''' </summary>
    Private Sub FrmView_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        Cursor.Current = Cursors.Default
    End Sub
End Class
