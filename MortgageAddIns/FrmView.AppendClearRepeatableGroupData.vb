' Appends or clears repeatable-group blocks on Excel worksheets for each fax form queued in
' dctaddAppendRepeteableFaxForm. For every form it reads its own group row and its linked form's
' group row, then checks named ranges built from the group name and form ids to decide where the
' block goes. An existing linked block is refilled in place; otherwise a new block is shifted in
' and named, placed after either the linked form's base block or lastAppendedRepetableGroupRange.
' In every case, template rows from GetGroupData map each field's FaxCode to a cell offset from
' the block's top-left corner. The form's checked flag decides between writing amounts and
' clearing cells.
Imports Microsoft.Office.Interop.Excel
Imports System.Data.OleDb
Imports System.Net.Mail
Imports System.Runtime.InteropServices
Imports Telerik.WinControls
Imports ExcelFormulaParser
Imports Add_Ins_Helper
Imports JaldaTro
Imports AlriDorNew
Imports Microsoft.Office.Core

Partial Public Class FrmView
    Inherits Form

    ''' <summary>
    ''' Works only on the active Excel application and the shared fields
    ''' dctaddAppendRepeteableFaxForm and lastAppendedRepetableGroupRange. The dictionary must be
    ''' filled before the call, and lastAppendedRepetableGroupRange must name a valid range whenever
    ''' the Catch path runs. A form is skipped with no message when either group lookup returns no
    ''' rows or when its primary named range does not exist.
    ''' </summary>
    Private Sub AppendClearRepetableGroupData()
        For Each objfaxform As KeyValuePair(Of FaxForm, Integer) In dctaddAppendRepeteableFaxForm

            Dim objapplicationfaxform As New FaxForm()
            objapplicationfaxform = objfaxform.Key

            Dim dr As DataRow()
            ' Only row 0 of the result is ever read. Column 0 is the group name, 3 the gap between
            ' blocks, 4 the layout name and 5 the worksheet passed to Worksheets().
            dr = GetRepetableGroupName(objapplicationfaxform.FormId)

            If dr.Length <> 0 Then
                Dim drLinkGroupData As DataRow()
                ' The linked form's group row is needed to find the linked base block. When it is
                ' empty, the form is skipped even though the in-place branch never reads it.
                drLinkGroupData = GetRepetableGroupName(objapplicationfaxform.LinkFaxFormid)
                If drLinkGroupData.Length <> 0 Then

                    ' For example, group G, form 12 and application fax form 40 give
                    ' LB_RG_G_12_40. A Nothing result skips the form entirely.
                    Dim PrimarynamerangeName As String = IsNameRangeExists("LB_RG_" & dr(0)(0) & "_" &
                                                                    objapplicationfaxform.FormId & "_" &
                                                                    objapplicationfaxform.ApplicationFaxFormId)
                    If PrimarynamerangeName IsNot Nothing Then
                        ' A name built from LinkFaxFormid and ApplicationFaxFormId marks a linked
                        ' block already placed for this application form. When it exists, that
                        ' block is refilled where it stands, with no shifting and no new name.
                        Dim rgName As String = IsNameRangeExists(objapplicationfaxform.LinkFaxFormid &
                                                                 "_" & objapplicationfaxform.ApplicationFaxFormId)
                        If rgName IsNot Nothing Then

                            Dim rg As Range = CType(Globals.ThisAddIn.Application.Range(rgName), Range)
                            Dim repeatGroupData As DataRow()
                            repeatGroupData = GetGroupData(dr(0)(0))
                            Dim SecondryRg As Range = CType(Globals.ThisAddIn.Application.Range(PrimarynamerangeName), Range)
                            ' startColumn holds the block's top row and endColumn its left column.
                            ' They are used unchanged here, so values land relative to the
                            ' existing block's own corner.
                            Dim startColumn As Integer = rg.Row
                            Dim endColumn As Integer = rg.Column
                            Dim totalrows As Integer = rg.Rows.Count
                            Dim totalcolumn As Integer = rg.Columns.Count
                            Dim celldata As String
                            ' Each template row describes one cell. startRow and StartColumn give
                            ' the template block's corner, CellRow and CellColumn the cell itself,
                            ' and CellData the field reference.
                            For Each ctrow In repeatGroupData
                                Dim repeateStartRow As Integer = Convert.ToInt64(ctrow("startRow"))
                                Dim repeateStartColumn As Integer = Convert.ToInt64(ctrow("StartColumn"))
                                Dim repeateEndRow As Integer = startColumn
                                Dim repeateEndColumn As Integer = endColumn
                                celldata = ctrow("CellData").ToString()
                                ' Every occurrence of LB, parentheses, double quotes, .CY and .PY
                                ' is removed, not only a prefix or suffix. A reference such as
                                ' LB("ABC.CY") therefore reduces to ABC for the FaxCode
                                ' comparison.
                                celldata = celldata.Replace("LB", "").Replace("(", "").Replace(")", "").Replace(Chr(34), "").Replace(".CY", "").Replace(".PY", "").Trim
                                For Each objfield As FaxFormField In objapplicationfaxform.arrobjfields
                                    ' If several fields share a FaxCode, each one writes the same
                                    ' cell, so the last match in arrobjfields wins.
                                    If objfield.FaxCode = celldata Then

                                        ' The cell keeps its offset from the template corner. For
                                        ' example, CellRow 7, startRow 5 and block top 17 give
                                        ' target row 7 + (17 - 5) = 19; columns are worked out the
                                        ' same way.
                                        Dim Targetrow As Integer = Convert.ToInt64(ctrow("CellRow")) + (repeateEndRow - repeateStartRow)
                                        Dim targetColumn As Integer = Convert.ToInt64(ctrow("CellColumn")) + (repeateEndColumn - repeateStartColumn)
                                        ' Checked forms write the amount. Unchecked forms call
                                        ' Clear, which removes both the value and the formatting
                                        ' of the target cell.
                                        If objapplicationfaxform.checked Then
                                            Globals.ThisAddIn.Application.Worksheets(dr(0)(5)). _
                                            cells(Targetrow, targetColumn).value = objfield.amount
                                        Else
                                            Globals.ThisAddIn.Application.Worksheets(dr(0)(5)). _
                                            cells(Targetrow, targetColumn).clear()
                                        End If
                                    End If
                                Next
                            Next

                            ' After a checked form's amounts are copied into the linked block, the
                            ' primary block is wiped with Clear. This drops formatting as well as
                            ' values, unlike the Value = "" used in the other two paths.
                            If objapplicationfaxform.checked Then
                                Globals.ThisAddIn.Application.Range(PrimarynamerangeName).Clear()
                            End If
                        Else
                            ' Range(...) throws when the linked block name does not exist, and
                            ' control passes to the Catch path. Exceptions raised after that lookup
                            ' are not handled by the Catch path.
                            Dim linkedRangeFound As Boolean = False
                            Try
                                ' The linked form's base block is named without the application
                                ' fax form id. Whether this name exists decides between the
                                ' shifting path here and the Catch path.
                                Dim rg As Range = CType(Globals.ThisAddIn.Application.Range("LB_RG_" & drLinkGroupData(0)(0) & "_" & objapplicationfaxform.LinkFaxFormid), Range)
                                linkedRangeFound = True
                                ' Vertical layouts call CellShifting and horizontal ones call
                                ' ColumnShifting. The boolean separates the Array forms from the
                                ' Rows and Column forms, drLinkGroupData(0)(3) is passed as the
                                ' gap and (0)(5) as the sheet. An unrecognised layout shifts
                                ' nothing, yet the block is still placed with the vertical offset
                                ' below.
                                If drLinkGroupData(0)(4).ToString = "Vertical Array" Then
                                    CellShifting("LB_RG_" & drLinkGroupData(0)(0) & "_" & objapplicationfaxform.LinkFaxFormid, drLinkGroupData(0)(3), True, drLinkGroupData(0)(5))
                                ElseIf drLinkGroupData(0)(4).ToString = "Vertical Rows" Then
                                    CellShifting("LB_RG_" & drLinkGroupData(0)(0) & "_" & objapplicationfaxform.LinkFaxFormid, drLinkGroupData(0)(3), False, drLinkGroupData(0)(5))
                                ElseIf drLinkGroupData(0)(4).ToString = "Horizontal Array" Then
                                    ColumnShifting("LB_RG_" & drLinkGroupData(0)(0) & "_" & objapplicationfaxform.LinkFaxFormid, drLinkGroupData(0)(3), True, drLinkGroupData(0)(5))
                                ElseIf drLinkGroupData(0)(4).ToString = "Horizontal Column" Then
                                    ColumnShifting("LB_RG_" & drLinkGroupData(0)(0) & "_" & objapplicationfaxform.LinkFaxFormid, drLinkGroupData(0)(3), False, drLinkGroupData(0)(5))
                                End If

                                Dim repeatGroupData As DataRow()
                                repeatGroupData = GetGroupData(dr(0)(0))
                                Dim SecondryRg As Range = CType(Globals.ThisAddIn.Application.Range(PrimarynamerangeName), Range)
                                Dim startColumn As Integer = rg.Row
                                Dim endColumn As Integer = rg.Column
                                Dim totalrows As Integer = rg.Rows.Count
                                Dim totalcolumn As Integer = rg.Columns.Count
                                ' The new block starts after the existing block plus the gap. For
                                ' example, top 10, 5 rows and gap 2 give start row 17 and end row
                                ' 21. For vertical layouts only the row advances; for horizontal
                                ' layouts only the left column advances, by the width plus the gap.
                                If drLinkGroupData(0)(4).ToString = "Horizontal Array" OrElse drLinkGroupData(0)(4).ToString = "Horizontal Column" Then
                                    endColumn = endColumn + totalcolumn + drLinkGroupData(0)(3)
                                Else
                                    startColumn = startColumn + totalrows + drLinkGroupData(0)(3)
                                End If
                                ' EndRow and lastColumn keep the new block the same size as the
                                ' base block. For example, in a horizontal layout with left column
                                ' 3, width 4 and gap 1, endColumn becomes 8 and lastColumn 11.
                                Dim EndRow As Integer = startColumn + totalrows - 1
                                Dim lastColumn As Integer = endColumn + totalcolumn - 1

                                Dim reee As Range = Globals.ThisAddIn.Application.Worksheets(drLinkGroupData(0)(5)).Cells(startColumn, endColumn)
                                Dim eee As Range = Globals.ThisAddIn.Application.Worksheets(drLinkGroupData(0)(5)).Cells(EndRow, lastColumn)
                                Dim raa As Range = Globals.ThisAddIn.Application.Worksheets(drLinkGroupData(0)(5)).Range(reee, eee)
                                ' The new block is named with the fixed suffix _1 after the base
                                ' name and the application fax form id. For example, group G,
                                ' linked form 7 and application form 40 give LB_RG_G_7_40_1.
                                Globals.ThisAddIn.Application.ActiveWorkbook.Names.Add("LB_RG_" & drLinkGroupData(0)(0) & "_" & objapplicationfaxform.LinkFaxFormid & "_" & objapplicationfaxform.ApplicationFaxFormId & "_" & "1", raa)
                                Dim celldata As String

                                For Each ctrow In repeatGroupData
                                    Dim repeateStartRow As Integer = Convert.ToInt64(ctrow("startRow"))
                                    Dim repeateStartColumn As Integer = Convert.ToInt64(ctrow("StartColumn"))
                                    Dim repeateEndRow As Integer = startColumn
                                    Dim repeateEndColumn As Integer = endColumn
                                    celldata = ctrow("CellData").ToString()
                                    celldata = celldata.Replace("LB", "").Replace("(", "").Replace(")", "").Replace(Chr(34), "").Replace(".CY", "").Replace(".PY", "").Trim
                                    For Each objfield As FaxFormField In objapplicationfaxform.arrobjfields
                                        If objfield.FaxCode = celldata Then

                                            Dim Targetrow As Integer = Convert.ToInt64(ctrow("CellRow")) + (repeateEndRow - repeateStartRow)
                                            Dim targetColumn As Integer = Convert.ToInt64(ctrow("CellColumn")) + (repeateEndColumn - repeateStartColumn)
                                            If objapplicationfaxform.checked Then
                                                ' Target cells are resolved on the sheet from the
                                                ' form's own group row dr, while the new block was
                                                ' located and named on the linked group's sheet
                                                ' drLinkGroupData(0)(5).
                                                Globals.ThisAddIn.Application.Worksheets(dr(0)(5)). _
                                                cells(Targetrow, targetColumn).value = objfield.amount
                                            Else
                                                Globals.ThisAddIn.Application.Worksheets(dr(0)(5)). _
                                                cells(Targetrow, targetColumn).clear()
                                            End If
                                        End If
                                    Next
                                Next

                                If objapplicationfaxform.checked Then
                                    ' Setting Value to an empty string blanks the primary block's
                                    ' cells but keeps their formatting.
                                    Globals.ThisAddIn.Application.Range(PrimarynamerangeName).Value = ""
                                End If

                            Catch ex As Exception When Not linkedRangeFound

                                ' Reached only when the linked base block name is missing. The
                                ' name suffix comes from GetRepetableNameRangeCounter for this
                                ' group and linked form rather than the fixed _1 of the Try path.
                                Dim Primarynamerangecounter As Integer = GetRepetableNameRangeCounter("LB_RG_" & dr(0)(0) & "_" &
                                                                      objapplicationfaxform.LinkFaxFormid)

                                ' The new block is placed after the last appended block, not after
                                ' a named base block. If lastAppendedRepetableGroupRange does not
                                ' resolve, Range throws out of this handler, and the loop stops
                                ' with the remaining forms unprocessed.
                                Dim rg As Range = CType(Globals.ThisAddIn.Application.Range(lastAppendedRepetableGroupRange), Range)
                                ' For example, group G, linked form 7, application form 40 and
                                ' counter 3 give LB_RG_G_7_40_3.
                                Dim Primarynamerange As String = "LB_RG_" & dr(0)(0) & "_" &
                                       objapplicationfaxform.LinkFaxFormid & "_" &
                                       objapplicationfaxform.ApplicationFaxFormId & "_" & Primarynamerangecounter
                                ' Unlike the Try path, the layout, gap and sheet come from the
                                ' form's own group row dr, and the shift acts on the last appended
                                ' block rather than on a named base block.
                                If dr(0)(4).ToString = "Vertical Array" Then
                                    CellShifting(lastAppendedRepetableGroupRange, dr(0)(3), True, dr(0)(5))
                                ElseIf dr(0)(4).ToString = "Vertical Rows" Then
                                    CellShifting(lastAppendedRepetableGroupRange, dr(0)(3), False, dr(0)(5))
                                ElseIf dr(0)(4).ToString = "Horizontal Array" Then
                                    ColumnShifting(lastAppendedRepetableGroupRange, dr(0)(3), True, dr(0)(5))
                                ElseIf dr(0)(4).ToString = "Horizontal Column" Then
                                    ColumnShifting(lastAppendedRepetableGroupRange, dr(0)(3), False, dr(0)(5))
                                End If

                                Dim repeatGroupData As DataRow()
                                repeatGroupData = GetGroupData(dr(0)(0))
                                Dim SecondryRg As Range = CType(Globals.ThisAddIn.Application.Range(PrimarynamerangeName), Range)
                                Dim startColumn As Integer = rg.Row
                                Dim endColumn As Integer = rg.Column
                                Dim totalrows As Integer = rg.Rows.Count
                                Dim totalcolumn As Integer = rg.Columns.Count
                                ' Same placement rule as the Try path, using dr's gap. For
                                ' example, a last block with top row 10, five rows and gap 2 in a
                                ' vertical layout yields rows 17 to 21.
                                If dr(0)(4).ToString = "Horizontal Array" OrElse dr(0)(4).ToString = "Horizontal Column" Then
                                    endColumn = endColumn + totalcolumn + dr(0)(3)
                                Else
                                    startColumn = startColumn + totalrows + dr(0)(3)
                                End If
                                Dim EndRow As Integer = startColumn + totalrows - 1
                                Dim lastColumn As Integer = endColumn + totalcolumn - 1

                                Dim reee As Range = Globals.ThisAddIn.Application.Application.Worksheets(dr(0)(5)).Cells(startColumn, endColumn)
                                Dim eee As Range = Globals.ThisAddIn.Application.Application.Worksheets(dr(0)(5)).Cells(EndRow, lastColumn)
                                Dim raa As Range = Globals.ThisAddIn.Application.Application.Worksheets(dr(0)(5)).Range(reee, eee)
                                ' The counter-suffixed name covers a block the same size as the
                                ' last appended one, offset by its height or width plus the gap.
                                Globals.ThisAddIn.Application.ActiveWorkbook.Names.Add(Primarynamerange, raa)

                                Dim celldata As String

                                ' The mapping is the same as in the other two paths, with offsets
                                ' measured from the newly named block's corner.
                                For Each ctrow In repeatGroupData
                                    Dim repeateStartRow As Integer = Convert.ToInt64(ctrow("startRow"))
                                    Dim repeateStartColumn As Integer = Convert.ToInt64(ctrow("StartColumn"))
                                    Dim repeateEndRow As Integer = startColumn
                                    Dim repeateEndColumn As Integer = endColumn
                                    celldata = ctrow("CellData").ToString()
                                    celldata = celldata.Replace("LB", "").Replace("(", "").Replace(")", "").Replace(Chr(34), "").Replace(".CY", "").Replace(".PY", "").Trim
                                    For Each objfield As FaxFormField In objapplicationfaxform.arrobjfields
                                        If objfield.FaxCode = celldata Then

                                            Dim Targetrow As Integer = Convert.ToInt64(ctrow("CellRow")) + (repeateEndRow - repeateStartRow)
                                            Dim targetColumn As Integer = Convert.ToInt64(ctrow("CellColumn")) + (repeateEndColumn - repeateStartColumn)
                                            If objapplicationfaxform.checked Then
                                                Globals.ThisAddIn.Application.Worksheets(dr(0)(5)). _
                                                cells(Targetrow, targetColumn).value = objfield.amount
                                            Else
                                                Globals.ThisAddIn.Application.Worksheets(dr(0)(5)). _
                                                cells(Targetrow, targetColumn).clear()
                                            End If
                                        End If
                                    Next
                                Next

                                ' As in the Try path, only the values of the primary block are
                                ' blanked, and its formatting stays.
                                If objapplicationfaxform.checked Then
                                    Globals.ThisAddIn.Application.Range(PrimarynamerangeName).Value = ""
                                End If

                            End Try
                        End If
                    End If
                End If
            End If

        Next
    End Sub

End Class
