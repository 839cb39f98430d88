' Saves a workbook's template design: each repeatable group in the shared
' TemplateDesignerData.arrrepeatablegroup list gets a fax form id from the cells it covers, is
' written to a hidden RepeatableGroupSheet, and is saved through objSaveTemplateData, whose
' returned dataset is kept in dsRepeatableData. SaveCellData then walks every used cell of the
' other sheets and sorts them into label cells (text starting "LB"), formula cells and commented
' cells. Those rows are gathered in objTempDesignData and saved per sheet under intTemplateid.
' SaveCellData only finds group ids once SaveGetRepatableGroupData has filled dsRepeatableData;
' while that is Nothing, every cell is stored with group id 0.
Option Strict Off
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Text.RegularExpressions
Imports System
Imports System.Windows.Forms
Imports Excel = Microsoft.Office.Interop.Excel
Imports ExcelFormulaParser
Imports System.Data
Imports AlriDorNew
Imports AlriDorNew.GalleVikTemplate

Imports System.Data.SqlClient
Imports O2S.Components.PDF4NET
Imports O2S.Components.PDF4NET.PDFFile
Imports O2S.Components.PDF4NET.Graphics
Imports O2S.Components.PDF4NET.Graphics.Fonts
Imports O2S.Components.PDF4NET.PDFNodes
Imports O2S.Components.PDF4NET.PDFOptionalNodes
Imports O2S.Components.PDF4NET.IO
Imports O2S.Components.PDF4NET.IO.Parsing
Imports System.Drawing.Text
Imports System.Xml.XPath
Imports O2S.Components.PDF4NET.Interactive
Imports O2S.Components.PDF4NET.PDFDataStructures
Imports Pdf2ImgNET
Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.Drawing.Bitmap
Imports Add_Ins_Helper
Imports Telerik.WinControls.UI
Imports Microsoft.Office.Tools.Ribbon

Partial Public Class GalleVik
    Inherits RibbonBase

