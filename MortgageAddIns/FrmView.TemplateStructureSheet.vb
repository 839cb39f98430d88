' Saves the form's two Telerik tree views to a hidden worksheet in the active workbook, and
' rebuilds the current-year tree from that sheet. CreateViewFormTemplateStructureSheet creates or
' clears the sheet, writes a four-column header, hides it, and then lets
' WriteTreenodeInformationToExcelFile add one row per parent/child pair. ReadNodeInformation
' reverses this, and ReCreateCurrentTreenode maps stored tags back onto fixed node fields. The
' form-level UsedRange field is reused by the methods that clear or read a sheet. Apart from
' ReadNodeInformation, each method catches exceptions, logs them and shows the message instead of
' rethrowing.
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Windows.Forms

Partial Public Class FrmView
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Uses the same create-or-clear pattern as the structure sheet, but for the data sheet and
    ''' with no header row, so WriteToExcelFile alone fills the hidden sheet.
    ''' </summary>
    Public Sub CreateViewFormDataSheetold()
        Try
            If SheetExists(strViewFormDataSheet) = False Then
                ' Worksheets.Add inserts the sheet into the active workbook, and it is named at
                ' once so the lookups by strViewFormDataSheet below can find it.
                Globals.ThisAddIn.Application.Worksheets.Add().Name = strViewFormDataSheet
                Globals.ThisAddIn.Application.Worksheets(strViewFormDataSheet).visible = Excel.XlSheetVisibility.xlSheetHidden
                WriteToExcelFile(Globals.ThisAddIn.Application.Worksheets(strViewFormDataSheet))
            Else
                ' An existing sheet is reused and only its used range is emptied, so a shorter
                ' write cannot leave old rows below the new ones.
                UsedRange = Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets(strViewFormDataSheet).UsedRange
                UsedRange.Clear()
                Globals.ThisAddIn.Application.Worksheets(strViewFormDataSheet).visible = Excel.XlSheetVisibility.xlSheetHidden
                WriteToExcelFile(Globals.ThisAddIn.Application.Worksheets(strViewFormDataSheet))
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' The header has to be written before the node rows, because the writer starts at row 2 and
    ''' the reader skips row 1.
    ''' </summary>
    Public Sub CreateViewFormTemplateStructureSheet()
        Try
            If SheetExists(strViewFormStructureSheet) = False Then
                Globals.ThisAddIn.Application.Worksheets.Add().Name = strViewFormStructureSheet
                CreateViewFormTemplateStructure(Globals.ThisAddIn.Application.Worksheets(strViewFormStructureSheet))
                Globals.ThisAddIn.Application.Worksheets(strViewFormStructureSheet).visible = Excel.XlSheetVisibility.xlSheetHidden
                WriteTreenodeInformationToExcelFile(Globals.ThisAddIn.Application.Worksheets(strViewFormStructureSheet))
            Else
                UsedRange = Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets(strViewFormStructureSheet).UsedRange
                ' Clear removes old values, so a tree that now has fewer nodes leaves no stale
                ' rows for ReCreateCurrentTreenode to read back.
                UsedRange.Clear()
                CreateViewFormTemplateStructure(Globals.ThisAddIn.Application.Worksheets(strViewFormStructureSheet))
                Globals.ThisAddIn.Application.Worksheets(strViewFormStructureSheet).visible = Excel.XlSheetVisibility.xlSheetHidden
                WriteTreenodeInformationToExcelFile(Globals.ThisAddIn.Application.Worksheets(strViewFormStructureSheet))
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Columns: tree code (1 current, 2 prior), parent Tag, child Tag, and child Checked state.
    ''' </summary>
    Public Sub CreateViewFormTemplateStructure(ByVal xlWorkSheet As Microsoft.Office.Interop.Excel.Worksheet)
        Try
            xlWorkSheet.Cells(1, 1) = "TreeCode"
            xlWorkSheet.Cells(1, 2) = "ParentName"
            xlWorkSheet.Cells(1, 3) = "ChildName"
            xlWorkSheet.Cells(1, 4) = "status"

        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Writes only two levels of each tree. For example, a current root tagged 0 with children
    ''' "0|CY" (checked) and "1|CY" (unchecked) gives rows 2 and 3 as 1,0,"0|CY",True and
    ''' 1,0,"1|CY",False. The prior tree then continues at row 4.
    ''' </summary>
    Public Sub WriteTreenodeInformationToExcelFile(ByVal xlWorkSheet As Microsoft.Office.Interop.Excel.Worksheet)
        Try
            ' Starts below the header, and the counter is shared by both loops, so prior-tree rows
            ' follow the current-tree rows with no gap.
            Dim x As Integer = 2

            For Each itm As Telerik.WinControls.UI.RadTreeNode In RadCrFaxFormtreeview.Nodes
                Dim loParentItem As Telerik.WinControls.UI.RadTreeNode = CType(itm, Telerik.WinControls.UI.RadTreeNode)
                If loParentItem.Nodes.Count > 0 Then
                    For Each node As Telerik.WinControls.UI.RadTreeNode In loParentItem.Nodes
                        xlWorkSheet.Cells(x, 1) = 1
                        xlWorkSheet.Cells(x, 2) = loParentItem.Tag
                        xlWorkSheet.Cells(x, 3) = node.Tag
                        xlWorkSheet.Cells(x, 4) = node.Checked
                        x = x + 1
                    Next
                Else
                    ' A parent with no children still gets a row, with an empty child and False.
                    ' No branch of ReCreateCurrentTreenode matches an empty ChildName, so the
                    ' reader skips such rows.
                    xlWorkSheet.Cells(x, 1) = 1
                    xlWorkSheet.Cells(x, 2) = loParentItem.Tag
                    xlWorkSheet.Cells(x, 3) = ""
                    xlWorkSheet.Cells(x, 4) = False
                    x = x + 1
                End If
            Next
            ' Same layout as the loop above, but marked with tree code 2.
            For Each itm As Telerik.WinControls.UI.RadTreeNode In RadPrFaxFormtreeview.Nodes
                Dim loParentItem As Telerik.WinControls.UI.RadTreeNode = CType(itm, Telerik.WinControls.UI.RadTreeNode)
                If loParentItem.Nodes.Count > 0 Then
                    For Each node As Telerik.WinControls.UI.RadTreeNode In loParentItem.Nodes
                        xlWorkSheet.Cells(x, 1) = 2
                        xlWorkSheet.Cells(x, 2) = loParentItem.Tag
                        xlWorkSheet.Cells(x, 3) = node.Tag
                        xlWorkSheet.Cells(x, 4) = node.Checked
                        x = x + 1
                    Next
                Else
                    xlWorkSheet.Cells(x, 1) = 2
                    xlWorkSheet.Cells(x, 2) = loParentItem.Tag
                    xlWorkSheet.Cells(x, 3) = ""
                    xlWorkSheet.Cells(x, 4) = False
                    x = x + 1
                End If
            Next
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' When the sheet is absent, both trees are left as they are. Otherwise the current tree is
    ''' rebuilt before the prior one.
    ''' </summary>
    Public Sub ReadNodeInformation()
        If SheetExists(strViewFormStructureSheet) = True Then
            ReCreateCurrentTreenode()
            ReCreatePriorTreenode()
        End If
    End Sub

    Private Sub ReCreateCurrentTreenode()
        Try
            ' The same node field objects are attached again on every rebuild, so the tree is
            ' emptied first.
            RadCrFaxFormtreeview.Nodes.Clear()
            RadCrFaxFormtreeview.TreeViewElement.FullRowSelect = False
            ' Image 0 of ImageList1 serves both expand states and image 1 serves both collapse
            ' states.
            RadCrFaxFormtreeview.TreeViewElement.ExpandImage = CType(ImageList1.Images(0), Image)
            RadCrFaxFormtreeview.TreeViewElement.HoveredExpandImage = CType(ImageList1.Images(0), Image)
            RadCrFaxFormtreeview.TreeViewElement.CollapseImage = CType(ImageList1.Images(1), Image)
            RadCrFaxFormtreeview.TreeViewElement.HoveredCollapseImage = CType(ImageList1.Images(1), Image)

            CrrootNodeTax.Font = New System.Drawing.Font("Verdana", 10, FontStyle.Regular)
            CrrootNodeTax.Checked = True
            ' These root tags (0 tax, 1 transcript, 2 IRS) are the ParentName values the loop
            ' below compares against.
            CrrootNodeTax.Tag = 0

            CrrootNodeTransc.Checked = True
            CrrootNodeTransc.Tag = 1
            CrrootNodeIRS.Checked = True
            CrrootNodeIRS.Tag = 2

            CrrootNodeTransc.Font = New System.Drawing.Font("Verdana", 10, FontStyle.Regular)
            CrrootNodeIRS.Font = New System.Drawing.Font("Verdana", 10, FontStyle.Regular)

            ' Expanded is set before the children are attached.
            CrrootNodeTax.Expanded = True
            CrChildnodeTax.Expanded = True
            CrChildnodeTax1.Expanded = True
            CrChildnodeTax2.Expanded = True
            CrChildnodeTax3.Expanded = True
            CrrootNodeTax.Expanded = True
            ' Only the tax root is attached to the tree in this method.
            RadCrFaxFormtreeview.Nodes.Add(CrrootNodeTax)

            ' Re-reads the used range so the loop sees the rows last written to the structure
            ' sheet.
            UsedRange = Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets(strViewFormStructureSheet).UsedRange


            ' Row 1 is the header. Because the header starts at A1, indices relative to the used
            ' range line up with sheet rows.
            For intRowCount = 2 To UsedRange.Rows.Count


                ' Only current-tree rows (code 1) are read here. Rows with code 2 fall through
                ' untouched.
                If UsedRange.Cells(intRowCount, 1).value = 1 Then
                    ' Each branch matches a parent tag and a child tag. For example, the row
                    ' 1,0,"0|CY",True attaches CrChildnodeTax under the tax root, checked. Rows
                    ' with any other pair are skipped.
                    If UsedRange.Cells(intRowCount, 2).value = 0 AndAlso UsedRange.Cells(intRowCount, 3).value = "0|CY" Then
                        CrChildnodeTax.Font = New System.Drawing.Font("Verdana", 9, FontStyle.Regular)
                        CrChildnodeTax.Tag = "0|CY"
                        ' The stored status cell becomes the Checked state through a late-bound
                        ' conversion.
                        CrChildnodeTax.Checked = UsedRange.Cells(intRowCount, 4).value
                        CrrootNodeTax.Nodes.Add(CrChildnodeTax)

                        ' The sheet holds only two levels, so anything below this child can come
                        ' only from GenerateChildnodes, not from the sheet.
                        GenerateChildnodes(CrChildnodeTax, Add_Ins_Helper.FaxForm.TaxYearTypeEnum.CurrentYear)

                    ElseIf UsedRange.Cells(intRowCount, 2).value = 0 AndAlso UsedRange.Cells(intRowCount, 3).value = "1|CY" Then
                        CrChildnodeTax1.Font = New System.Drawing.Font("Verdana", 9, FontStyle.Regular)
                        CrChildnodeTax1.Tag = "1|CY"
                        CrChildnodeTax1.Checked = UsedRange.Cells(intRowCount, 4).value
                        CrrootNodeTax.Nodes.Add(CrChildnodeTax1)


                        ' Children are attached in the order their rows appear on the sheet.
                        GenerateChildnodes(CrChildnodeTax1, Add_Ins_Helper.FaxForm.TaxYearTypeEnum.CurrentYear)

                    ElseIf UsedRange.Cells(intRowCount, 2).value = 0 AndAlso UsedRange.Cells(intRowCount, 3).value = "2|CY" Then
                        CrChildnodeTax2.Font = New System.Drawing.Font("Verdana", 9, FontStyle.Regular)
                        CrChildnodeTax2.Tag = "2|CY"
                        CrChildnodeTax2.Checked = UsedRange.Cells(intRowCount, 4).value
                        CrrootNodeTax.Nodes.Add(CrChildnodeTax2)


                        GenerateChildnodes(CrChildnodeTax2, Add_Ins_Helper.FaxForm.TaxYearTypeEnum.CurrentYear)
                    ElseIf UsedRange.Cells(intRowCount, 2).value = 0 AndAlso UsedRange.Cells(intRowCount, 3).value = "3|CY" Then
                        CrChildnodeTax3.Font = New System.Drawing.Font("Verdana", 9, FontStyle.Regular)
                        CrChildnodeTax3.Tag = "3|CY"
                        CrChildnodeTax3.Checked = UsedRange.Cells(intRowCount, 4).value
                        CrrootNodeTax.Nodes.Add(CrChildnodeTax3)


                        GenerateChildnodes(CrChildnodeTax3, Add_Ins_Helper.FaxForm.TaxYearTypeEnum.CurrentYear)
                    ElseIf UsedRange.Cells(intRowCount, 2).value = 2 AndAlso UsedRange.Cells(intRowCount, 3).value = "4|CY" Then
                        CrChildnodeIRS.Font = New System.Drawing.Font("Verdana", 9, FontStyle.Regular)
                        CrChildnodeIRS.Tag = "4|CY"
                        CrChildnodeIRS.Checked = UsedRange.Cells(intRowCount, 4).value

                    ElseIf UsedRange.Cells(intRowCount, 2).value = 0 AndAlso UsedRange.Cells(intRowCount, 3).value = "0|PY" Then
                        PrChildnodeTax.Font = New System.Drawing.Font("Verdana", 9, FontStyle.Regular)
                        PrChildnodeTax.Tag = "0|PY"
                        PrChildnodeTax.Checked = UsedRange.Cells(intRowCount, 4).value
                        CrrootNodeTax.Nodes.Add(PrChildnodeTax)


                        GenerateModifyChildnodes(PrChildnodeTax, Add_Ins_Helper.FaxForm.TaxYearTypeEnum.CurrentYear)


                    ElseIf UsedRange.Cells(intRowCount, 2).value = 0 AndAlso UsedRange.Cells(intRowCount, 3).value = "1|PY" Then
                        PrChildnodeTax1.Font = New System.Drawing.Font("Verdana", 9, FontStyle.Regular)
                        PrChildnodeTax1.Tag = "1|PY"
                        PrChildnodeTax1.Checked = UsedRange.Cells(intRowCount, 4).value
                        CrrootNodeTax.Nodes.Add(PrChildnodeTax1)


                        GenerateModifyChildnodes(PrChildnodeTax1, Add_Ins_Helper.FaxForm.TaxYearTypeEnum.CurrentYear)

                    ElseIf UsedRange.Cells(intRowCount, 2).value = 0 AndAlso UsedRange.Cells(intRowCount, 3).value = "2|PY" Then
                        PrChildnodeTax2.Font = New System.Drawing.Font("Verdana", 9, FontStyle.Regular)
                        PrChildnodeTax2.Tag = "2|PY"
                        PrChildnodeTax2.Checked = UsedRange.Cells(intRowCount, 4).value
                        CrrootNodeTax.Nodes.Add(PrChildnodeTax2)


                        GenerateModifyChildnodes(PrChildnodeTax2, Add_Ins_Helper.FaxForm.TaxYearTypeEnum.CurrentYear)
                    ElseIf UsedRange.Cells(intRowCount, 2).value = 0 AndAlso UsedRange.Cells(intRowCount, 3).value = "3|PY" Then
                        PrChildnodeTax3.Font = New System.Drawing.Font("Verdana", 9, FontStyle.Regular)
                        PrChildnodeTax3.Tag = "3|PY"
                        PrChildnodeTax3.Checked = UsedRange.Cells(intRowCount, 4).value
                        CrrootNodeTax.Nodes.Add(PrChildnodeTax3)


                        GenerateModifyChildnodes(PrChildnodeTax3, Add_Ins_Helper.FaxForm.TaxYearTypeEnum.CurrentYear)
                    End If
                End If

            Next
        Catch ex As Exception
            ' On an error, the nodes attached before the failing row stay in the tree.
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)

        End Try
    End Sub
End Class
