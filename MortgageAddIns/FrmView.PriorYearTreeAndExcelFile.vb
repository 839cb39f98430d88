' Builds the prior-year tax form tree from the rows of a structure worksheet, and writes form
' selections into Excel worksheets. ReCreatePriorTreenode reads the structure sheet and hangs the
' current-year and prior-year category nodes under the tax root node. It hands each of those nodes
' to a generator that fills in its children. CreateViewFormTemplate writes the 34 header names
' into row 1. WriteToExcelFile and AppendedToExcelFile write the keys of the shared
' dctAddDeleteData dictionary from row 1 downward, four columns per form. The shared UsedRange
' field is reassigned by both the tree builder and the append routine before each one reads it.
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports Add_Ins_Helper
Imports AlriDorNew
Imports System.Data.OleDb
Imports System.Linq
Imports GalleVik_SettingBLL
Imports Microsoft.Office.Interop

Partial Public Class FrmView
    Inherits System.Windows.Forms.Form

#Region "Create TaxForm Tree for Prior Year Tab"
    ''' <summary>
    ''' Rebuilds the visible tree from the structure sheet, reusing the same node fields on every
    ''' call rather than creating new node objects.
    ''' </summary>
    Private Sub ReCreatePriorTreenode()
        Try

            RadPrFaxFormtreeview.Nodes.Clear()
            RadPrFaxFormtreeview.TreeViewElement.FullRowSelect = False
            ' Index 0 of ImageList1 is shown for collapsed nodes and index 1 for expanded ones, so
            ' ImageList1 must hold at least two images or the indexer throws and the catch below
            ' takes over.
            RadPrFaxFormtreeview.TreeViewElement.ExpandImage = ImageList1.Images(0)
            RadPrFaxFormtreeview.TreeViewElement.HoveredExpandImage = ImageList1.Images(0)
            RadPrFaxFormtreeview.TreeViewElement.CollapseImage = ImageList1.Images(1)
            RadPrFaxFormtreeview.TreeViewElement.HoveredCollapseImage = ImageList1.Images(1)
            PrrootNodeTax.Font = New Font("Verdana", 10, FontStyle.Regular)
            PrrootNodeTransc.Font = New Font("Verdana", 10, FontStyle.Regular)
            PrrootNodeIRS.Font = New Font("Verdana", 10, FontStyle.Regular)
            ' The three roots start checked and carry tags 0, 1 and 2 to tell their groups apart,
            ' but only the tax root is added to the tree here.
            PrrootNodeTax.Checked = True
            PrrootNodeTax.Tag = 0
            PrrootNodeTransc.Checked = True
            PrrootNodeTransc.Tag = 1
            PrrootNodeIRS.Checked = True
            PrrootNodeIRS.Tag = 2
            RadPrFaxFormtreeview.Nodes.Add(PrrootNodeTax)
            PrrootNodeTax.Expanded = True
            PrChildnodeTax.Expanded = True
            PrChildnodeTax1.Expanded = True
            PrChildnodeTax2.Expanded = True
            PrChildnodeTax3.Expanded = True
            PrrootNodeTax.Expanded = True

            ' Reads the sheet named by strViewFormStructureSheet in the active workbook; a missing
            ' sheet makes the Worksheets lookup throw, which ends the build in the catch.
            UsedRange = Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets(Me.strViewFormStructureSheet).UsedRange
            Dim iRow As Integer = 2

            ' Row 1 is skipped as the header. In each row, column 1 equal to 2 marks a tax form
            ' entry, column 2 is a group number, column 3 is a "category|year" tag and column 4
            ' holds the checked state.
            For iRow = 2 To UsedRange.Rows.Count

                If UsedRange.Cells(iRow, 1).value = 2 Then 'Tax Form
                    ' Children appear under the tax root in the order their rows appear in the
                    ' sheet, and a row matching no branch is ignored. For example, a row of 2, 0,
                    ' "1|PY", True attaches PrChildnodeTax1, checked.
                    If UsedRange.Cells(iRow, 2).value = 0 AndAlso UsedRange.Cells(iRow, 3).value = "0|CY" Then '0:Category
                        CrChildnodeTax.Font = New Font("Verdana", 8, FontStyle.Regular)
                        CrChildnodeTax.Tag = "0|CY"
                        ' The cell value is assigned straight to Checked through late-bound
                        ' conversion, so a cell that cannot convert to Boolean throws into the
                        ' catch.
                        CrChildnodeTax.Checked = UsedRange.Cells(iRow, 4).value
                        PrrootNodeTax.Nodes.Add(CrChildnodeTax)
                        ' Current-year ("CY") nodes get their children from
                        ' GenerateModifyChildnodes, while prior-year ("PY") nodes use
                        ' GenerateChildnodes; both kinds pass ModifiedYr.
                        GenerateModifyChildnodes(CrChildnodeTax, Add_Ins_Helper.FaxForm.TaxYearTypeEnum.ModifiedYr)
                    ElseIf UsedRange.Cells(iRow, 2).value = 0 AndAlso UsedRange.Cells(iRow, 3).value = "1|CY" Then '1:Inflow
                        CrChildnodeTax1.Font = New Font("Verdana", 8, FontStyle.Regular)
                        CrChildnodeTax1.Tag = "1|CY"
                        CrChildnodeTax1.Checked = UsedRange.Cells(iRow, 4).value
                        PrrootNodeTax.Nodes.Add(CrChildnodeTax1)
                        GenerateModifyChildnodes(CrChildnodeTax1, Add_Ins_Helper.FaxForm.TaxYearTypeEnum.ModifiedYr)
                    ElseIf UsedRange.Cells(iRow, 2).value = 0 AndAlso UsedRange.Cells(iRow, 3).value = "2|CY" Then '2:deductions
                        CrChildnodeTax2.Font = New Font("Verdana", 8, FontStyle.Regular)
                        CrChildnodeTax2.Tag = "2|CY"
                        CrChildnodeTax2.Checked = UsedRange.Cells(iRow, 4).value
                        PrrootNodeTax.Nodes.Add(CrChildnodeTax2)
                        GenerateModifyChildnodes(CrChildnodeTax2, Add_Ins_Helper.FaxForm.TaxYearTypeEnum.ModifiedYr)
                    ElseIf UsedRange.Cells(iRow, 2).value = 0 AndAlso UsedRange.Cells(iRow, 3).value = "3|CY" Then '3:credit deductions
                        CrChildnodeTax3.Font = New Font("Verdana", 8, FontStyle.Regular)
                        CrChildnodeTax3.Tag = "3|CY"
                        CrChildnodeTax3.Checked = UsedRange.Cells(iRow, 4).value
                        PrrootNodeTax.Nodes.Add(CrChildnodeTax3)
                        GenerateModifyChildnodes(CrChildnodeTax3, Add_Ins_Helper.FaxForm.TaxYearTypeEnum.ModifiedYr)
                    ElseIf UsedRange.Cells(iRow, 2).value = 0 AndAlso UsedRange.Cells(iRow, 3).value = "0|PY" Then '0:Category
                        PrChildnodeTax.Font = New Font("Verdana", 8, FontStyle.Regular)
                        PrChildnodeTax.Tag = "0|PY"
                        PrChildnodeTax.Checked = UsedRange.Cells(iRow, 4).value
                        PrrootNodeTax.Nodes.Add(PrChildnodeTax)
                        GenerateChildnodes(PrChildnodeTax, Add_Ins_Helper.FaxForm.TaxYearTypeEnum.ModifiedYr)
                    ElseIf UsedRange.Cells(iRow, 2).value = 0 AndAlso UsedRange.Cells(iRow, 3).value = "1|PY" Then '1:Inflow
                        PrChildnodeTax1.Font = New Font("Verdana", 8, FontStyle.Regular)
                        PrChildnodeTax1.Tag = "1|PY"
                        PrChildnodeTax1.Checked = UsedRange.Cells(iRow, 4).value
                        PrrootNodeTax.Nodes.Add(PrChildnodeTax1)
                        GenerateChildnodes(PrChildnodeTax1, Add_Ins_Helper.FaxForm.TaxYearTypeEnum.ModifiedYr)
                    ElseIf UsedRange.Cells(iRow, 2).value = 0 AndAlso UsedRange.Cells(iRow, 3).value = "2|PY" Then '2:deductions
                        PrChildnodeTax2.Font = New Font("Verdana", 8, FontStyle.Regular)
                        PrChildnodeTax2.Tag = "2|PY"
                        PrChildnodeTax2.Checked = UsedRange.Cells(iRow, 4).value
                        PrrootNodeTax.Nodes.Add(PrChildnodeTax2)
                        GenerateChildnodes(PrChildnodeTax2, Add_Ins_Helper.FaxForm.TaxYearTypeEnum.ModifiedYr)
                    ElseIf UsedRange.Cells(iRow, 2).value = 0 AndAlso UsedRange.Cells(iRow, 3).value = "3|PY" Then '3:credit deductions
                        PrChildnodeTax3.Font = New Font("Verdana", 8, FontStyle.Regular)
                        PrChildnodeTax3.Tag = "3|PY"
                        PrChildnodeTax3.Checked = UsedRange.Cells(iRow, 4).value
                        PrrootNodeTax.Nodes.Add(PrChildnodeTax3)
                        GenerateChildnodes(PrChildnodeTax3, Add_Ins_Helper.FaxForm.TaxYearTypeEnum.ModifiedYr)
                    ElseIf UsedRange.Cells(iRow, 2).value = 2 AndAlso UsedRange.Cells(iRow, 3).value = "4|PY" Then   '4: IRS Data
                        PrChildnodeIRS.Font = New Font("Verdana", 8, FontStyle.Regular)
                        PrChildnodeIRS.Tag = "4|PY"
                        PrChildnodeIRS.Checked = UsedRange.Cells(iRow, 4).value
                    End If

                End If
            Next

        Catch ex As Exception
            ' Any failure is logged and shown to the user, and the tree keeps whatever nodes were
            ' added before the error.
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub
#End Region

    'Creating the layout for the ViewFormData Sheet.
    Sub CreateViewFormTemplate(ByVal xlWorkSheet As Microsoft.Office.Interop.Excel.Worksheet)
        ' Writes only row 1 and leaves every other cell of the sheet untouched.
        Try


            ' Columns 1 to 11 describe the form, columns 12 to 24 describe a single form field,
            ' and columns 25 to 34 hold further identifiers and page data.
            xlWorkSheet.Cells(1, 1) = "FaxFormID"
            xlWorkSheet.Cells(1, 2) = "Faxformname"
            xlWorkSheet.Cells(1, 3) = "FaxFormDWPCode"
            xlWorkSheet.Cells(1, 4) = "blFaxFormChecked"
            xlWorkSheet.Cells(1, 5) = "MLTaxFormGroupName"
            xlWorkSheet.Cells(1, 6) = "OriginalYr"
            xlWorkSheet.Cells(1, 7) = "ModifiedYr"
            xlWorkSheet.Cells(1, 8) = "TaxYear"
            xlWorkSheet.Cells(1, 9) = "OriginalTaxYear"
            xlWorkSheet.Cells(1, 10) = "ModifiedState"
            xlWorkSheet.Cells(1, 11) = "Dirty"
            xlWorkSheet.Cells(1, 12) = "FaxFormFieldID"
            xlWorkSheet.Cells(1, 13) = "FaxFieldName"
            xlWorkSheet.Cells(1, 14) = "FaxDWPCode"
            xlWorkSheet.Cells(1, 15) = "blFaxFormFieldChecked"
            xlWorkSheet.Cells(1, 16) = "FieldTaxyear"
            xlWorkSheet.Cells(1, 17) = "FieldOriginalTaxyear"
            xlWorkSheet.Cells(1, 18) = "FFValue"
            xlWorkSheet.Cells(1, 19) = "CellRow"
            xlWorkSheet.Cells(1, 20) = "CellColumn"
            xlWorkSheet.Cells(1, 21) = "FaxFormFieldOriginalYr"
            xlWorkSheet.Cells(1, 22) = "FaxFormFieldModifiedYr"
            xlWorkSheet.Cells(1, 23) = "FaxFormField.ModifiedState"
            xlWorkSheet.Cells(1, 24) = "FaxFormFieldDirty"

            xlWorkSheet.Cells(1, 25) = "ApplicationFaxfomID"
            xlWorkSheet.Cells(1, 26) = "LinkFaxfomID"
            xlWorkSheet.Cells(1, 27) = "EffectiveRgFaxfomID"
            xlWorkSheet.Cells(1, 28) = "AddEffectiveFaxfomID"
            xlWorkSheet.Cells(1, 29) = "ClearEffectiveFaxfomID"
            xlWorkSheet.Cells(1, 30) = "ListType"
            xlWorkSheet.Cells(1, 31) = "SetID"
            xlWorkSheet.Cells(1, 32) = "ApplicationSetID"
            xlWorkSheet.Cells(1, 33) = "ApplicationFileID"
            xlWorkSheet.Cells(1, 34) = "FilePageNo"

        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try


    End Sub

    'Updating modified data to FaxFormData Sheet
    Public Sub WriteToExcelFile(ByVal xlWorkSheet As Microsoft.Office.Interop.Excel.Worksheet)
        ' Rows start at 1, so the first key overwrites whatever sits in row 1, including any
        ' header laid down by CreateViewFormTemplate.
        Dim i As Integer = 1
        Try
            ' Row order follows the dictionary's enumeration order. Only the key is written, in
            ' four columns; the string value of each pair is not used.
            For Each objPair As KeyValuePair(Of FaxForm, String) In dctAddDeleteData

                Dim objFaxForm As New FaxForm
                objFaxForm = objPair.Key

                xlWorkSheet.Cells(i, 1) = objFaxForm.ApplicationFaxFormId
                xlWorkSheet.Cells(i, 2) = objFaxForm.ApplicationSetID
                xlWorkSheet.Cells(i, 3) = objFaxForm.OriginalYr
                xlWorkSheet.Cells(i, 4) = objFaxForm.checked
                i = i + 1

            Next
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub

    'Appending modified data to existing excel sheet
    Public Sub AppendedToExcelFile(ByVal xlWorkSheet As Microsoft.Office.Interop.Excel.Worksheet)
        Try
            ' Taken before the sheet is cleared, this first result is the baseline that later
            ' decides which rows count as new.
            Dim dsExcel As DataSet = GetFaxFormData1()

            ' The range cleared belongs to the sheet named strViewFormDataSheet in the active
            ' workbook, which need not be the xlWorkSheet passed in. Clear removes both values and
            ' formatting.
            UsedRange = Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets(strViewFormDataSheet).UsedRange
            UsedRange.Clear()
            Dim i As Integer = 1
            For Each objPair As KeyValuePair(Of FaxForm, String) In dctAddDeleteData
                Dim objFaxForm As New FaxForm
                objFaxForm = objPair.Key
                xlWorkSheet.Cells(i, 1) = objFaxForm.ApplicationFaxFormId
                xlWorkSheet.Cells(i, 2) = objFaxForm.ApplicationSetID
                xlWorkSheet.Cells(i, 3) = objFaxForm.OriginalYr
                xlWorkSheet.Cells(i, 4) = objFaxForm.checked
                i = i + 1
            Next

            'get aditional data
            Dim dsAdditionalExcel As DataSet = GetFaxFormData1()

            ' Appended rows continue from the row after the last key written above; for example
            ' 5 keys written put the first appended row at row 6.
            Dim startRow As Integer = i
            ' GetFaxFormData1 is called a second time after the keys have been written. A row from
            ' this second result is appended only when no row of the first result shares its first
            ' three values. For example, a second-result row of 10, 3, 2020 with no such match in
            ' the baseline is written at startRow.
            For Each drow As DataRow In dsAdditionalExcel.Tables(0).Rows
                ' Each value is wrapped in single quotes for the DataTable.Select filter. The
                ' baseline's first table must have columns named ApplicationFaxFormId,
                ' ApplicationSetID and OriginalYr, or Select throws.
                Dim strQuery As String = "ApplicationFaxFormId= '" & drow(0) & "' and ApplicationSetID= '" & drow(1) & "' and OriginalYr='" & drow(2) & "'"
                Dim drDetails() As DataRow = dsExcel.Tables(0).Select(strQuery)
                If (drDetails.Length = 0) Then
                    xlWorkSheet.Cells(startRow, 1) = drow(0)
                    xlWorkSheet.Cells(startRow, 2) = drow(1)
                    xlWorkSheet.Cells(startRow, 3) = drow(2)
                    ' Column 4 is copied without being compared, so an appended row's checked
                    ' state comes from the second result.
                    xlWorkSheet.Cells(startRow, 4) = drow(3)
                    startRow = startRow + 1
                End If
            Next
        Catch ex As Exception
            ' Rows written before a failure stay on the sheet, so an error can leave it cleared
            ' and only partly refilled.
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub
End Class
