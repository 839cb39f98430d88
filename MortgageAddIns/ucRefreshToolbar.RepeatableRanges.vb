' Extends the toolbar control to lay out repeatable blocks of rows or columns in the workbook,
' each block tracked by a workbook name whose underscore-separated parts carry a running number.
' The lookup functions scan every workbook name for a prefix and find the largest number. They
' leave the matching name, its range and sometimes its sheet in class fields such as cell,
' strLastNameRange and rtgrname. AddDatatoSheet_VertiCally reads strLastNameRange, so one of the
' lookups must have set it for the same prefix first. Adding a block shifts cells with
' CellShifting, names the new area, copies the previous block into it, then writes the entity set,
' its comments and its formulas.
Imports Microsoft.Office.Tools
Imports Microsoft.Office.Tools.Excel
Imports Microsoft.Office.Interop.Excel
Imports Telerik.WinControls.UI
Imports System.Windows
Imports System.Runtime.InteropServices
Imports MortgageAddIns.Forms
Imports Add_Ins_Helper
Imports MortgageAddIns.modRangeEvents

Partial Public Class ucRefreshToolbar
    Inherits System.Windows.Forms.UserControl

#Region "Repetable Code"

    ''' <summary>
    ''' Rewrites one existing block in place: the entity set at intRepetableEntityCounter goes to
    ''' strNewNameRange, then comments and formulas are rebuilt. An orientation code not listed
    ''' below leaves the sheet untouched. Errors are logged and shown rather than raised.
    ''' </summary>
    Private Sub EditRepetableRange(ByVal strNewNameRange As String, ByVal objLBRepeatable As LBRepeatable, ByVal intRepetableEntityCounter As Integer)
        Try
            Dim EntitySet As ArrayList

            EntitySet = objLBRepeatable.EntitySets.Item(intRepetableEntityCounter)
            ' "VA" and "VR" run the same steps along rows, and "HA" and "HC" along columns. For
            ' columns the writer is passed "Column" while the formula helpers take "Col". Here the
            ' writer's flag is False and both formula helpers get True, unlike the adding path.
            Select Case objLBRepeatable.Orientation
                Case "VA"
                    WriteRepeatableEntitySet(EntitySet, strNewNameRange, objLBRepeatable.SheetName, "Row", objLBRepeatable.RepeatableGroupID, False)
                    SetUserDefinedComments()
                    PrepareNonRepAppendedFormula(EntitySet, strNewNameRange, objLBRepeatable.SheetName, "Row", objLBRepeatable.RepeatableGroupID, True)
                    PrepareNonRepDataFormula(EntitySet, strNewNameRange, objLBRepeatable.SheetName, "Row", objLBRepeatable.RepeatableGroupID, True)
                Case "VR"
                    WriteRepeatableEntitySet(EntitySet, strNewNameRange, objLBRepeatable.SheetName, "Row", objLBRepeatable.RepeatableGroupID, False)
                    SetUserDefinedComments()
                    PrepareNonRepAppendedFormula(EntitySet, strNewNameRange, objLBRepeatable.SheetName, "Row", objLBRepeatable.RepeatableGroupID, True)
                    PrepareNonRepDataFormula(EntitySet, strNewNameRange, objLBRepeatable.SheetName, "Row", objLBRepeatable.RepeatableGroupID, True)
                Case "HA"
                    WriteRepeatableEntitySet(EntitySet, strNewNameRange, objLBRepeatable.SheetName, "Column", objLBRepeatable.RepeatableGroupID, False)
                    SetUserDefinedComments()
                    PrepareNonRepAppendedFormula(EntitySet, strNewNameRange, objLBRepeatable.SheetName, "Col", objLBRepeatable.RepeatableGroupID, True)
                    PrepareNonRepDataFormula(EntitySet, strNewNameRange, objLBRepeatable.SheetName, "Col", objLBRepeatable.RepeatableGroupID, True)
                Case "HC"
                    WriteRepeatableEntitySet(EntitySet, strNewNameRange, objLBRepeatable.SheetName, "Column", objLBRepeatable.RepeatableGroupID, False)
                    SetUserDefinedComments()
                    PrepareNonRepAppendedFormula(EntitySet, strNewNameRange, objLBRepeatable.SheetName, "Col", objLBRepeatable.RepeatableGroupID, True)
                    PrepareNonRepDataFormula(EntitySet, strNewNameRange, objLBRepeatable.SheetName, "Col", objLBRepeatable.RepeatableGroupID, True)
                ' The "RS" case writes to the sheet held in EditRepetableSheetName, passes the
                ' block's own sheet as the last argument, and builds no formulas.
                Case "RS"
                    WriteRepeatableEntitySetToRepetableSheet(EntitySet, strNewNameRange, EditRepetableSheetName, objLBRepeatable.RepeatableGroupID, False, objLBRepeatable.SheetName)
                    SetUserDefinedComments()
            End Select

        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the next counter for names containing strNameRange followed by "_". It also
    ''' leaves the last matching name in strLastNameRange and its range in cell. If nothing matches,
    ''' or an error is caught, it returns 0.
    ''' </summary>
    Private Function GetRepetableNameRangeCounter(ByVal strNameRange As String, ByVal strSheetName As String) As Integer
        Dim varToday() As String
        Dim LastDateCount As Integer = 0
        Try
            For Each nmName As Microsoft.Office.Interop.Excel.Name In Globals.ThisAddIn.Application.Names
                ' Appending "_" to both sides means the prefix must be followed by an underscore,
                ' so "Loan" finds "Loan_3" but not "Loans_3". It is a substring test, so the
                ' prefix may sit anywhere in the name.
                If (nmName.Name & "_").Contains(strNameRange & "_") Then
                    varToday = nmName.Name.Split("_")
                    If varToday.Length = 4 Then

                        cell = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(nmName)
                        strLastNameRange = nmName.Name
                        Return 1
                    End If
                    ' The number is read from the sixth underscore part. Using >= lets a later
                    ' name with an equal number replace an earlier one in the fields, and the loop
                    ' keeps going to find the largest; for example, numbers 2 and 5 give a result
                    ' of 6.
                    If Convert.ToInt64(varToday(5)) >= LastDateCount Then
                        rtgrname = nmName.Name
                        strLastNameRange = nmName.Name
                        LastDateCount = CInt(Convert.ToInt64(varToday(5)))
                        cell = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(nmName)
                    End If
                End If
            Next
            ' When nothing matched, or every matched number was 0, LastDateCount stays 0 and the
            ' function falls through to the Integer default of 0.
            If LastDateCount <> 0 Then
                Return LastDateCount + 1
            End If

        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Works like GetRepetableNameRangeCounter, but takes the sheet from each name's own reference
    ''' and stores it in strRepetableSheetName for the write that follows.
    ''' </summary>
    Private Function GetRepetableSheetRangeCounter(ByVal strNameRange As String, ByVal strSheetName As String) As Integer
        Dim varToday() As String
        Dim RepArr() As String
        Dim LastDateCount As Integer = 0
        Try
            For Each nmName As Microsoft.Office.Interop.Excel.Name In Globals.ThisAddIn.Application.Names
                If (nmName.Name & "_").Contains(strNameRange & "_") Then
                    varToday = nmName.Name.Split("_")
                    If varToday.Length = 4 Then
                        ' RefersToLocal looks like "='Sheet A'!$B$2:$D$4"; the part before "!"
                        ' with "=" and quotes removed gives "Sheet A", which then picks the
                        ' worksheet used to resolve the name.
                        RepArr = nmName.RefersToLocal.ToString.Split("!")
                        RepArr(0) = RepArr(0).Replace("=", "").Replace("'", "")
                        strRepetableSheetName = RepArr(0)
                        cell = Globals.ThisAddIn.Application.Worksheets(RepArr(0)).Range(nmName)
                        strLastNameRange = nmName.Name
                        Return 1
                    End If
                    If Convert.ToInt64(varToday(5)) >= LastDateCount Then
                        RepArr = nmName.RefersToLocal.ToString.Split("!")
                        RepArr(0) = RepArr(0).Replace("=", "").Replace("'", "")
                        strRepetableSheetName = RepArr(0)
                        rtgrname = nmName.Name
                        strLastNameRange = nmName.Name
                        LastDateCount = CInt(Convert.ToInt64(varToday(5)))
                        cell = Globals.ThisAddIn.Application.Worksheets(RepArr(0)).Range(nmName)
                    End If
                End If
            Next
            ' As in the counter above, the result is 0 when nothing matched, otherwise one past
            ' the largest number found.
            If LastDateCount <> 0 Then
                Return LastDateCount + 1
            End If

        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Builds the next block name rather than a number: the prefix, "_", and one past the largest
    ''' number, so a largest number of 4 gives strNameRange &amp; "_5". Returns "" when nothing
    ''' matched and Nothing after a caught error.
    ''' </summary>
    Private Function GetRepetableNameRange(ByVal strNameRange As String, ByVal strSheetName As String) As String
        Dim varToday() As String
        Dim LastDateCount As Integer = 0
        Try
            For Each nmName As Microsoft.Office.Interop.Excel.Name In Globals.ThisAddIn.Application.Names
                If (nmName.Name & "_").Contains(strNameRange & "_") Then
                    varToday = nmName.Name.Split("_")
                    ' A five-part name returns number 1 at once and also binds worksheet, the VSTO
                    ' wrapper of strSheetName in the active workbook. The later branch resolves
                    ' cell through Application.Range and does not set worksheet.
                    If varToday.Length = 5 Then
                        cell = Globals.ThisAddIn.Application.Range(nmName.Name)
                        NativeWorksheet = DirectCast(Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets(strSheetName), Microsoft.Office.Interop.Excel.Worksheet)
                        worksheet = Globals.Factory.GetVstoObject(NativeWorksheet)
                        strLastNameRange = nmName.Name
                        Return strNameRange & "_" & 1
                    End If
                    If Convert.ToInt64(varToday(5)) >= LastDateCount Then
                        rtgrname = nmName.Name
                        strLastNameRange = nmName.Name
                        LastDateCount = CInt(Convert.ToInt64(varToday(5)))
                        cell = Globals.ThisAddIn.Application.Range(rtgrname)
                    End If
                End If
            Next
            If LastDateCount <> 0 Then
                Return strNameRange & "_" & (LastDateCount + 1)
            Else
                ' Clearing the parameter only changes the local copy, since it is passed ByVal;
                ' the caller sees the empty string only through the return value.
                strNameRange = ""
                Return strNameRange

            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try

    End Function

    ''' <summary>
    ''' Adds or replaces the block for entity set intRepetableEntityCounter below the previous block
    ''' named in strLastNameRange. blShifByCell chooses between moving only the block's cells and
    ''' inserting whole rows.
    ''' </summary>
    Private Sub AddDatatoSheet_VertiCally(ByVal strNewNameRange As String, ByVal objLBRepeatable As LBRepeatable, ByVal blShifByCell As Boolean, ByVal intRepetableEntityCounter As Integer)
        Dim intLastDigitInName As Integer = 1
        Dim NewNameRange() As String
        Try

            ' For the first entity set whose new name has 1 as its sixth part, the existing block
            ' is reused: its name is swapped for the new one and the data is written over it, with
            ' no shifting.
            If intRepetableEntityCounter = 1 Then
                NewNameRange = strNewNameRange.Split("_")

                If Convert.ToInt64(NewNameRange(5)) = 1 Then

                    ' The range is captured before DeleteNameRange runs, because once the old name
                    ' is gone it can no longer be resolved. Names.Add then points the new name at
                    ' the same cells.
                    cell = Globals.ThisAddIn.Application.Worksheets(objLBRepeatable.SheetName).Range(strLastNameRange)

                    DeleteNameRange(strLastNameRange, objLBRepeatable.SheetName)

                    Globals.ThisAddIn.Application.ActiveWorkbook.Names.Add(strNewNameRange, cell)

                    Dim EntitySet As ArrayList
                    EntitySet = objLBRepeatable.EntitySets.Item(intRepetableEntityCounter)

                    ' The comment dictionary is cleared before every write, so comments gathered
                    ' for an earlier set are not applied again by SetUserDefinedComments.
                    dctUserDefinedComment.Clear()
                    WriteRepeatableEntitySet(EntitySet, strNewNameRange, objLBRepeatable.SheetName, "Row", objLBRepeatable.RepeatableGroupID, True)
                    SetUserDefinedComments()
                    PrepareNonRepAppendedFormula(EntitySet, strNewNameRange, objLBRepeatable.SheetName, "Row", objLBRepeatable.RepeatableGroupID, False)
                    ' In this rename path the data-formula helper gets True, while the shifted
                    ' paths pass False to both formula helpers.
                    PrepareNonRepDataFormula(EntitySet, strNewNameRange, objLBRepeatable.SheetName, "Row", objLBRepeatable.RepeatableGroupID, True)
                Else

                    dctUserDefinedComment.Clear()
                    ' Room is made below the last block before AddNewRange defines the new name
                    ' from strLastNameRange and the offset.
                    CellShifting(strLastNameRange, objLBRepeatable.Offset, blShifByCell, objLBRepeatable.SheetName)

                    AddNewRange(strLastNameRange, strNewNameRange, objLBRepeatable.Offset, objLBRepeatable.SheetName)

                    Dim rng As Microsoft.Office.Interop.Excel.Range = Globals.ThisAddIn.Application.Range(strNewNameRange)
                    Dim rng2 As Microsoft.Office.Interop.Excel.Range = Globals.ThisAddIn.Application.Range(strLastNameRange)
                    ' Copying the previous block into the new one carries over its layout and
                    ' formulas; WriteRepeatableEntitySet then overwrites the values with the new
                    ' set.
                    rng2.Copy(rng)

                    Dim EntitySet As ArrayList
                    EntitySet = objLBRepeatable.EntitySets.Item(intRepetableEntityCounter)
                    WriteRepeatableEntitySet(EntitySet, strNewNameRange, objLBRepeatable.SheetName, "Row", objLBRepeatable.RepeatableGroupID, True)
                    SetUserDefinedComments()
                    PrepareNonRepAppendedFormula(EntitySet, strNewNameRange, objLBRepeatable.SheetName, "Row", objLBRepeatable.RepeatableGroupID, False)
                    PrepareNonRepDataFormula(EntitySet, strNewNameRange, objLBRepeatable.SheetName, "Row", objLBRepeatable.RepeatableGroupID, False)
                End If
            Else

                ' Every entity set after the first takes this shifted path, whatever number its
                ' name carries, and follows the same shift, name, copy and write sequence as the
                ' branch above.
                dctUserDefinedComment.Clear()
                CellShifting(strLastNameRange, objLBRepeatable.Offset, blShifByCell, objLBRepeatable.SheetName)
                AddNewRange(strLastNameRange, strNewNameRange, objLBRepeatable.Offset, objLBRepeatable.SheetName)
                Dim rng As Microsoft.Office.Interop.Excel.Range = Globals.ThisAddIn.Application.Range(strNewNameRange)
                Dim rng2 As Microsoft.Office.Interop.Excel.Range = Globals.ThisAddIn.Application.Range(strLastNameRange)
                rng2.Copy(rng)

                Dim EntitySet As ArrayList
                EntitySet = objLBRepeatable.EntitySets.Item(intRepetableEntityCounter)
                WriteRepeatableEntitySet(EntitySet, strNewNameRange, objLBRepeatable.SheetName, "Row", objLBRepeatable.RepeatableGroupID, True)
                SetUserDefinedComments()
                PrepareNonRepAppendedFormula(EntitySet, strNewNameRange, objLBRepeatable.SheetName, "Row", objLBRepeatable.RepeatableGroupID, False)
                PrepareNonRepDataFormula(EntitySet, strNewNameRange, objLBRepeatable.SheetName, "Row", objLBRepeatable.RepeatableGroupID, False)
            End If

        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts space directly below the named block, as tall as the block plus the offset and as
    ''' wide as the block. intoffset is a string that Visual Basic converts to a number in the sums.
    ''' </summary>
    Private Sub CellShifting(ByVal strlastRepetableGroupRange As String, ByVal intoffset As String, ByVal blShifByCell As Boolean, ByVal strSheetName As String)
        Dim intColoffset, intRowoffset As Integer
        Try
            Dim r1, r2 As Microsoft.Office.Interop.Excel.Range

            intRowoffset = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strlastRepetableGroupRange).Row()
            intColoffset = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strlastRepetableGroupRange).Column

            Dim endAt As Integer = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strlastRepetableGroupRange).Rows.Count
            Dim xxCol As Integer = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(strlastRepetableGroupRange).Columns.Count
            ' Example: a block at row 10, column 3, three rows tall and two columns wide, with an
            ' offset of 2, gives a first row of 10 + 3 + 2 = 15.
            intRowoffset = intRowoffset + endAt + intoffset

            ' intRowoffset already includes the block height and the offset, and the bottom adds
            ' them again: 15 + 3 + 2 - 1 = 19. So rows 15 to 19 and columns 3 to 4 are inserted,
            ' five rows in all.
            Dim intBottom As Integer = intRowoffset + endAt + intoffset - 1
            Dim intRight As Integer = intColoffset + xxCol - 1
            r1 = Globals.ThisAddIn.Application.Worksheets(strSheetName).Cells(intRowoffset, intColoffset)
            r2 = Globals.ThisAddIn.Application.Worksheets(strSheetName).Cells(intBottom, intRight)

            Dim rng As Microsoft.Office.Interop.Excel.Range = Globals.ThisAddIn.Application.Worksheets(strSheetName).Range(r1, r2)
            ' With blShifByCell only those cells move down, leaving columns beside the block in
            ' place; otherwise whole rows 15 to 19 are inserted across the sheet.
            If blShifByCell Then
                rng.Insert(XlInsertShiftDirection.xlShiftDown)
            Else
                rng.EntireRow.Insert(XlInsertShiftDirection.xlShiftDown)
            End If

        Catch ex As Exception
            ' This one logs the error and rethrows, so callers stop before using rows that were
            ' never inserted; the caller shows it.
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw
        End Try


    End Sub

#End Region

End Class
