' Turns a cell's Excel formula into rows of the shared designer table, then uses those rows and
' the repeatable-group data to decide how the formula is recorded. FormulaParsing tokenizes the
' formula and fills dtDesignerData through AddDesignerDataRow. Cell references get type 1 and FAX.
' text literals get type 2. AddDataFormula must run afterwards, because it reads that table back.
' The GetRepeatableGroupId overloads look cells up in dsRepeatableData, and their results choose
' which row set and mode string go to AddDesignFormulaData. Every method logs an exception to the
' error log and rethrows it.
Imports System.Text.RegularExpressions
Imports Microsoft.Office.Interop
Imports Add_Ins_Helper
Imports ExcelFormulaParser

Partial Public Class GalleVik
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

#Region "Class Global variables"

    ''' <summary>
    ''' This Subroutine is used to parse the Formula
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <remarks></remarks>
    Private Sub FormulaParsing(ByVal obj As Object)
        Dim i, j As Integer
        Try
            ' The table is cleared first so rows from a previously parsed formula never reach
            ' AddDataFormula.
            dtDesignerData.Rows.Clear()
            ' obj is late bound, so it must expose a Formula property whose text the tokenizer can
            ' read.
            Dim myFormula As New ExcelFormula(obj.Formula)
            Dim sheetName As String = Nothing
            Dim celladdress() As String
            ' The tokens are copied into a list so they can be walked by index.
            Dim formula As New List(Of ExcelFormulaToken)(myFormula)
            For i = 0 To formula.Count - 1
                With formula(i)
                    If .Subtype = ExcelFormulaTokenSubtype.SheetName Then
                        ' A sheet-name token is only remembered here; it applies to the next range
                        ' token and is cleared after that range or at a stop token.
                        sheetName = .Value
                    ElseIf .Subtype = ExcelFormulaTokenSubtype.Range Then
                        ' A range is split at the colon, so only its end cells are recorded: with
                        ' sheet Sheet2 pending, A1:B3 gives rows Sheet2!A1 and Sheet2!B3, both of
                        ' type 1, while a single cell A1 gives one row.
                        celladdress = .Value.Split(":")
                        For j = 0 To celladdress.Length - 1
                            If Not sheetName Is Nothing Then
                                celladdress(j) = sheetName & "!" & celladdress(j)
                            End If
                            AddDesignerDataRow(celladdress(j), 1)
                        Next
                        sheetName = Nothing
                    ElseIf .Subtype = ExcelFormulaTokenSubtype.Text Then
                        ' Only text literals whose trimmed value starts with FAX. are kept; the
                        ' untrimmed value is wrapped, so FAX.Rate is stored as LB("FAX.Rate") with
                        ' type 2.
                        If (.Value <> "<>" AndAlso .Value.Trim().StartsWith("FAX.")) Then
                            AddDesignerDataRow("LB(" & """" & formula(i).Value & """" & ")", 2)
                        End If
                    ElseIf .Subtype = ExcelFormulaTokenSubtype.Stop Then
                        ' A stop token drops any pending sheet name so it cannot attach to a later
                        ' range.
                        sheetName = Nothing
                        celladdress = Nothing
                    End If
                End With
            Next i
            myFormula = Nothing
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw (ex)
        Finally
            i = Nothing
            j = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' This Function is used to fill the Datatable for Formulas
    ''' </summary>
    ''' <param name="strData"></param>
    ''' <param name="DataType">example:1 ,2</param>
    ''' <remarks></remarks>
    Private Sub AddDesignerDataRow(ByVal strData As String, ByVal DataType As Integer)
        Dim Row As DataRow
        Try
            ' Column 0 holds the reference or LB text and column 1 the type code that
            ' AddDataFormula filters on, so the table must have these two columns in this order.
            Row = dtDesignerData.NewRow
            Row(0) = strData
            Row(1) = DataType
            dtDesignerData.Rows.Add(Row)
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw (ex)
        Finally
            Row = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' This function is used to save the formuals into table
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <param name="SheetName"></param>
    ''' <remarks></remarks>
    Private Sub AddDataFormula(ByVal obj As Object, ByVal SheetName As String, ByVal strComment As String)
        Dim strDataType2, strDataType1 As String
        Dim drAddress, drdata As DataRow()
        Dim RepeatableGroupid, FormulaRepeatableGroupId As Integer

        Try
            ' Type 2 rows (FAX. text) are named drAddress and type 1 rows (cell references) are
            ' named drdata; the filter compares DataType with a quoted literal.
            strDataType2 = "DataType ='" & 2 & "'"
            strDataType1 = "DataType ='" & 1 & "'"
            drAddress = dtDesignerData.Select(strDataType2)
            drdata = dtDesignerData.Select(strDataType1)
            ' When both kinds are present, the formula cell's own group is checked first, then the
            ' group of any referenced cell; if neither is found, the type 2 rows go with the
            ' Data2OverridesAddress mode.
            If drAddress.Length <> 0 AndAlso drdata.Length <> 0 Then
                If Not dsRepeatableData Is Nothing Then
                    'Finding out repeatable group id of data and address
                    RepeatableGroupid = GetRepeatableGroupId(Replace(obj.address, "$", ""), dsRepeatableData, SheetName)
                    FormulaRepeatableGroupId = GetRepeatableGroupId(drdata, dsRepeatableData, SheetName)
                Else
                    ' Without repeatable data both ids are 0, so the Data2OverridesAddress branch
                    ' is taken.
                    RepeatableGroupid = 0
                    FormulaRepeatableGroupId = 0
                End If
                If RepeatableGroupid <> 0 Then
                    ' Generating Excel Formulas
                    AddDesignFormulaData(obj, drAddress, SheetName, strComment, "DataOverridesAddress")
                ElseIf FormulaRepeatableGroupId <> 0 Then
                    AddDesignFormulaData(obj, drdata, SheetName, strComment, "AddressOverridesData")
                Else
                    AddDesignFormulaData(obj, drAddress, SheetName, strComment, "Data2OverridesAddress")
                End If
            ElseIf drAddress.Length <> 0 AndAlso drdata.Length = 0 Then
                ' Only FAX. text was found, so the type 2 rows are passed with the Data mode.
                AddDesignFormulaData(obj, drAddress, SheetName, strComment, "Data")
            ElseIf drdata.Length <> 0 AndAlso drAddress.Length = 0 Then
                ' References alone are recorded only when repeatable data is loaded; otherwise
                ' nothing is added, and nothing is added either when the table has no rows of any
                ' type.
                If Not dsRepeatableData Is Nothing Then
                    ' Adds the Formulas which are in LoanAssignment file
                    ' and are used in Loanfolder's Design file, just to accomodate the Radio Buttons.
                    AddDesignFormulaData(obj, drdata, SheetName, strComment, "Address")
                End If
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw (ex)
        Finally
            strDataType2 = Nothing
            strDataType1 = Nothing
            drAddress = Nothing
            drdata = Nothing
            RepeatableGroupid = 0
            FormulaRepeatableGroupId = 0
        End Try
    End Sub

    ''' <summary>
    ''' This function is used to get formula type
    ''' </summary>
    ''' <param name="FormulaRepeatableGroupid"></param>
    ''' <param name="drAddress"></param>
    ''' <param name="sheetName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetFormulaType(ByVal FormulaRepeatableGroupid As Integer, ByVal drAddress() As DataRow, ByVal sheetName As String) As Integer
        ' Returns 5 as soon as a row's cell belongs to a nonzero group other than
        ' FormulaRepeatableGroupid. It returns 3 if some row's group is nonzero and equals it, and
        ' 0 when no row is in a group or the array is empty.
        Dim SplittedDataString() As String = New String(1) {}
        Dim FormulaOverrid As Integer
        Dim objRepeatableGroup As New Add_Ins_Helper.ValidateReptableGroup
        Try
            For Each row As DataRow In drAddress
                ' A Data value such as Sheet1!$B$4 splits into sheet Sheet1 and address B4; a
                ' value without ! is looked up on sheetName instead.
                SplittedDataString = row("Data").ToString.Split("!")
                If SplittedDataString.Length > 1 Then
                    FormulaOverrid = GetRepeatableGroupId(SplittedDataString(1).Replace("$", "").Trim(), dsRepeatableData, SplittedDataString(0))
                Else
                    FormulaOverrid = GetRepeatableGroupId(row("Data").Replace("$", "").Trim(), dsRepeatableData, sheetName)
                End If
                ' A mismatching group ends the scan at once, while a matching one only sets 3 and
                ' lets later rows still turn the result into 5.
                If FormulaRepeatableGroupid <> FormulaOverrid AndAlso FormulaOverrid <> 0 Then
                    Return 5
                ElseIf FormulaOverrid <> 0 Then
                    GetFormulaType = 3 ' Repeatable group overrides Formula
                End If
            Next
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw (ex)
        Finally
            SplittedDataString = Nothing
            FormulaOverrid = 0
            objRepeatableGroup = Nothing
        End Try
    End Function

    ''' <summary>
    ''' This function is used to get repeatgroupid of particular cell address
    ''' </summary>
    ''' <param name="strCellAddress">Cell Address of the formula</param>
    ''' <param name="dsRepeatableData">RepeattableData Dataset</param>
    ''' <param name="strSheetName">SheetName</param>
    ''' <returns>RepeatableGroupid</returns>
    ''' <remarks></remarks>
    Public Function GetRepeatableGroupId(ByVal strCellAddress As String, ByVal dsRepeatableData As DataSet, ByVal strSheetName As String) As Integer

        Dim objRepeatableGroup As New Add_Ins_Helper.ValidateReptableGroup
        Dim RepeatableGroupid As Integer

        Try
            ' The lookup itself is done by ValidateReptableGroup; this overload only adds logging
            ' around it.
            RepeatableGroupid = objRepeatableGroup.ReturnRepeatableGroupid(strCellAddress, dsRepeatableData, strSheetName)

            Return RepeatableGroupid
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw (ex)
        Finally
            objRepeatableGroup = Nothing
        End Try
    End Function

    ''' <summary>
    ''' This function is used to get repeatgroupid of particular cell address
    ''' </summary>
    ''' <param name="drAddress"></param>
    ''' <param name="dsRepeatableData">RepeattableData Dataset</param>
    ''' <returns>RepeatableGroupid</returns>
    ''' <remarks></remarks>
    Public Function GetRepeatableGroupId(ByVal drAddress() As DataRow, ByVal dsRepeatableData As DataSet, ByVal SheetName As String) As Integer
        ' Returns the group id of the first row whose cell lies in a nonzero group, or 0 when none
        ' does or the array is empty; a row's own sheet prefix, if present, replaces SheetName for
        ' that row.
        Dim SplittedDataString() As String = New String(1) {}
        Dim FormulaOverrid As Integer
        Dim drRow As DataRow
        Dim objRepeatableGroup As New Add_Ins_Helper.ValidateReptableGroup
        Dim RepeatableGroupid As Integer
        Try
            For Each drRow In drAddress
                ' For example, Sheet2!$D$9 is looked up as D9 on Sheet2, while C5 is looked up as
                ' C5 on SheetName.
                SplittedDataString = drRow("Data").ToString.Split("!")
                If SplittedDataString.Length > 1 Then
                    FormulaOverrid = GetRepeatableGroupId(SplittedDataString(1).Replace("$", "").Trim(), dsRepeatableData, SplittedDataString(0))
                Else
                    FormulaOverrid = GetRepeatableGroupId(drRow("Data").Replace("$", "").Trim(), dsRepeatableData, SheetName)
                End If
                If FormulaOverrid <> 0 Then
                    RepeatableGroupid = FormulaOverrid
                    Exit For
                End If
                ' This line is reached only when FormulaOverrid is 0, so the result stays 0 until
                ' a match stops the loop.
                RepeatableGroupid = FormulaOverrid
            Next
            Return RepeatableGroupid
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw (ex)
        Finally
            SplittedDataString = Nothing
            objRepeatableGroup = Nothing
            FormulaOverrid = 0
        End Try
    End Function

#End Region

End Class
