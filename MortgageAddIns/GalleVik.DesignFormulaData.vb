' Records the formula cells of a worksheet design into objTempDesignData, with one entry for each
' row of the supplied formula data and the entry's shape chosen by a pattern string. For each cell
' the code finds its row, its column and its repeatable group from dsRepeatableData. It then does
' one of two things: it pairs the cell with itself and the row's literal Data value, or it reads
' Data as a cell reference and pairs the cell with that cell's value, comment, colour and group.
' Reference rows are added only when the referenced cell falls in a repeatable group. Errors are
' logged under the add-in's error name and passed on to the caller.
Imports System.IO.Compression

Imports System.Windows.Forms

Imports Add_Ins_Helper
Imports JaldaTro
Imports JaldaTroNew
Imports Microsoft.Office.Interop.Excel

Imports Telerik.WinControls.UI

Partial Public Class GalleVik
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    ''' <summary>
    ''' obj is used late-bound and must expose address and Formula, and each row of Formuladata must
    ''' have a Data column. FormulaPattern selects one of five branches: "Data", "Address",
    ''' "DataOverridesAddress", "Data2OverridesAddress" or "AddressOverridesData". Any other value
    ''' adds nothing, as does "Address" when dsRepeatableData is Nothing. An empty Formuladata array
    ''' also adds nothing. sheetName is both the sheet of the formula cell and the default sheet for
    ''' references that carry no sheet prefix.
    ''' </summary>
    Private Sub AddDesignFormulaData(ByVal obj As Object, ByVal Formuladata() As DataRow, _
    ByVal sheetName As String, ByVal strComment As String, ByVal FormulaPattern As String)
        ' strFormula holds the two halves of a split "Sheet!Cell" reference, and FormulaType holds
        ' the type code passed for the "Address" pattern.
        Dim FormulaCol As Integer, FormulaRow As Integer, strFormula(1) As String, FormulaGroupID As Integer
        Dim iRowIndex As Integer, FormulaExcelIndex As Integer
        Dim strOutputData As String, objOutputInterior As Object, OutputSheetName As String, strData As String
        Dim FormulaType As Integer, outputGroupId As Integer
        Try
            ' Row and column come from the absolute address string, so "$C$7" gives row 7 and
            ' column 3.
            FormulaRow = Globals.ThisAddIn.Application.Range(obj.address).Row
            FormulaCol = Globals.ThisAddIn.Application.Range(obj.address).Column
            If Not dsRepeatableData Is Nothing Then
                ' Group lookups use the address without dollar signs, so "$C$7" is looked up as
                ' "C7" on sheetName. A result of 0 means the cell belongs to no repeatable group.
                FormulaGroupID = GetRepeatableGroupId(Replace(obj.address, "$", ""), dsRepeatableData, sheetName)
                ' FormulaType is set only here, and only the "Address" branch reads it. That
                ' branch also requires dsRepeatableData, so it always sees a type that was set
                ' here.
                If FormulaPattern = "Address" Then
                    If FormulaGroupID <> 0 Then
                        FormulaType = GetFormulaType(FormulaGroupID, Formuladata, sheetName)
                    Else
                        ' 4 is also the fixed type code that the "AddressOverridesData" branch
                        ' records.
                        FormulaType = 4 'If group id can not be located in formula
                    End If
                End If
            Else
                ' With no repeatable data loaded, every cell is treated as ungrouped, which
                ' selects type code 2 in the "Data" branch.
                FormulaGroupID = 0
            End If

            ' In the literal branches the formula cell is recorded as its own output. Both sides
            ' get the same address, row, column, sheet, group, comment and interior colour, and
            ' only the row's Data value differs between entries.
            If FormulaPattern = "Data" Then
                ' Ungrouped cells get type code 2 and grouped cells get type code 1.
                If FormulaGroupID = 0 Then
                    For Each objDRow As DataRow In Formuladata
                        objTempDesignData.AddFormulaData(obj.Formula, Replace(obj.address, "$", ""), FormulaRow, FormulaCol, sheetName, 2, Replace(obj.address, "$", ""), FormulaRow, FormulaCol, objDRow("Data").ToString, _
                        FormulaGroupID, sheetName, FormulaGroupID, strComment, _
                        strComment, Globals.ThisAddIn.Application.Worksheets(sheetName).cells(FormulaRow, FormulaCol).Interior.Color.ToString(), Globals.ThisAddIn.Application.Worksheets(sheetName).cells(FormulaRow, FormulaCol).Interior.Color.ToString())
                    Next
                Else
                    For Each objDRow As DataRow In Formuladata
                        objTempDesignData.AddFormulaData(obj.Formula, Replace(obj.address, "$", ""), FormulaRow, FormulaCol, sheetName, 1, Replace(obj.address, "$", ""), FormulaRow, FormulaCol, objDRow("Data").ToString, _
                        FormulaGroupID, sheetName, FormulaGroupID, strComment, _
                        strComment, Globals.ThisAddIn.Application.Worksheets(sheetName).cells(FormulaRow, FormulaCol).Interior.Color.ToString(), Globals.ThisAddIn.Application.Worksheets(sheetName).cells(FormulaRow, FormulaCol).Interior.Color.ToString())
                    Next
                End If
            Else
                If FormulaPattern = "Address" AndAlso Not dsRepeatableData Is Nothing Then
                    For Each objDRow As DataRow In Formuladata
                        ' Data here is a cell reference, either "Sheet!Cell" or a bare address on
                        ' sheetName. For "Rates!$B$4" the split gives "Rates" and "$B$4", and the
                        ' group is looked up as "B4" on Rates.
                        Dim strRowColumn As String = objDRow("Data").ToString
                        strFormula = strRowColumn.Split("!"c)
                        If strFormula.Length > 1 Then
                            outputGroupId = GetRepeatableGroupId(strFormula(1).Replace("$", "").Trim, dsRepeatableData, strFormula(0))
                        Else
                            outputGroupId = GetRepeatableGroupId(objDRow("Data").Replace("$", "").Trim, dsRepeatableData, sheetName)
                        End If
                        ' Rows whose referenced cell is in no repeatable group are skipped
                        ' entirely, so a formula cell can end up with fewer entries than
                        ' Formuladata has rows.
                        If outputGroupId <> 0 Then
                            If strFormula.Length > 1 Then
                                ' The referenced cell's row, column and current value are read
                                ' from its own sheet, so "$B$4" gives row 4 and column 2. Its
                                ' comment text and interior colour become the output side of the
                                ' entry.
                                iRowIndex = Globals.ThisAddIn.Application.Worksheets(strFormula(0)).Range(strFormula(1)).Row
                                FormulaExcelIndex = Globals.ThisAddIn.Application.Worksheets(strFormula(0)).Range(strFormula(1)).Column
                                strData = Globals.ThisAddIn.Application.Worksheets(strFormula(0)).Range(strFormula(1)).Value
                                strOutputData = Comment(strFormula(0), iRowIndex, FormulaExcelIndex)
                                objOutputInterior = Globals.ThisAddIn.Application.Worksheets(strFormula(0)).Cells(iRowIndex, FormulaExcelIndex).Interior.Color
                                OutputSheetName = strFormula(0)
                            Else
                                iRowIndex = Globals.ThisAddIn.Application.Worksheets(sheetName).Range(objDRow("Data").ToString()).Row
                                FormulaExcelIndex = Globals.ThisAddIn.Application.Worksheets(sheetName).Range(objDRow("Data").ToString()).Column
                                strData = Globals.ThisAddIn.Application.Worksheets(sheetName).Range(objDRow("Data").ToString()).Value
                                strOutputData = Comment(sheetName, iRowIndex, FormulaExcelIndex)
                                objOutputInterior = Globals.ThisAddIn.Application.Worksheets(sheetName).Cells(iRowIndex, FormulaExcelIndex).Interior.Color
                                OutputSheetName = sheetName
                            End If
                            ' Each entry carries the formula cell's group and the referenced
                            ' cell's group separately. Its type is FormulaType, which comes from
                            ' GetFormulaType or the fallback code 4.
                            If FormulaGroupID = 0 Then
                                objTempDesignData.AddFormulaData(obj.Formula, Replace(obj.address, "$", ""), FormulaRow, FormulaCol, sheetName, FormulaType, objDRow("Data").ToString, iRowIndex, FormulaExcelIndex, strData, _
                                outputGroupId, OutputSheetName, FormulaGroupID, strComment, _
                                strOutputData, Globals.ThisAddIn.Application.Worksheets(sheetName).cells(FormulaRow, FormulaCol).Interior.Color.ToString(), objOutputInterior.ToString())
                            Else
                                objTempDesignData.AddFormulaData(obj.Formula, Replace(obj.address, "$", ""), FormulaRow, FormulaCol, sheetName, FormulaType, objDRow("Data").ToString, iRowIndex, FormulaExcelIndex, strData, _
                                outputGroupId, OutputSheetName, FormulaGroupID, strComment, _
                                strOutputData, Globals.ThisAddIn.Application.Worksheets(sheetName).cells(FormulaRow, FormulaCol).Interior.Color.ToString(), objOutputInterior.ToString())
                            End If
                        End If
                    Next
                Else
                    If FormulaPattern = "DataOverridesAddress" Then
                        For Each objDRow As DataRow In Formuladata
                            ' Same shape as the grouped "Data" case, with type code 1 whatever the
                            ' group. Here the Data value is passed as the raw field object rather
                            ' than its string.
                            objTempDesignData.AddFormulaData(obj.Formula, Replace(obj.address, "$", ""), FormulaRow, FormulaCol, sheetName, 1, Replace(obj.address, "$", ""), FormulaRow, FormulaCol, objDRow("Data"), _
                            FormulaGroupID, sheetName, FormulaGroupID, strComment, _
                            strComment, Globals.ThisAddIn.Application.Worksheets(sheetName).cells(FormulaRow, FormulaCol).Interior.Color.ToString(), Globals.ThisAddIn.Application.Worksheets(sheetName).cells(FormulaRow, FormulaCol).Interior.Color.ToString())
                        Next
                    Else
                        If FormulaPattern = "Data2OverridesAddress" Then
                            For Each objDRow As DataRow In Formuladata
                                ' Like "DataOverridesAddress", but with type code 2 whatever the
                                ' group.
                                objTempDesignData.AddFormulaData(obj.Formula, Replace(obj.address, "$", ""), FormulaRow, FormulaCol, sheetName, 2, Replace(obj.address, "$", ""), FormulaRow, FormulaCol, objDRow("Data"), _
                                FormulaGroupID, sheetName, FormulaGroupID, strComment, _
                                strComment, Globals.ThisAddIn.Application.Worksheets(sheetName).cells(FormulaRow, FormulaCol).Interior.Color.ToString(), Globals.ThisAddIn.Application.Worksheets(sheetName).cells(FormulaRow, FormulaCol).Interior.Color.ToString())
                            Next
                        Else
                            ' Resolves references the same way as the "Address" branch, but always
                            ' records type code 4, whatever group the formula cell itself has.
                            If FormulaPattern = "AddressOverridesData" Then
                                For Each objDRow As DataRow In Formuladata
                                    strFormula = objDRow("Data").ToString.Split("!"c)
                                    If strFormula.Length > 1 Then
                                        outputGroupId = GetRepeatableGroupId(strFormula(1).Replace("$", "").Trim, dsRepeatableData, strFormula(0))
                                    Else
                                        outputGroupId = GetRepeatableGroupId(objDRow("Data").Replace("$", "").Trim, dsRepeatableData, sheetName)
                                    End If
                                    ' As in the "Address" branch, a reference outside any
                                    ' repeatable group adds no entry.
                                    If outputGroupId <> 0 Then
                                        If strFormula.Length > 1 Then
                                            iRowIndex = Globals.ThisAddIn.Application.Worksheets(strFormula(0)).Range(strFormula(1)).Row
                                            FormulaExcelIndex = Globals.ThisAddIn.Application.Worksheets(strFormula(0)).Range(strFormula(1)).Column
                                            strData = Globals.ThisAddIn.Application.Worksheets(strFormula(0)).Range(strFormula(1)).Value
                                            strOutputData = Comment(strFormula(0), iRowIndex, FormulaExcelIndex)
                                            objOutputInterior = Globals.ThisAddIn.Application.Worksheets(strFormula(0)).Cells(iRowIndex, FormulaExcelIndex).Interior.Color
                                            OutputSheetName = strFormula(0)
                                        Else
                                            iRowIndex = Globals.ThisAddIn.Application.Worksheets(sheetName).Range(objDRow("Data").ToString()).Row
                                            FormulaExcelIndex = Globals.ThisAddIn.Application.Worksheets(sheetName).Range(objDRow("Data").ToString()).Column
                                            strData = Globals.ThisAddIn.Application.Worksheets(sheetName).Range(objDRow("Data").ToString()).Value
                                            strOutputData = Comment(sheetName, iRowIndex, FormulaExcelIndex)
                                            objOutputInterior = Globals.ThisAddIn.Application.Worksheets(sheetName).Cells(iRowIndex, FormulaExcelIndex).Interior.Color
                                            OutputSheetName = sheetName
                                        End If
                                        objTempDesignData.AddFormulaData(obj.Formula, Replace(obj.address, "$", ""), FormulaRow, FormulaCol, sheetName, 4, objDRow("Data").ToString, iRowIndex, FormulaExcelIndex, strData, _
                                       outputGroupId, OutputSheetName, FormulaGroupID, strComment, _
                                       strOutputData, Globals.ThisAddIn.Application.Worksheets(sheetName).cells(FormulaRow, FormulaCol).Interior.Color.ToString(), objOutputInterior.ToString())
                                    End If
                                Next
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' The exception is logged with its message and stack trace and then rethrown, so the
            ' caller still sees the failure. Entries already added for earlier rows stay in
            ' objTempDesignData, and no later rows are recorded for this cell.
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        Finally
            ' Each local is reset to its default on both normal and failed exit.
            FormulaGroupID = Nothing : FormulaRow = Nothing : FormulaCol = Nothing : strFormula = Nothing : iRowIndex = Nothing : FormulaExcelIndex = Nothing
            strData = Nothing : objOutputInterior = Nothing : strOutputData = Nothing : OutputSheetName = Nothing : outputGroupId = Nothing : FormulaType = Nothing
        End Try
    End Sub

End Class