#Region "SaveExcelDataToDatabase"

    ''' <summary>
    ''' Collects designer rows for the sheet being scanned and turns the group list into the dataset
    ''' sent to the database; SaveCellData clears its dataset after each sheet is saved.
    ''' </summary>
    Dim objTempDesignData As Add_Ins_Helper.TemplateDesignerData

    ''' <summary>
    ''' Gives each repeatable group a FaxFormID by scanning every cell of its rectangle, from
    ''' startRow/startColumn to EndRow/EndColumn, on its own sheet for a known fax code. Cells are
    ''' visited row by row, so when several cells match, the last one wins. A failing cell is
    ''' skipped by the inner Catch, and the scan goes on.
    ''' </summary>
    Private Sub AddFaxFormID()
        Dim i, c As Integer
        Dim xlRange As Excel.Range
        Try
            If Add_Ins_Helper.TemplateDesignerData.arrrepeatablegroup.Count > 0 Then
                For Each item In Add_Ins_Helper.TemplateDesignerData.arrrepeatablegroup
                    For i = item.startRow To item.EndRow
                        For c = item.startColumn To item.EndColumn
                            Try
                                xlRange = Globals.ThisAddIn.Application.Worksheets(item.SheetName).Cells(i, c)
                                Try
                                Catch ex As Exception

                                End Try
                                If xlRange.Value() IsNot Nothing Then
                                    ' Spaces are removed before lookup, so a cell holding " AB 12
                                    ' " matches the key "AB12".
                                    If Add_Ins_Helper.TemplateDesignerData.dctFaxcodeid.ContainsKey(xlRange.Value().ToString.Trim.Replace(" ", "")) Then
                                        item.FaxFormID = Add_Ins_Helper.TemplateDesignerData.dctFaxcodeid.Item(xlRange.Value().ToString.Trim.Replace(" ", ""))
                                    End If
                                End If
                            Catch ex As Exception

                            End Try
                        Next
                    Next
                Next

            End If
            ' A second pass sets 0 for groups with no match, so every group leaves this method
            ' with a value.
            If Add_Ins_Helper.TemplateDesignerData.arrrepeatablegroup.Count > 0 Then
                For Each item In Add_Ins_Helper.TemplateDesignerData.arrrepeatablegroup
                    If item.FaxFormID Is Nothing Or item.FaxFormID = "" Then
                        item.FaxFormID = 0
                    End If
                Next
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
        Finally
            i = 0
            c = 0
            xlRange = Nothing

        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the hidden RepeatableGroupSheet from the current group list: a new sheet is added
    ''' when none exists, otherwise the old used range is cleared first so that stale rows from
    ''' removed groups do not remain. Both branches then write the header, hide the sheet and write
    ''' one row per group.
    ''' </summary>
    Public Sub RepetableGroupSheetCreate()
        Dim xlRange As Excel.Range, sheetName As String
        Try
            sheetName = "RepeatableGroupSheet"
            If SheetExists() = False Then
                ' Worksheets.Add works on the active workbook and returns the new sheet, which is
                ' renamed so the lookups by name below can find it.
                Globals.ThisAddIn.Application.Worksheets.Add().Name = sheetName
                CreateRepeatableTemplate(Globals.ThisAddIn.Application.Worksheets(sheetName))
                Globals.ThisAddIn.Application.Worksheets(sheetName).visible = Excel.XlSheetVisibility.xlSheetHidden
                WriteToExcelFile(Globals.ThisAddIn.Application.Worksheets(sheetName))
            Else
                xlRange = Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets("RepeatableGroupSheet").UsedRange
                xlRange.Clear()
                CreateRepeatableTemplate(Globals.ThisAddIn.Application.Worksheets(sheetName))
                Globals.ThisAddIn.Application.Worksheets(sheetName).visible = Excel.XlSheetVisibility.xlSheetHidden
                WriteToExcelFile(Globals.ThisAddIn.Application.Worksheets(sheetName))
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        Finally
            xlRange = Nothing
            sheetName = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Writes the seven column titles in row 1 in the same order that WriteToExcelFile fills the
    ''' data rows. Bold navy formatting is applied to columns A through F.
    ''' </summary>
    Public Sub CreateRepeatableTemplate(ByVal xlWorkSheet As Excel.Worksheet)
        Try
            xlWorkSheet.Cells(1, 1) = "Repeatable Group Name"
            xlWorkSheet.Cells(1, 2) = "Comments"
            xlWorkSheet.Cells(1, 3) = "Range"
            xlWorkSheet.Cells(1, 4) = "Offset"
            xlWorkSheet.Cells(1, 5) = "Orientation"
            xlWorkSheet.Cells(1, 6) = "SheetName"
            xlWorkSheet.Cells(1, 7) = "FaxFormID"
            xlWorkSheet.Range("$A1").Font.Color = Drawing.Color.Navy
            xlWorkSheet.Range("$B1").Font.Color = Drawing.Color.Navy
            xlWorkSheet.Range("$C1").Font.Color = Drawing.Color.Navy
            xlWorkSheet.Range("$D1").Font.Color = Drawing.Color.Navy
            xlWorkSheet.Range("$E1").Font.Color = Drawing.Color.Navy
            xlWorkSheet.Range("$F1").Font.Color = Drawing.Color.Navy
            xlWorkSheet.Range("$A1").Font.Bold = True
            xlWorkSheet.Range("$B1").Font.Bold = True
            xlWorkSheet.Range("$C1").Font.Bold = True
            xlWorkSheet.Range("$D1").Font.Bold = True
            xlWorkSheet.Range("$E1").Font.Bold = True
            xlWorkSheet.Range("$F1").Font.Bold = True
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Writes one row per repeatable group, starting at row 2 under the header, with name,
    ''' comments, range, offset, orientation, sheet name and FaxFormID in columns 1 to 7. With three
    ''' groups, rows 2, 3 and 4 are filled.
    ''' </summary>
    Public Sub WriteToExcelFile(ByVal xlWorkSheet As Excel.Worksheet)
        Dim i As Integer = 2
        Try
            For Each metroRow As Add_Ins_Helper.RepeatableGroup In Add_Ins_Helper.TemplateDesignerData.arrrepeatablegroup
                xlWorkSheet.Cells(i, 1) = metroRow.Name
                xlWorkSheet.Cells(i, 2) = metroRow.Comments
                xlWorkSheet.Cells(i, 3) = metroRow.Range
                xlWorkSheet.Cells(i, 4) = metroRow.Offset
                xlWorkSheet.Cells(i, 5) = metroRow.OrientationName
                xlWorkSheet.Cells(i, 6) = metroRow.SheetName
                xlWorkSheet.Cells(i, 7) = metroRow.FaxFormID
                i += 1
            Next
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        Finally
            i = 0
        End Try

    End Sub
    ''' <summary>
    ''' Sends the current groups, converted to a dataset, to the database for intTemplateid and
    ''' keeps the returned dataset in dsRepeatableData. With no groups, dsRepeatableData becomes
    ''' Nothing, which makes SaveCellData store group id 0 for every cell.
    ''' </summary>
    Private Sub SaveGetRepatableGroupData()
        Try
            If Add_Ins_Helper.TemplateDesignerData.arrrepeatablegroup.Count > 0 Then
                dsRepeatableGroupData = objTempDesignData.GetDataSetNative(Add_Ins_Helper.TemplateDesignerData.arrrepeatablegroup)
                dsRepeatableData = objSaveTemplateData.SaveGetRepatableGroupData(dsRepeatableGroupData, intTemplateid)
            Else
                dsRepeatableData = Nothing
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Scans every worksheet except RepeatableGroupSheet and records design data for each used
    ''' cell, then saves and clears the gathered rows once per sheet. Exceptions are logged and
    ''' rethrown so the caller learns that the save failed.
    ''' </summary>
    Private Sub SaveCellData()
        Dim RepeatableGroup As New Add_Ins_Helper.ValidateReptableGroup
        Dim intj, newint, r, c As Integer
        Dim objCell, sh As Object
        Dim strCell, strComment As String
        Dim xlRange As Excel.Range
        Try
            ' Adds the Data and DataType columns for this run; the Finally block removes them
            ' again so that the next call can add them without a duplicate-column error.
            CreateDesignerDataTable()
            For Each sh In Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets
                Dim worksheets = sh
                xlRange = worksheets.UsedRange
                worksheets = Nothing
                If sh.name <> "RepeatableGroupSheet" Then
                    ' r and c count from the corner of UsedRange, which need not be A1, so the
                    ' real sheet row and column are read back from the cell's address below.
                    For r = 1 To xlRange.Rows.Count
                        For c = 1 To xlRange.Columns.Count
                            objCell = xlRange.Cells(r, c)
                            ' Excel gives an empty string, not Nothing, as the Formula of a blank
                            ' cell, so blank cells also reach the branches below; they are
                            ' recorded only when they carry a comment.
                            If objCell.Formula IsNot Nothing Then
                                strCell = objCell.value
                                newint = Globals.ThisAddIn.Application.range(objCell.address).Row()
                                intj = Globals.ThisAddIn.Application.range(objCell.address).Column()
                                strComment = Comment(sh.name, newint, intj)

                                If IsFromulaExists(objCell) = False Then
                                    ' Constant text starting with "LB" is stored as a design
                                    ' entry; its group id is looked up only when dsRepeatableData
                                    ' holds saved groups.
                                    If objCell.Formula.ToString.Trim.StartsWith("LB") Then
                                        'This If Code To Insert Repeatable Group Name
                                        If dsRepeatableData IsNot Nothing Then
                                            AddDesignData(objCell, sh.name, strComment, 1)
                                        Else
                                            AddDesignData(objCell, sh.name, strComment, 0)
                                        End If
                                    Else
                                        ' Other constant cells are kept only when they carry a
                                        ' comment; the group id is matched on the address without
                                        ' "$", so "$D$7" is looked up as "D7".
                                        If strComment <> String.Empty Then
                                            If dsRepeatableData IsNot Nothing Then
                                                objTempDesignData.AddCommentData(objCell.address(), newint, intj, sh.name, strComment, RepeatableGroup.ReturnRepeatableGroupid(Replace(objCell.address(), "$", ""), dsRepeatableData, sh.name))
                                            Else
                                                objTempDesignData.AddCommentData(objCell.address(), newint, intj, sh.name, strComment, 0)
                                            End If

                                        End If
                                    End If
                                Else
                                    ' FormulaParsing works on dtDesignerData, and AddDataFormula
                                    ' runs only when it has left rows there.
                                    FormulaParsing(objCell)
                                    If dtDesignerData.Rows.Count <> 0 Then
                                        AddDataFormula(objCell, sh.name, strComment)
                                    End If
                                End If
                            End If
                        Next
                    Next
                    ' Rows gathered on DragFaxCodeSheet are not saved or cleared at this point, so
                    ' they stay in the dataset and go out with the next sheet's save.
                    If sh.name <> "RepeatableGroupSheet" AndAlso sh.name <> "DragFaxCodeSheet" Then
                        SaveTemplateDesignerData(intTemplateid, objTempDesignData.GetTemplateDesignerDataset())
                        ' Both stores are cleared after each save so that the next sheet's save
                        ' holds only its own rows.
                        objTempDesignData.dsTemplateDesignerData.Clear()
                        dtDesignerData.Clear()
                    End If
                End If
            Next sh

        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        Finally
            intj = 0
            newint = 0
            r = 0
            c = 0
            objCell = Nothing
            xlRange = Nothing
            strCell = Nothing
            strComment = Nothing
            RepeatableGroup = Nothing
            dtDesignerData.Columns.Clear()
        End Try

    End Sub

    ''' <summary>
    ''' Defines the two columns of dtDesignerData: Data as String and DataType as Integer. A second
    ''' call without the column clear in SaveCellData's Finally block would throw on the duplicate
    ''' names.
    ''' </summary>
    Private Sub CreateDesignerDataTable()
        Dim DataColumn As New DataColumn("Data")
        DataColumn.DataType = GetType(String)
        Dim reptatableDataColumn As New DataColumn("DataType")
        reptatableDataColumn.DataType = GetType(Integer)
        Try
            dtDesignerData.Columns.Add(DataColumn)
            dtDesignerData.Columns.Add(reptatableDataColumn)
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        Finally
            DataColumn = Nothing
            reptatableDataColumn = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Working table with the Data and DataType columns; SaveCellData tests its row count after
    ''' each formula is parsed and clears it after each sheet.
    ''' </summary>
    Dim dtDesignerData As DataTable
    ''' <summary>
    ''' Treats a cell as a formula only when its formula text starts with "="; constants such as
    ''' "LB..." and blank cells return False.
    ''' </summary>
    Private Function IsFromulaExists(ByVal obj As Object) As Boolean
        Try
            If obj.Formula.ToString().StartsWith("=") Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Adds one designer row for a label cell, holding its address without "$", its row and column,
    ''' its value (passed twice), its group id or 0, the sheet, the comment and the interior color
    ''' as text. For "$C$5", that is "C5", row 5, column 3. Callers pass 1 or 0, which become True
    ''' or False because Option Strict is off.
    ''' </summary>
    Private Sub AddDesignData(ByVal obj As Object, ByVal sheetName As String, ByVal strComment As String, ByVal IsRepeatableGroupExists As Boolean)
        Dim newint, intj As Integer
        Try
            ' Row and column come from the address text, so the result does not depend on which
            ' sheet is active.
            newint = Globals.ThisAddIn.Application.Range(obj.address).Row()
            intj = Globals.ThisAddIn.Application.Range(obj.address).Column()
            Dim ValidateRepeatable As New ValidateReptableGroup
            If IsRepeatableGroupExists Then
                objTempDesignData.AddTemplateDesignerData(Replace(obj.address, "$", ""), newint, intj, obj.value, obj.value, ValidateRepeatable.ReturnRepeatableGroupid(Replace(obj.address, "$", ""), dsRepeatableData, sheetName), sheetName, strComment, Globals.ThisAddIn.Application.Worksheets(sheetName).cells(newint, intj).Interior.Color.ToString())
            Else
                objTempDesignData.AddTemplateDesignerData(Replace(obj.address, "$", ""), newint, intj, obj.value, obj.value, 0, sheetName, strComment, Globals.ThisAddIn.Application.Worksheets(sheetName).cells(newint, intj).Interior.Color.ToString())
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        Finally
            newint = 0
            intj = 0
        End Try

    End Sub
#End Region


End Class
