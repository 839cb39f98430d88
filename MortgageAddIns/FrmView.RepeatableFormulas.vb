' Rewrites repeatable group formulas in the open Excel workbook for each form queued in
' dctadddeleteRepetableFormula. Every workbook name containing the queued text is resolved to a
' sheet and top-left cell, and parts of the name select the group and formula rows in
' dsApplictionRepetableGroupData. References inside the group's DataRange are shifted with
' NewCellAddress, whose result is read from AppendCellRow and AppendCellColumn, and year tokens
' are replaced with CellValue results. Formulas build up in dctDataFormula keyed by sheet and
' address, then EditAppendedDataFormula, AttachingNewDataFormula and AddComments run in that order
' before the shared dictionaries are cleared.
Imports Microsoft.Office.Tools.Excel
Imports Add_Ins_Helper
Imports System.Data.OleDb
Imports O2S.Components.PDF4NET
Imports ExcelFormulaParser
Imports System.Net.Mail
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Xml.Serialization
Imports System.Text.RegularExpressions


Partial Public Class FrmView
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' This method is used to add and delete repetable formula
    ''' </summary>
    Private Sub AddDeleteRepetableFormula()
        ' Any exception jumps to the Catch and ends processing for every form still queued, for
        ' example a range name with no row in Tables(0) or a name with fewer than six underscore
        ' parts.
        Try
            ' Each entry pairs a form with the text that picks out its workbook names; the form
            ' decides the tax year suffix and whether values are kept or zeroed.
            For Each KeyValuePair As KeyValuePair(Of FaxForm, String) In dctadddeleteRepetableFormula
                Dim keyobject As New FaxForm
                keyobject = KeyValuePair.Key
                ' Every name in Application.Names is scanned for each form, so several names can
                ' match one form, and each match is processed in full before the next.
                For Each objname As Microsoft.Office.Interop.Excel.Name In Globals.ThisAddIn.Application.Names
                    ' Matching is by substring, so the queued text matches any name containing it
                    ' anywhere, not only a name equal to it.
                    If objname.Name.Contains(KeyValuePair.Value) = True Then
                        ' A sheet-scoped name reads like Sheet1!xxx, so after the split the bare
                        ' name is in the last part.
                        Dim objnameArr() As String = objname.Name.ToString.Split("!")
                        ' RefersTo reads like =Sheet1!$B$5:$D$9 or ='My Sheet'!$B$5; part 0 gives
                        ' the sheet once the equals sign and quotes are removed, and part 1 gives
                        ' the address.
                        Dim objRange() As String = objname.RefersTo.ToString.Split("!")
                        ' The top-left row and column of the named range are the base from which moved cells are
                        ' computed.
                        Dim intRangeRow As Integer = Globals.ThisAddIn.Application.Worksheets(objRange(0).Replace("=", "").Replace("'", "")).Range(objRange(1)).Row
                        Dim intRangeColumn As Integer = Globals.ThisAddIn.Application.Worksheets(objRange(0).Replace("=", "").Replace("'", "")).Range(objRange(1)).Column
                        Dim objRpto As String

                        ' A workbook-level name has no exclamation mark, so the whole name is
                        ' used.
                        If objnameArr.Length > 1 Then
                            objRpto = objnameArr(1)
                        Else
                            objRpto = objnameArr(0)
                        End If

                        ' Part 2 of the underscore split filters the tables and part 5 is passed
                        ' on at the end, so the name needs at least six parts.
                        Dim objnameArrPara As String() = objRpto.Split("_")
                        Dim strPara As String
                        strPara = "RepeatableRangeName= '" & objnameArrPara(2) & "'"
                        Dim PreviousFormulaId As String
                        PreviousFormulaId = "0"
                        ' Tables(0) holds the group definition with its DataRange and bounds, and
                        ' Tables(1) holds its formula rows; both are filtered by the same range
                        ' name.
                        Dim rowRepetable() As DataRow = dsApplictionRepetableGroupData.Tables(0).Select(strPara)
                        Dim rowFormula() As DataRow = dsApplictionRepetableGroupData.Tables(1).Select(strPara)
                        Dim strGroupParaId As String
                        ' Only the first matching group row is used, and its third column supplies
                        ' the group id that later selects rows from Tables(3).
                        strGroupParaId = "RepeatableGroupid= '" & rowRepetable(0).Item(2) & "'"
                        ' When the group has no formula rows, nothing happens for this name, not
                        ' even EditAppendedDataFormula.
                        If rowFormula.Length <> 0 Then
                            For Each row As DataRow In rowFormula
                                Dim newCellAdd As String
                                newCellAdd = row.Item("Formula")
                                Dim orientaion As String
                                ' VA and VR map to Row, and HA and HC map to Column; any other
                                ' code, including an empty one, is treated as Sheet, which keeps
                                ' the row's own CellAddress instead of moving it.
                                If row.Item("Orientation").ToString = "VA" Then
                                    orientaion = "Row"
                                ElseIf row.Item("Orientation").ToString = "VR" Then
                                    orientaion = "Row"
                                ElseIf row.Item("Orientation").ToString = "HA" Then
                                    orientaion = "Column"
                                ElseIf row.Item("Orientation").ToString = "HC" Then
                                    orientaion = "Column"
                                Else
                                    orientaion = "Sheet"
                                End If
                                ' References are parsed and moved only on the first row of a run
                                ' that shares one FormulaID; a row repeating the previous
                                ' FormulaID keeps its Formula text as read.
                                If row.Item("FormulaID") <> PreviousFormulaId Then
                                    ' The formula's references are then taken from dtDesignerData,
                                    ' one per row, with the reference text in its Data column.
                                    AdressFormulaParsing(row.Item("Formula"))
                                    If dtDesignerData.Rows.Count <> 0 Then
                                        Dim refMoves As New Dictionary(Of String, String)
                                        For Each delformuladate As DataRow In dtDesignerData.Rows
                                            Dim des As String()
                                            ' A reference with a sheet, such as Sheet1!B5, splits
                                            ' into sheet and address, and a bare B5 takes the
                                            ' named range's sheet.
                                            des = (delformuladate.Item("Data").ToString).Split("!")
                                            Dim orientationSheet As String
                                            Dim designedFormula As String
                                            If des.Length > 1 Then
                                                orientationSheet = des(0)
                                                designedFormula = des(1)
                                            Else
                                                orientationSheet = objRange(0).Replace("=", "").Replace("'", "").Replace("+", "")
                                                designedFormula = des(0)
                                            End If

                                            Dim formularange As Microsoft.Office.Interop.Excel.Range
                                            Dim Deletedrange As Microsoft.Office.Interop.Excel.Range
                                            ' The group's DataRange and the reference are both
                                            ' resolved as ranges so their overlap can be tested.
                                            formularange = Globals.ThisAddIn.Application.Worksheets(objRange(0).Replace("=", "").Replace("'", "").Replace("+", "")).Range(rowRepetable(0).Item("DataRange"))
                                            Deletedrange = Globals.ThisAddIn.Application.Worksheets(orientationSheet).Range(designedFormula)
                                            ' Interop requires all thirty optional arguments. Only
                                            ' references that fall inside the group's DataRange
                                            ' are moved, and a reference with no overlap, or on another
                                            ' sheet, gives Nothing and is left alone.
                                            Dim resultinterself As Microsoft.Office.Interop.Excel.Range = If(formularange.Worksheet.Name <> Deletedrange.Worksheet.Name, Nothing, Globals.ThisAddIn.Application.Intersect(formularange, Deletedrange, _
                                                System.Type.Missing, System.Type.Missing, System.Type.Missing, System.Type.Missing, System.Type.Missing, System.Type.Missing, System.Type.Missing, _
                                                System.Type.Missing, System.Type.Missing, System.Type.Missing, System.Type.Missing, System.Type.Missing, System.Type.Missing, System.Type.Missing, _
                                                System.Type.Missing, System.Type.Missing, System.Type.Missing, System.Type.Missing, System.Type.Missing, System.Type.Missing, System.Type.Missing, _
                                                System.Type.Missing, System.Type.Missing, System.Type.Missing, System.Type.Missing, System.Type.Missing, System.Type.Missing, System.Type.Missing))
                                            If resultinterself IsNot Nothing Then
                                                Dim startrow As Integer
                                                Dim startcoulmn As Integer
                                                startrow = Globals.ThisAddIn.Application.Worksheets(orientationSheet).[Range](designedFormula).Row
                                                startcoulmn = Globals.ThisAddIn.Application.Worksheets(orientationSheet).[Range](designedFormula).Column
                                                ' The reference's top-left cell is mapped through
                                                ' the formula row's start and end bounds and the
                                                ' named range origin.
                                                NewCellAddress(row.Item("startRow"), row.Item("StartColumn"), row.Item("EndRow"), row.Item("EndColumn"), startrow, startcoulmn, intRangeRow, intRangeColumn, orientaion)
                                                ' If either result is unset, the reference stays
                                                ' where it is.
                                                If AppendCellRow <> Nothing AndAlso AppendCellColumn <> Nothing Then
                                                    Dim cellRefApli As Microsoft.Office.Interop.Excel.Range
                                                    cellRefApli = Globals.ThisAddIn.Application.Worksheets(orientationSheet).cells(AppendCellRow, AppendCellColumn)
                                                    Dim cellAddref As String
                                                    ' Address gives "$B$9", which becomes "B9". For
                                                    ' example, Data "Sheet1!B5" becomes "Sheet1!B9", and
                                                    ' every whole reference to that text in the formula is
                                                    ' replaced in one pass after all references are read.
                                                    If des.Length > 1 Then
                                                        cellAddref = orientationSheet & "!" & cellRefApli.[Address].Replace("$", "")
                                                    Else
                                                        cellAddref = cellRefApli.[Address].Replace("$", "")
                                                    End If
                                                    ' The key is the reference text exactly as parsed,
                                                    ' so a reference seen twice is stored once and the
                                                    ' later result wins.
                                                    refMoves(delformuladate.Item("Data").ToString) = cellAddref
                                                End If
                                            End If
                                        Next
                                        If refMoves.Count <> 0 Then
                                            Dim refParts As New List(Of String)
                                            For Each refKey As String In refMoves.Keys
                                                refParts.Add(Regex.Escape(refKey))
                                            Next
                                            ' The lookarounds keep a key from matching inside a
                                            ' longer token. With B5 mapped to B9,
                                            ' =B5+AB5+B50+$B5+Sheet1!B5 becomes
                                            ' =B9+AB5+B50+$B5+Sheet1!B5, because each other B5 has
                                            ' a letter, digit, dollar sign or exclamation mark
                                            ' beside it. A single pass also stops a chain such as
                                            ' B5 to B9 and B9 to B13 from moving B5 twice.
                                            newCellAdd = Regex.Replace(newCellAdd, "(?<![A-Za-z0-9_.!$'])(" & String.Join("|", refParts.ToArray()) & ")(?![A-Za-z0-9_('!])", Function(m As Match) refMoves(m.Value))
                                        End If
                                    End If
                                End If
                                ' This is recorded after the check, so the next row with the same
                                ' FormulaID skips parsing.
                                PreviousFormulaId = row.Item("FormulaID")
                                Dim cellAddr As String = row.Item("Formula")
                                If orientaion = "Row" Or orientaion = "Column" Then
                                    Dim currentyrcy As String
                                    ' An Original form uses current year tokens (.CY), and any
                                    ' other year type uses prior year tokens (.PY); rows for the
                                    ' other year are skipped.
                                    If keyobject.OriginalYr = FaxForm.TaxYearTypeEnum.Original Then
                                        currentyrcy = ".CY"
                                    Else
                                        currentyrcy = ".PY"
                                    End If
                                    If row.Item("CellData").ToString.Contains(currentyrcy) Then
                                        ' CellRow and CellColumn are moved the same way as the
                                        ' references above, giving the cell on the named range's
                                        ' sheet that receives the formula.
                                        NewCellAddress(row.Item("startRow"), row.Item("StartColumn"), row.Item("EndRow"), row.Item("EndColumn"), row.Item("CellRow"), row.Item("CellColumn"), intRangeRow, intRangeColumn, orientaion)
                                        If AppendCellRow <> Nothing AndAlso AppendCellColumn <> Nothing Then
                                            Dim cellRefApli As Microsoft.Office.Interop.Excel.Range
                                            cellRefApli = Globals.ThisAddIn.Application.Worksheets(objRange(0).Replace("=", "").Replace("'", "")).cells(AppendCellRow, AppendCellColumn)
                                            Dim applicableValue As String
                                            applicableValue = CellValue(keyobject, row.Item("CellData"), objRange(0).Replace("=", "").Replace("'", "") & "!" & cellRefApli.[Address].Replace("$", ""))
                                            Dim cellAddref As String
                                            ' An unchecked form still writes the formula, but with
                                            ' 0 in place of each value.
                                            If keyobject.checked = False Then
                                                applicableValue = 0
                                            End If

                                            ' If an earlier row already wrote to this cell,
                                            ' substitution continues on the stored text, so every
                                            ' token in one formula gets replaced. For example,
                                            ' =A.CY+B.CY with values 100 and 50 becomes =100+B.CY
                                            ' and then =100+50.
                                            If dctDataFormula.ContainsKey(objRange(0).Replace("=", "").Replace("'", "") & "!" & cellRefApli.[Address].Replace("$", "")) = False Then
                                                cellAddref = newCellAdd
                                            Else
                                                cellAddref = dctDataFormula(objRange(0).Replace("=", "").Replace("'", "") & "!" & cellRefApli.[Address].Replace("$", ""))
                                            End If
                                            Dim newFormula As String
                                            ' String Replace swaps every occurrence of the token,
                                            ' including one embedded in a longer token that
                                            ' contains it.
                                            newFormula = cellAddref.Replace(row.Item("CellData"), applicableValue)
                                            ' Remove then Add overwrites the entry, since Add
                                            ' alone throws on a duplicate key.
                                            If dctDataFormula.ContainsKey(objRange(0).Replace("=", "").Replace("'", "") & "!" & cellRefApli.[Address].Replace("$", "")) = True Then
                                                dctDataFormula.Remove(objRange(0).Replace("=", "").Replace("'", "") & "!" & cellRefApli.[Address].Replace("$", ""))
                                            End If
                                            dctDataFormula.Add(objRange(0).Replace("=", "").Replace("'", "") & "!" & cellRefApli.[Address].Replace("$", ""), newFormula)
                                        End If
                                    End If
                                ElseIf orientaion = "Sheet" Then
                                    ' Sheet rows follow the same year rule. Their target is the
                                    ' row's fixed CellAddress with dollar signs removed, and they
                                    ' start from the row's raw Formula, so reference moves made
                                    ' above do not apply to them.
                                    Dim sheetRepeatCurrentYr As String
                                    If keyobject.OriginalYr = FaxForm.TaxYearTypeEnum.Original Then
                                        sheetRepeatCurrentYr = ".CY"
                                    Else
                                        sheetRepeatCurrentYr = ".PY"
                                    End If
                                    If row.Item("CellData").ToString.Contains(sheetRepeatCurrentYr) Then
                                        Dim applicableValue As String
                                        applicableValue = CellValue(keyobject, row.Item("CellData"), objRange(0).Replace("=", "").Replace("'", "") & "!" & row.Item("CellAddress").Replace("$", ""))

                                        Dim cellAddref As String
                                        If keyobject.checked = False Then
                                            applicableValue = 0
                                        End If

                                        ' The same accumulate-then-overwrite scheme as the Row and
                                        ' Column branch applies to this key.
                                        If dctDataFormula.ContainsKey(objRange(0).Replace("=", "").Replace("'", "") & "!" & row.Item("CellAddress").Replace("$", "")) = False Then
                                            cellAddref = row.Item("Formula")
                                        Else
                                            cellAddref = dctDataFormula(objRange(0).Replace("=", "").Replace("'", "") & "!" & row.Item("CellAddress").Replace("$", ""))
                                        End If
                                        Dim newFormula As String
                                        newFormula = cellAddref.Replace(row.Item("CellData"), applicableValue)
                                        If dctDataFormula.ContainsKey(objRange(0).Replace("=", "").Replace("'", "") & "!" & row.Item("CellAddress").Replace("$", "")) = True Then
                                            dctDataFormula.Remove(objRange(0).Replace("=", "").Replace("'", "") & "!" & row.Item("CellAddress").Replace("$", ""))
                                        End If
                                        dctDataFormula.Add(objRange(0).Replace("=", "").Replace("'", "") & "!" & row.Item("CellAddress").Replace("$", ""), newFormula)
                                    End If

                                End If

                            Next
                            ' This runs once per matched name after all its formula rows. It
                            ' receives the group's bounds, the named range origin, name part 5,
                            ' the Tables(3) rows for the group id and the sheet name.
                            EditAppendedDataFormula(keyobject, rowRepetable(0).Item("StartRow").ToString, rowRepetable(0).Item("StartColumn").ToString, rowRepetable(0).Item("EndRow").ToString, rowRepetable(0).Item("EndColumn").ToString, intRangeRow, intRangeColumn, objnameArrPara(5), dsApplictionRepetableGroupData.Tables(3).Select(strGroupParaId), objRange(0).Replace("=", "").Replace("'", ""))
                        End If
                    End If


                Next
                ' This runs once per form after every matching name, even if no name matched,
                ' while dctDataFormula still holds that form's formulas.
                AttachingNewDataFormula()
                ' Comments are added only for checked forms.
                If keyobject.checked = True Then
                    AddComments()
                End If
                ' Clearing here keeps one form's formulas and comment data from carrying into the
                ' next form; after an exception they are left uncleared.
                dctDataFormula.Clear()
                dctCommentFormulaData.Clear()
            Next
        Catch ex As Exception
            ' The message and stack trace are logged and the message is shown to the user, and the
            ' loop over forms does not resume.
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub

End Class
