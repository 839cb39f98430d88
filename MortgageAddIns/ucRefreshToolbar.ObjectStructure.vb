' Turns template design data and fax data into in-memory structures for filling an Excel workbook,
' and fills formula tables from template formula data. PopulateObjectStructure walks each design
' cell, pulls a code from its cell text with GetFaxCodeFromLBFormula, and builds one field per
' matching fax-data row, or a single design-only field when nothing matches. It collects
' repeatable group and formula objects by ID through GetRepeatableObject and GetFormulaObject. The
' shared dsTemplateDesignData tables and their DefaultView filters are shared state: each lookup
' overwrites the filter, and formula-cell rows are deleted once used. Each method catches its own
' errors, logs them, shows a message box and returns Nothing.
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.ComboBox
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports Microsoft.Office.Tools.Excel
Imports JaldaTro
Imports JaldaTro.DataObjects
Imports JaldaTro.DBData

Imports AlriDorNew
Imports AlriDorNew.DBData

Partial Public Class ucRefreshToolbar
    Inherits System.Windows.Forms.UserControl

    'Field or property to hold the data set
    'Formula Datatable
    'Common Function object

    Public Sub AddAppendedFormula(ByVal FormulaID As Integer, ByVal Formula As String, ByVal FormulaAddress As String, ByVal SheetName As String, ByVal RepeatableGroupId As Integer, ByVal CellAddress As String, ByVal cellSheet As String)
        ' Values are stored by column position, so dtAppendedFormula's columns must be in this
        ' order: formula ID, formula, formula address, sheet, group ID, cell address, cell sheet.
        Try
            Dim objRow As DataRow = dtAppendedFormula.NewRow
            objRow(0) = FormulaID
            objRow(1) = Formula
            objRow(2) = FormulaAddress
            objRow(3) = SheetName
            objRow(4) = RepeatableGroupId
            objRow(5) = CellAddress
            objRow(6) = cellSheet
            dtAppendedFormula.Rows.Add(objRow)
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Only formulas of type 1 are handled here. Each one gets a row in dtFormulaData for every
    ''' cell row in Tables(3) with its FormulaID, and that row carries the cell's repeatable group
    ''' ID.
    ''' </summary>
    Public Sub DataFormulaRepetableGroup(ByVal dsTemplateFormulaData As DataSet)
        Try
            ' The type is compared as quoted text, so this filter reads FormulaType= '1'.
            Dim str As String = "FormulaType= '" & 1 & "'"
            Dim drFormula As DataRow() = dsTemplateFormulaData.Tables(2).Select(str)

            For Each dr As DataRow In drFormula

                Dim strSub As String = "FormulaID= '" & dr.Item("FormulaID").ToString & "'"

                Dim drFormula1 As DataRow() = dsTemplateFormulaData.Tables(3).Select(strSub)

                For Each drSub As DataRow In drFormula1

                    ' The group ID is read from the cell row of Tables(3), not from the formula
                    ' row, so one formula can yield rows for several groups.
                    Dim RepetableID As Integer = Convert.ToInt64(drSub.Item("RepeatableGroupId"))
                    Dim val As String = drSub.Item("CellData").ToString()
                    AddDataFormulaRepetableGroup(dr.Item("FormulaID").ToString, dr.Item("Formula").ToString, dr.Item("CellAddress").ToString, dr.Item("SheetName").ToString, RepetableID, val)
                Next

            Next
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Fills dtFormulaData by position with six values. Unlike AddDataFormula, it also stores the
    ''' repeatable group ID.
    ''' </summary>
    Public Sub AddDataFormulaRepetableGroup(ByVal FormulaID As Integer, ByVal Formula As String, ByVal FormulaAddress As String, ByVal SheetName As String, ByVal RepeatableGroupId As Integer, ByVal CellData As String)
        Try
            Dim objRow As DataRow = dtFormulaData.NewRow
            objRow(0) = FormulaID
            objRow(1) = Formula
            objRow(2) = FormulaAddress
            objRow(3) = SheetName
            objRow(4) = RepeatableGroupId
            objRow(5) = CellData

            dtFormulaData.Rows.Add(objRow)
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Does the same for formulas of type 2, but writes to dtFormulaData1 without a group ID. A
    ''' formula with three cell rows in Tables(3) gives three rows, all with the same formula text
    ''' and address.
    ''' </summary>
    Public Sub DataFormula(ByVal dsTemplateFormulaData As DataSet)
        Try
            Dim str As String = "FormulaType= '" & 2 & "'"
            Dim drFormula As DataRow() = dsTemplateFormulaData.Tables(2).Select(str)

            For Each dr As DataRow In drFormula
                Dim strSub As String = "FormulaID= '" & dr.Item("FormulaID").ToString & "'"

                Dim drFormula1 As DataRow() = dsTemplateFormulaData.Tables(3).Select(strSub)

                For Each drSub As DataRow In drFormula1

                    Dim val As String = drSub.Item("CellData").ToString()
                    AddDataFormula(dr.Item("FormulaID").ToString, dr.Item("Formula").ToString, dr.Item("CellAddress").ToString, dr.Item("SheetName").ToString, val)
                Next
            Next

        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Positional fill of dtFormulaData1 with five columns, in the order ID, formula, address,
    ''' sheet, cell data.
    ''' </summary>
    Public Sub AddDataFormula(ByVal FormulaID As Integer, ByVal Formula As String, ByVal FormulaAddress As String, ByVal SheetName As String, ByVal CellData As String)

        Try
            Dim objRow As DataRow = dtFormulaData1.NewRow
            objRow(0) = FormulaID
            objRow(1) = Formula
            objRow(2) = FormulaAddress
            objRow(3) = SheetName
            objRow(4) = CellData
            dtFormulaData1.Rows.Add(objRow)
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing if any step throws, because the Catch block has no Return, so callers must
    ''' be ready for a missing result.
    ''' </summary>
    Private Function PopulateObjectStructure(ByVal dsFaxData As DataSet) As Add_Ins_Helper.LBExcelPopulationData
        Try
            Dim objExcelPopulationData As Add_Ins_Helper.LBExcelPopulationData = New Add_Ins_Helper.LBExcelPopulationData
            'go through the template desing - cell address table
            'get the fax code from cell data
            'for each value in cell data if value is fax-fieldcode , 
            'get the value from fax data and assign to the cell in the excel.

            Dim dtTemplateCellInfo As DataTable = dsTemplateDesignData.Tables(0)
            ' Tables(3) maps cell addresses to formula IDs. Filtering its DefaultView changes the
            ' view that every other user of that table sees.
            Dim dvFormulaandCell As DataView = dsTemplateDesignData.Tables(3).DefaultView
            Dim dvData As DataView = dsFaxData.Tables(0).DefaultView

            Dim intFormulaID As Integer
            For Each dr As DataRow In dtTemplateCellInfo.Rows
                'Get the fax code here
                Dim strFaxCode As String = GetFaxCodeFromLBFormula(dr("CellData"))


                ' The design cell decides what happens next. With no fax row for this code, one
                ' design-only field is built. Otherwise one field is built per fax row, so a code
                ' with two fax rows gives two fields for the same cell.
                dvData.RowFilter = "FaxDWPCodeYear='" & strFaxCode & "'"
                'This Key is fax code not present in the Fax Data Set.

                If dvData.Count = 0 Then
                    'Create a lb field and assign properties.
                    Dim objField As Add_Ins_Helper.LBField = GetLBFieldObject(dr, strFaxCode)

                    'If fax form field used for repeatable group, create a repeatable object.
                    If objField.RepeatableGroupID > 0 Then
                        ' A group ID already in RepeatbleList is not looked up again.
                        Dim objRepeatable As Add_Ins_Helper.LBRepeatable
                        ' A group object is created once per group ID, and later fields of the
                        ' same group reuse it. A group ID with no design row is not stored, so its
                        ' fields are skipped.
                        If objExcelPopulationData.RepeatbleList.ContainsKey(objField.RepeatableGroupID) = False Then
                            objRepeatable = GetRepeatableObject(objField.RepeatableGroupID)
                            If objRepeatable IsNot Nothing Then objExcelPopulationData.RepeatbleList.Add(objField.RepeatableGroupID, objRepeatable)
                        End If
                    End If

                    ' Formula IDs linked to this cell's address are added to the field, and each
                    ' distinct formula object is built only once in FormulaList.
                    dvFormulaandCell.RowFilter = "CellAddress='" & objField.CellAddress & "'"
                    If dvFormulaandCell.Count > 0 Then
                        For j As Integer = 0 To dvFormulaandCell.Count - 1
                            intFormulaID = CInt(dvFormulaandCell(j).Item("FormulaID"))
                            objField.FormulaID.Add(intFormulaID)
                            If objExcelPopulationData.FormulaList.ContainsKey(intFormulaID) = False Then
                                Dim formula As Add_Ins_Helper.LBFormula = GetFormulaObject(intFormulaID)
                                objExcelPopulationData.FormulaList.Add(intFormulaID, formula)
                            End If
                        Next
                        ' Deleting through the view removes the rows from the underlying table, so
                        ' a later design cell with the same address gets no formulas linked again.
                        ' The loop runs backward because each deletion shifts the positions of the
                        ' rows that remain in the view.
                        For k As Integer = dvFormulaandCell.Count - 1 To 0 Step -1
                            dvFormulaandCell.Delete(k)
                        Next

                    End If

                    ' The design-only field keeps fax-data properties such as
                    ' ApplicationFaxFormSetID at whatever LBField gives them by default. The group
                    ' cleanup below depends on this.
                    objExcelPopulationData.Add(objField)
                Else
                    For intAppRow As Integer = 0 To dvData.Count - 1

                        'Create a lbfield and assign properties.
                        Dim objField As Add_Ins_Helper.LBField = GetLBFieldObject(dr, strFaxCode)
                        ' Each Convert.ToInt32 call throws on a non-numeric value, which ends the
                        ' whole population through the Catch block.
                        objField.ApplicationFieldID = Convert.ToInt32(dvData(intAppRow)("ApplicationFaxFormFieldID"))
                        objField.ApplicationFaxFormID = Convert.ToInt32(dvData(intAppRow)("ApplicationFaxFormID"))
                        objField.ApplicationFaxFormSetID = Convert.ToInt32(dvData(intAppRow)("ApplicationFaxFormSetID"))
                        objField.FaxFormFieldID = Convert.ToInt32(dvData(intAppRow)("FaxFormFieldID"))
                        objField.FFValue = Convert.ToString(dvData(intAppRow)("FFValue"))
                        objField.DataType = Convert.ToString(dvData(intAppRow)("DataType"))
                        objField.AutoVerified = Convert.ToString(dvData(intAppRow)("AutoVerified"))
                        objField.FilePageNo = Convert.ToInt32(dvData(intAppRow)("FilePageNo"))
                        objField.ApplicationFileID = Convert.ToInt32(dvData(intAppRow)("ApplicationFileID"))
                        objField.FaxFormName = Convert.ToString(dvData(intAppRow)("FaxFormName"))
                        objField.FaxFieldName = Convert.ToString(dvData(intAppRow)("FaxFieldName"))

                        'If fax form field used for repeatable group, create a repeatable object.
                        If objField.RepeatableGroupID > 0 Then
                            Dim objRepeatable As Add_Ins_Helper.LBRepeatable
                            If objExcelPopulationData.RepeatbleList.ContainsKey(objField.RepeatableGroupID) = False Then
                                objRepeatable = GetRepeatableObject(objField.RepeatableGroupID)
                                If objRepeatable IsNot Nothing Then objExcelPopulationData.RepeatbleList.Add(objField.RepeatableGroupID, objRepeatable)
                            End If

                        End If

                        objExcelPopulationData.Add(objField)
                    Next

                End If

            Next

            'for each group 
            'if more than one row of fax data , then 

            For Each objGroup As Add_Ins_Helper.LBRepeatable In objExcelPopulationData.RepeatbleList.Values

                ' Groups with several entity sets drop every set whose first field has
                ' ApplicationFaxFormSetID 0 and renumber the rest from 1. For example, keys 1, 2
                ' and 3 with set 2 zero become keys 1 and 2, holding the old sets 1 and 3.
                If objGroup.EntitySets.Count > 1 Then
                    Dim EntityCount As Integer = 0
                    Dim bolNullEntity As Boolean = False
                    Dim dicNewEntityList As New Dictionary(Of Integer, ArrayList)
                    For Each Entity As Integer In objGroup.EntitySets.Keys
                        ' Only the first field of each set is checked, so every field in a set is
                        ' assumed to share its form set.
                        If TryCast(objGroup.EntitySets(Entity)(0), Add_Ins_Helper.LBField).ApplicationFaxFormSetID = 0 Then
                            bolNullEntity = True
                        Else
                            EntityCount = EntityCount + 1
                            dicNewEntityList.Add(EntityCount, objGroup.EntitySets(Entity))
                        End If
                    Next

                    ' The dictionary is replaced only when a zero set was found. Otherwise the
                    ' original keys stay as they are.
                    If bolNullEntity Then
                        objGroup.EntitySets = Nothing
                        objGroup.EntitySets = dicNewEntityList

                    End If


                End If


            Next
            'create lbfield and add to the repeatable's entityset
            'create lbrepeat object and add to excelpopulationdata object.


            Return objExcelPopulationData
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try

    End Function


    ''' <summary>
    ''' Copies the design row's cell position, sheet, group and form set into a new field. The named
    ''' range is "LB_FC_" plus the code, so code ABC gives LB_FC_ABC.
    ''' </summary>
    Private Function GetLBFieldObject(ByVal dr As DataRow, ByVal strFaxDWPCode As String) As Add_Ins_Helper.LBField
        Try
            Dim objField As Add_Ins_Helper.LBField = New Add_Ins_Helper.LBField
            With objField
                .DesignID = dr("TemplateDesignID")
                .CellAddress = dr("CellAddress")
                .OriginalCellAddress = dr("CellAddress")
                .CellRow = dr("CellRow")
                .CellColumn = dr("CellColumn")
                .CellData = dr("CellData")
                .SheetName = dr("SheetName")
                .RepeatableGroupID = dr("RepeatableGroupid")
                .FaxFormSetID = dr("FaxFormSetID")
                .FaxDWPCode = strFaxDWPCode
                .LBNamedRange = "LB_FC_" & strFaxDWPCode
                ' A formula ID of 0 or below means the cell has no formula of its own. Formulas
                ' linked through Tables(3) are added later by the caller.
                If dr("FormulaID") > 0 Then
                    .FormulaID.Add(dr("FormulaID"))
                End If
            End With

            Return objField

        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try

    End Function

    ''' <summary>
    ''' Builds the group's range description from the first row of Tables(1) that has this group ID.
    ''' Returns Nothing when no row matches, which makes the caller leave the group out of
    ''' RepeatbleList.
    ''' </summary>
    Private Function GetRepeatableObject(ByVal intRepeatableGroupID As Integer) As Add_Ins_Helper.LBRepeatable
        Dim objRepeatable As Add_Ins_Helper.LBRepeatable
        Try
            objRepeatable = Nothing
            Dim dvRepeat As DataView = dsTemplateDesignData.Tables(1).DefaultView
            ' The filter stays on Tables(1)'s DefaultView after the method returns.
            dvRepeat.RowFilter = "RepeatableGroupID=" & intRepeatableGroupID & ""
            If dvRepeat.Count > 0 Then
                objRepeatable = New Add_Ins_Helper.LBRepeatable
                With objRepeatable
                    .RepeatableGroupID = dvRepeat(0)("RepeatableGroupID")
                    .FromRow = dvRepeat(0)("startRow")
                    .FromColumn = dvRepeat(0)("StartColumn")
                    .ToRow = dvRepeat(0)("EndRow")
                    .ToColumn = dvRepeat(0)("EndColumn")
                    .RepeatableRangeName = dvRepeat(0)("RepeatableRangeName")
                    .DataRange = dvRepeat(0)("DataRange")
                    .Orientation = dvRepeat(0)("Orientation")
                    .Offset = dvRepeat(0)("Offset")
                    .SheetName = dvRepeat(0)("SheetName")
                    .FaxFormSetID = dvRepeat(0)("FaxFormSetID")
                End With
                Return objRepeatable
            Else
                Return Nothing
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try

    End Function

    ''' <summary>
    ''' Reads the first Tables(2) row with this formula ID. When none matches it returns Nothing,
    ''' and the caller still stores that Nothing in FormulaList under the ID.
    ''' </summary>
    Private Function GetFormulaObject(ByVal intFormulaID As Integer) As Add_Ins_Helper.LBFormula
        Dim objFormula As Add_Ins_Helper.LBFormula
        Try
            objFormula = Nothing
            Dim dvRepeat As DataView = dsTemplateDesignData.Tables(2).DefaultView
            dvRepeat.RowFilter = "FormulaID=" & intFormulaID & ""
            If dvRepeat.Count > 0 Then
                objFormula = New Add_Ins_Helper.LBFormula
                With objFormula
                    .FormulaID = dvRepeat(0)("FormulaID")
                    .Formula = dvRepeat(0)("Formula")
                    .CellAddress = dvRepeat(0)("CellAddress")
                    .CellRow = dvRepeat(0)("CellRow")
                    .CellColumn = dvRepeat(0)("CellColumn")
                    .SheetName = dvRepeat(0)("SheetName")
                End With
                Return objFormula
            Else
                Return Nothing
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try

    End Function

    ''' <summary>
    ''' Returns the value of the first token that the formula parser classes as a text operand.
    ''' Returns an empty string when no such token exists, and Nothing if parsing throws.
    ''' </summary>
    Private Function GetFaxCodeFromLBFormula(ByVal strFormula As String) As String
        Try
            Dim strFaxCode As String = String.Empty

            'sample formula
            'in excel the formula will start =lb_custom(FC_LOAN_PURPOSE_1)

            'only from formula in CDESIGN/GalleVik names dialog the formula will be (FC_LOAN_PURPOSE_1)

            'to generalize -ensure that the formula has = at start.

            If Not strFormula.StartsWith("=") Then
                ' Prefixing "=" makes design text stored without it parse as a formula, the same
                ' way a worksheet formula does.
                strFormula = "=" + strFormula
            End If

            Dim fla As New ExcelFormulaParser.ExcelFormula(strFormula)

            ' Copying the parsed tokens into a list lets the loop walk them in formula order and
            ' stop at the first match.
            Dim l As New List(Of ExcelFormulaParser.ExcelFormulaToken)(fla)

            For Each item As ExcelFormulaParser.ExcelFormulaToken In l
                If item.Type = ExcelFormulaParser.ExcelFormulaTokenType.Operand And
                        item.Subtype = ExcelFormulaParser.ExcelFormulaTokenSubtype.Text Then
                    strFaxCode = item.Value
                    Exit For
                End If
            Next
            Return strFaxCode
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Function

End Class
