' Rewrites stored workbook formulas after a block of data has been appended elsewhere, then passes
' the results to EditAppendedFormula. Each formula is first broken by FormulaParsing into rows of
' the shared dtDesignerData table: type 1 for cell references and type 2 for LB("FAX....") field
' calls. Cell references are then moved to addresses computed by NewCellAddress, or sheet names
' are swapped for whole-sheet copies. FAX fields for the current tax year are replaced by numbers
' from AppendedCellValue. Edits build up in dctAppendedFormula under the key
' "FormulaSheet!FormulaID", so each field's change applies to the text left by the one before.
Imports AlriDorNew
Imports System.Linq
Imports System.Data.SqlClient
Imports Add_Ins_Helper
Imports Microsoft.Office.Tools.Excel
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Interop
Imports System.Media
Imports ExcelFormulaParser
Imports Telerik.WinControls.UI
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

Partial Public Class FrmView
    Inherits System.Windows.Forms.Form

#Region "Variable declaration"

#End Region

#Region "Edit Appended  Formula"
    ''' <summary>
    ''' Rewrites each row of drAppendedFormula and hands every rewritten formula to
    ''' EditAppendedFormula in one call. The Start, End and New coordinates go unchanged to
    ''' NewCellAddress. objFax decides which year's FAX fields are filled, and whether they get
    ''' their value or 0. Errors are logged and shown, not rethrown. The Finally block empties
    ''' dctAppendedFormula whether or not the edit succeeded, so the dictionary holds only this
    ''' call's work.
    ''' </summary>
    Private Sub EditAppendedDataFormula(ByVal objFax As FaxForm, ByVal StartRow As Integer, ByVal StartColumn As Integer, ByVal EndRow As Integer, ByVal EndColumn As Integer, ByVal NewRow As Integer, ByVal NewColumn As Integer, ByVal ReplaceCounter As Integer, ByVal drAppendedFormula As DataRow(), ByVal NewSheetName As String)
        Try
            Dim Value As Integer = 0
            Dim ManualValue As Integer = 0
            Dim DrAppCell As DataRow()
            Dim DrManualCell As DataRow()
            Dim Formula As String
            Dim SourceFormulaRange As Range
            Dim AppendedCellRange As Range
            Dim FilterAppCellString As String
            Dim FilterManualCellString As String
            Dim Orientation As String
            Dim dr As DataRow
            Dim YearType As String

            ' Type 2 rows are FAX field calls and type 1 rows are cell references, as
            ' FormulaParsing records them.
            FilterAppCellString = "DataType =" & "'2'"
            FilterManualCellString = "DataType =" & "'1'"


            For Each dr In drAppendedFormula
                Formula = dr("Formula").ToString()

                ' The source cell is found through the workbook name "LBF_" plus FormulaID on
                ' FormulaSheet. It is used only to tell AppendedCellValue which cell a value is
                ' for. An error here sends the whole loop to Catch, so later rows are not edited.
                SourceFormulaRange = Globals.ThisAddIn.Application.Worksheets(dr("FormulaSheet").ToString()).Range("LBF_" & dr("FormulaID").ToString())
                ' VA and VR map to Row, and HA and HC map to Column. Any other code, including an
                ' empty one, is treated as Sheet, where only sheet names change.
                If dr("Orientation").ToString() = "VA" Then
                    Orientation = "Row"
                ElseIf dr("Orientation").ToString() = "VR" Then
                    Orientation = "Row"
                ElseIf dr("Orientation").ToString() = "HA" Then
                    Orientation = "Column"
                ElseIf dr("Orientation").ToString() = "HC" Then
                    Orientation = "Column"
                Else
                    Orientation = "Sheet"
                End If

                ' FormulaParsing clears and refills the shared dtDesignerData, so the two Select
                ' calls below must come after it to see only this formula's references.
                FormulaParsing(dr("Formula"))
                DrAppCell = dtDesignerData.Select(FilterAppCellString)
                DrManualCell = dtDesignerData.Select(FilterManualCellString)
                ' A formula is rewritten only when it has at least one FAX field and at least one
                ' cell reference. Otherwise nothing is stored for it, and EditAppendedFormula
                ' never receives it.
                If DrAppCell.Length <> 0 AndAlso DrManualCell.Length <> 0 Then
                    ' Rows are walked in the order FormulaParsing added them, which follows the
                    ' tokens of the formula.
                    For Each drManualCells As DataRow In dtDesignerData.Rows

                        If drManualCells("DataType").ToString() = "1" Then
                            If Orientation <> "Sheet" Then
                                ' Row and column of the referenced cell are read on the row's
                                ' SheetName, not on FormulaSheet. They are passed to
                                ' NewCellAddress, which sets AppendCellRow and AppendCellColumn.
                                Value = Globals.ThisAddIn.Application.Worksheets(dr("SheetName").ToString()).Range(drManualCells("Data").ToString()).Row
                                ManualValue = Globals.ThisAddIn.Application.Worksheets(dr("SheetName").ToString()).Range(drManualCells("Data").ToString()).Column
                                NewCellAddress(StartRow, StartColumn, EndRow, EndColumn, Value, ManualValue, NewRow, NewColumn, Orientation)

                                ' A zero from NewCellAddress in either coordinate leaves this
                                ' reference unchanged and stores nothing for it.
                                If AppendCellRow <> 0 AndAlso AppendCellColumn <> 0 Then
                                    AppendedCellRange = Globals.ThisAddIn.Application.Worksheets(dr("SheetName").ToString()).Cells(AppendCellRow, AppendCellColumn)
                                    ' The first field edited for a formula starts from its
                                    ' original text; later fields start from the text already
                                    ' stored under its key.
                                    If Not dctAppendedFormula.ContainsKey(dr("FormulaSheet").ToString() & "!" & dr("FormulaID").ToString()) Then
                                        ' The "$" signs are removed so the new address matches the
                                        ' relative form stored in the formula. For example,
                                        ' "$C$12" becomes "C12". Only whole references equal to the
                                        ' old reference text are changed.
                                        Formula = ReplaceCellReference(Formula, drManualCells("Data").ToString(), AppendedCellRange.Address().Replace("$", ""))
                                    Else
                                        Formula = dctAppendedFormula(dr("FormulaSheet").ToString() & "!" & dr("FormulaID").ToString())
                                        Formula = ReplaceCellReference(Formula, drManualCells("Data").ToString(), AppendedCellRange.Address().Replace("$", ""))
                                    End If
                                    ' Remove then Add overwrites the stored text, because Add
                                    ' alone would throw on a key that is already present.
                                    If dctAppendedFormula.ContainsKey(dr("FormulaSheet").ToString() & "!" & dr("FormulaID").ToString()) Then
                                        dctAppendedFormula.Remove(dr("FormulaSheet").ToString() & "!" & dr("FormulaID").ToString())
                                    End If
                                    dctAppendedFormula.Add(dr("FormulaSheet").ToString() & "!" & dr("FormulaID").ToString(), Formula)
                                End If
                            Else
                                If Not dctAppendedFormula.ContainsKey(dr("FormulaSheet").ToString() & "!" & dr("FormulaID").ToString()) Then
                                    ' In Sheet orientation, only sheet qualifiers naming the old sheet
                                    ' are replaced in the formula text.
                                    Formula = ReplaceSheetName(Formula, dr("SheetName").ToString(), NewSheetName)
                                Else
                                    Formula = dctAppendedFormula(dr("FormulaSheet").ToString() & "!" & dr("FormulaID").ToString())
                                    Formula = ReplaceSheetName(Formula, dr("SheetName").ToString(), NewSheetName)
                                End If
                                If dctAppendedFormula.ContainsKey(dr("FormulaSheet").ToString() & "!" & dr("FormulaID").ToString()) Then
                                    dctAppendedFormula.Remove(dr("FormulaSheet").ToString() & "!" & dr("FormulaID").ToString())
                                End If
                                dctAppendedFormula.Add(dr("FormulaSheet").ToString() & "!" & dr("FormulaID").ToString(), Formula)
                            End If
                        Else
                            ' Every row whose DataType is not "1" arrives here. With CY only
                            ' fields containing ".CY" are filled, and with any other year type
                            ' only ".PY". For example, under CY, LB("FAX.X.CY") is replaced and
                            ' LB("FAX.X.PY") is skipped.
                            If objFax.OriginalYr = FaxForm.TaxYearTypeEnum.CY Then
                                YearType = ".CY"
                            Else
                                YearType = ".PY"
                            End If
                            If drManualCells("Data").ToString().Contains(YearType) Then
                                ' Convert.ToInt32 must accept what AppendedCellValue returns;
                                ' otherwise the call ends in Catch.
                                ManualValue = Convert.ToInt32(AppendedCellValue(objFax, drManualCells("Data").ToString(), dr("FormulaSheet").ToString() & "!" & SourceFormulaRange.Address().Replace("$", "")))
                                ' An unchecked objFax still has its field replaced, by 0, so no
                                ' FAX call is left in the formula.
                                If objFax.checked = False Then
                                    ManualValue = 0
                                End If

                                If Not dctAppendedFormula.ContainsKey(dr("FormulaSheet").ToString() & "!" & dr("FormulaID").ToString()) Then
                                    ' This is a plain text replace of the whole LB(...) text, so
                                    ' every copy of the field changes at once. For example, with
                                    ' 500, =A1+LB("FAX.X.CY") becomes =A1+500.
                                    Formula = Formula.Replace(drManualCells("Data").ToString(), ManualValue)
                                Else
                                    Formula = dctAppendedFormula(dr("FormulaSheet").ToString() & "!" & dr("FormulaID").ToString())
                                    Formula = Formula.Replace(drManualCells("Data").ToString(), ManualValue)
                                End If
                                If dctAppendedFormula.ContainsKey(dr("FormulaSheet").ToString() & "!" & dr("FormulaID").ToString()) Then
                                    dctAppendedFormula.Remove(dr("FormulaSheet").ToString() & "!" & dr("FormulaID").ToString())
                                End If
                                dctAppendedFormula.Add(dr("FormulaSheet").ToString() & "!" & dr("FormulaID").ToString(), Formula)
                            Else
                                ' A field whose name lacks the current year suffix is left for its
                                ' own year. The replacements already made for this formula in this
                                ' pass stay, whatever the order of its fields.
                            End If
                        End If
                    Next
                End If
            Next
            ' Called once, with every formula collected (even when none were), before Finally
            ' empties the dictionary.
            EditAppendedFormula(dctAppendedFormula, ReplaceCounter)
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString())
        Finally
            dctAppendedFormula.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' Replaces OldAddress only where it stands alone. The character before it must not be a
    ''' letter, digit, _, $ or ".", and the one after must not be a letter, digit, _ or "(". For
    ''' example, C12 to C15 in =C12+AC12+C120+SUM(C12) gives =C15+AC12+C120+SUM(C15). "$" is doubled
    ''' because Regex.Replace reads "$" as a substitution marker.
    ''' </summary>
    Private Shared Function ReplaceCellReference(ByVal Formula As String, ByVal OldAddress As String, ByVal NewAddress As String) As String
        Return Regex.Replace(Formula, "(?<![A-Za-z0-9_$.])" & Regex.Escape(OldAddress) & "(?![A-Za-z0-9_(])", NewAddress.Replace("$", "$$"))
    End Function

    ''' <summary>
    ''' Matches OldName in one of two forms: quoted directly before '!, or bare directly before !
    ''' with no word character, "." or quote in front. For example, Sheet1 to Sheet2 in
    ''' =Sheet1!A1+'Sheet1'!B2+MySheet1!C3 gives =Sheet2!A1+'Sheet2'!B2+MySheet1!C3. "$" is doubled
    ''' for the same reason as above.
    ''' </summary>
    Private Shared Function ReplaceSheetName(ByVal Formula As String, ByVal OldName As String, ByVal NewName As String) As String
        Return Regex.Replace(Formula, "(?<=')" & Regex.Escape(OldName) & "(?='!)|(?<![\w.'])" & Regex.Escape(OldName) & "(?=!)", NewName.Replace("$", "$$"))
    End Function
