' Collects the pending edits held in the form's shared dictionaries and writes them into the
' workbook when the user saves or applies. The three helpers record repeatable-group changes per
' FaxForm and keep the append and delete dictionaries apart, so the latest request for a form
' wins. Save and Apply run the same ordered steps: data fields, formulas, repeatable groups and
' comments are written, then the template-structure and data sheets are rebuilt. Only after all of
' these steps finish is every pending dictionary cleared. appendDataField edits each workbook name
' that contains a given text, while UpddateDataField writes current-year and prior-year values
' into named cells.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Tools
Imports System.Drawing.Printing
Imports Add_Ins_Helper
Imports AlriDorNew.GalleVik
Imports AlriDorNew.frmSelectFieldId


Partial Public Class FrmView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recording an append for a form replaces any stored effective form id and drops any pending
    ''' delete for that form, so only the most recent request survives.
    ''' </summary>
    Private Sub AddAppendRepetablegrList(ByVal objFaxform As FaxForm, ByVal effectiveFormId As Integer)
        Try
            If dctaddAppendRepeteableFaxForm.ContainsKey(objFaxform) Then
                dctaddAppendRepeteableFaxForm.Remove(objFaxform)
            End If
            dctaddAppendRepeteableFaxForm.Add(objFaxform, effectiveFormId)
            If dctadddeleteRepeteableFaxForm.ContainsKey(objFaxform) Then
                dctadddeleteRepeteableFaxForm.Remove(objFaxform)
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
        End Try
    End Sub

    ''' <summary>
    ''' The flag is stored as an Integer: CInt(True) is -1 in VB and CInt(False) is 0. Recording a
    ''' delete also cancels any pending clear-append or add-append for the same form.
    ''' </summary>
    Private Sub AddDeleteRepetablegrList(ByVal objFaxform As FaxForm, ByVal blstate As Boolean)
        Try
            If dctadddeleteRepeteableFaxForm.ContainsKey(objFaxform) Then
                dctadddeleteRepeteableFaxForm.Remove(objFaxform)
                dctadddeleteRepeteableFaxForm.Add(objFaxform, CInt(blstate))
            Else
                dctadddeleteRepeteableFaxForm.Add(objFaxform, CInt(blstate))
            End If
            If dctClearAppendRepeteableFaxForm.ContainsKey(objFaxform) Then
                dctClearAppendRepeteableFaxForm.Remove(objFaxform)
            End If
            If dctaddAppendRepeteableFaxForm.ContainsKey(objFaxform) Then
                dctaddAppendRepeteableFaxForm.Remove(objFaxform)
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps one repeatable group name per form, so a second call for the same form replaces the
    ''' earlier name.
    ''' </summary>
    Private Sub AddDeleteFormulaRepetablegrList(ByVal objFaxform As FaxForm, ByVal strRepetableGroupName As String)
        Try
            If dctadddeleteRepetableFormula.ContainsKey(objFaxform) Then
                dctadddeleteRepetableFormula.Remove(objFaxform)
                dctadddeleteRepetableFormula.Add(objFaxform, strRepetableGroupName)
            Else
                dctadddeleteRepetableFormula.Add(objFaxform, strRepetableGroupName)
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
        End Try
    End Sub

    ''' <summary>
    ''' If any step throws, the error is logged and shown, the clears and Close are skipped, and the
    ''' form stays open with its pending dictionaries intact.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Try
            UpddateDataField1()
            WriteDataFormula()
            UpdateRepetableGroups()
            SetUserDefinedComments()
            CreateViewFormTemplateStructureSheet()
            CreateViewFormDataSheet()
            ' Clearing only after every write step has run means that a failure leaves the pending
            ' changes in place, to be written again on the next Save or Apply.
            dctAddDeleteData.Clear()
            dctOriginalFaxFormStatus.Clear()
            dctClearData.Clear()
            dctClearAppendData.Clear()
            dctAddAppendData.Clear()
            dctUserDefinedComment.Clear()
            dctadddeleteRepeteableFaxForm.Clear()
            dctadddeleteRepetableFormula.Clear()
            dctaddAppendRepeteableFaxForm.Clear()
            Me.Close()
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same steps as Save but keeps the form open, so the user can go on editing after the
    ''' workbook is updated.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnApply.Click
        Try
            UpddateDataField1()
            WriteDataFormula()
            UpdateRepetableGroups()
            SetUserDefinedComments()
            CreateViewFormTemplateStructureSheet()
            CreateViewFormDataSheet()
            dctAddDeleteData.Clear()
            dctOriginalFaxFormStatus.Clear()
            dctClearData.Clear()
            dctClearAppendData.Clear()
            dctAddAppendData.Clear()
            dctUserDefinedComment.Clear()
            dctadddeleteRepeteableFaxForm.Clear()
            dctadddeleteRepetableFormula.Clear()
            dctaddAppendRepeteableFaxForm.Clear()
            ' Returns Excel's mouse pointer to the default once all the writing has finished.
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault

        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Matching uses Contains, so every workbook name that includes strNameRange is touched; for
    ''' example "Amt" matches both "Amt" and "TotalAmt". When blappend is False the range is cleared
    ''' and strData is ignored.
    ''' </summary>
    Private Sub appendDataField(ByVal strNameRange As String, ByVal strData As String, ByVal blappend As Boolean, ByVal strappendType As String)
        Try
            For Each currentItem As Microsoft.Office.Interop.Excel.Name In Globals.ThisAddIn.Application.Names
                ' The inner Try logs a failing name and lets the loop carry on with the remaining
                ' names.
                Try
                If currentItem.Name.Contains(strNameRange) Then
                    If (blappend) Then
                        ' "INT" uses +, so a numeric cell holding 5 plus strData "3" gives 8
                        ' through VB's late-bound conversion. Any other type concatenates the
                        ' text, giving "53".
                        If strappendType = "INT" Then
                            Globals.ThisAddIn.Application.Range(currentItem).Value = Globals.ThisAddIn.Application.Range(currentItem).Value + strData
                        Else
                            Globals.ThisAddIn.Application.Range(currentItem).Value = Globals.ThisAddIn.Application.Range(currentItem).Value & strData
                        End If
                    Else
                        Globals.ThisAddIn.Application.Range(currentItem).Clear()
                    End If
                End If
                Catch ex As Exception
                    CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
                End Try
            Next
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
        End Try
    End Sub

    ''' <summary>
    ''' Each key k becomes the name "LB_FC_k.CY" for current-year values and "LB_FC_k.PY" for
    ''' prior-year values. A key with no matching name raises an error, which the empty Catch skips
    ''' silently.
    ''' </summary>
    Private Sub UpddateDataField()
        For Each pair As KeyValuePair(Of String, String) In dctCrFaxFieldId
            Dim DataField As String = "LB_FC_" & pair.Key & ".CY"
            Try
                Globals.ThisAddIn.Application.Range(DataField).Value = pair.Value
            Catch ex As Exception
            End Try
        Next

        For Each pair As KeyValuePair(Of String, String) In dctPrFaxFieldId
            Dim DataField As String = "LB_FC_" & pair.Key & ".PY"
            Try
                Globals.ThisAddIn.Application.Range(DataField).Value = pair.Value
            Catch ex As Exception
            End Try
        Next
    End Sub

    Private Sub UpddateDataField1()
        Try
            ' Runs in this order, so a later step can overwrite a cell written by an earlier one.
            ' Errors are logged here and passed on, so the caller stops before its remaining steps.
            AddDeleteData()
            ClearData()
            ClearappendData()
            AddappendData()
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw
        End Try
    End Sub
End Class