#End Region


#Region "Formula Pasrsing"

    ''' <summary>
    ''' Fills dtDesignerData from the parser's tokens. Each part of a range token becomes a type 1
    ''' row, and each text token starting with "FAX." becomes a type 2 row written as LB("..."), so
    ''' it can be found verbatim in the formula text. The table is cleared first, so it holds only
    ''' the last formula parsed. Errors are logged and rethrown to the caller.
    ''' </summary>
    Private Sub FormulaParsing(ByVal Formula As String)
        Try
            Dim ExcelFormula As ExcelFormulaParser.ExcelFormula
            Dim CellArray As String()
            Dim PrevString As String
            Dim ListOfToken As List(Of ExcelFormulaParser.ExcelFormulaToken)

            dtDesignerData.Rows.Clear()
            ExcelFormula = New ExcelFormulaParser.ExcelFormula(Formula)
            PrevString = Nothing

            ListOfToken = New List(Of ExcelFormulaParser.ExcelFormulaToken)(ExcelFormula)

            ' Loop through ListOfToken     
            For i = 0 To ListOfToken.Count - 1


                ' if  token is funciton then get its name.    
                If ListOfToken(i).Subtype = ExcelFormulaParser.ExcelFormulaTokenSubtype.StartArgument Then

                    ' While set, this value and "!" prefix each following range part until a Stop
                    ' token clears it. For example, A1:B2 after a StartArgument token with value X
                    ' gives rows X!A1 and X!B2.
                    PrevString = ListOfToken(i).Value

                    ' if token is range  
                ElseIf ListOfToken(i).Subtype = ExcelFormulaParser.ExcelFormulaTokenSubtype.Range Then

                    ' A single cell gives one part. A1:B2 gives two rows, A1 and B2, not every
                    ' cell between them.
                    CellArray = ListOfToken(i).Value.Split(":")

                    For j As Integer = 0 To CellArray.Length - 1

                        If Not PrevString Is Nothing Then
                            CellArray(j) = PrevString & "!" & CellArray(j)
                        End If
                        AddDesignerDataRow(CellArray(j), 1)

                    Next

                    ' if token is text  
                ElseIf ListOfToken(i).Subtype = ExcelFormulaParser.ExcelFormulaTokenSubtype.Text Then

                    ' The test uses the trimmed value but the untrimmed value is stored, so any
                    ' leading spaces stay part of the text searched for in the formula.
                    If ListOfToken(i).Value <> "<>" AndAlso ListOfToken(i).Value.Trim().StartsWith("FAX.") Then
                        AddDesignerDataRow("LB(" & ControlChars.Quote & ListOfToken(i).Value & ControlChars.Quote & ")", 2)
                    End If

                    'If it encounters fuction in formula then  clear the variable.    
                ElseIf ListOfToken(i).Subtype = ExcelFormulaParser.ExcelFormulaTokenSubtype.[Stop] Then
                    PrevString = Nothing
                    CellArray = Nothing
                End If
            Next
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Walks the tokens in the same way as FormulaParsing and also clears dtDesignerData first.
    ''' Text tokens add no rows, so only type 1 cell references are recorded.
    ''' </summary>
    Private Sub AdressFormulaParsing(ByVal Formula As String)
        Try
            Dim ExcelFormula As ExcelFormulaParser.ExcelFormula
            Dim CellArray As String()
            Dim PrevString As String
            Dim ListOfToken As List(Of ExcelFormulaParser.ExcelFormulaToken)

            dtDesignerData.Rows.Clear()
            ExcelFormula = New ExcelFormulaParser.ExcelFormula(Formula)
            PrevString = Nothing

            ListOfToken = New List(Of ExcelFormulaParser.ExcelFormulaToken)(ExcelFormula)

            ' Loop through ListOfToken     
            For i = 0 To ListOfToken.Count - 1


                ' if  token is funciton then get its name.    
                If ListOfToken(i).Subtype = ExcelFormulaParser.ExcelFormulaTokenSubtype.StartArgument Then

                    PrevString = ListOfToken(i).Value

                    ' if token is range  
                ElseIf ListOfToken(i).Subtype = ExcelFormulaParser.ExcelFormulaTokenSubtype.Range Then

                    CellArray = ListOfToken(i).Value.Split(":")

                    For j As Integer = 0 To CellArray.Length - 1

                        If Not PrevString Is Nothing Then
                            CellArray(j) = PrevString & "!" & CellArray(j)
                        End If
                        AddDesignerDataRow(CellArray(j), 1)

                    Next

                ElseIf ListOfToken(i).Subtype = ExcelFormulaParser.ExcelFormulaTokenSubtype.Text Then

                    'If it encounters fuction in formula then  clear the variable.    
                ElseIf ListOfToken(i).Subtype = ExcelFormulaParser.ExcelFormulaTokenSubtype.[Stop] Then
                    PrevString = Nothing
                    CellArray = Nothing
                End If
            Next
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try
    End Sub
#End Region

End Class
