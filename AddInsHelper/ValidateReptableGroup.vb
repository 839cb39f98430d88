' Checks whether a cell range on a worksheet collides with existing repeatable groups, taken
' either from TemplateDesignerData.arrrepeatablegroup or from the rows of a DataSet table. Each
' entry point splits both addresses at the colon into lower and upper corners. It runs
' StringNumberSeparation on every corner to get its column letters and row digits, stores the
' eight pieces in the instance fields, and then calls CheckOverlap. CheckOverlap tests corners
' with OverlapResult, which orders column letters through StringComparsion and rows as doubles.
' Because data moves through shared fields, they must be filled before CheckOverlap runs, and each
' call overwrites them. Errors are shown in a message box, and the function then returns its
' type's default value.
Imports AlriDorNew
Public Class ValidateReptableGroup
    ''' <summary>
    ''' The strSource*, strTarget* and *Upper fields hold the column-letter part and the row-digit
    ''' part of the lower and upper corners of the two ranges. The callers below fill them, and
    ''' CheckOverlap only reads them.
    ''' </summary>
    Public strSourcetext As String
    Public strSourceNumber As String
    Public strTargettext As String
    Public strTargetNumber As String
    Public strSourcetextUpper As String
    Public strSourceNumberUpper As String
    Public strTargettextUpper As String
    Public strTargetNumberUpper As String
    ''' <summary>
    ''' Output of StringNumberSeparation. Each field starts with a leading space, so callers trim it
    ''' before use.
    ''' </summary>
    Public strAlphastring As String
    Public strNumberstring As String
    ''' <summary>
    ''' res, result and intres keep the latest values from OverlapResult, the OverlapResult calls
    ''' inside CheckOverlap, and StringComparsion.
    ''' </summary>
    Dim res As Integer
    Public result As Integer
    Public intres As Integer

    ''' <summary>
    ''' Treats two ranges as overlapping when either corner of the target lies inside the source, or
    ''' either corner of the source lies inside the target, or when the two ranges cross so that
    ''' both their columns and their rows share some span.
    ''' </summary>
    Public Function CheckOverlap() As Boolean
        Dim boolresult As Boolean = False
        Try
            '************************check the source range in the OverlapResult Function**************************'

            result = OverlapResult(strSourcetext, strSourceNumber, strTargettext, strTargetNumber, strSourcetextUpper, strSourceNumberUpper)

            ' Case one: a target corner lies inside the source. Example: source A1:C5 and target
            ' B3:D9 give -1 here, because B3 lies within A1..C5.
            If result = -1 Then
                boolresult = True

            Else
                '************************check the source upper range in the OverlapResult Function**************************'
                result = OverlapResult(strSourcetext, strSourceNumber, strTargettextUpper, strTargetNumberUpper, strSourcetextUpper, strSourceNumberUpper)

                If result = -1 Then
                    boolresult = True
                Else
                    '************************check the target range in the OverlapResult Function**************************'
                    result = OverlapResult(strTargettext, strTargetNumber, strSourcetext, strSourceNumber, strTargettextUpper, strTargetNumberUpper)
                    If result = -1 Then
                        boolresult = True
                    Else
                        '************************check the target upper range in the OverlapResult Function**************************'
                        result = OverlapResult(strTargettext, strTargetNumber, strSourcetextUpper, strSourceNumberUpper, strTargettextUpper, strTargetNumberUpper)
                        If result = -1 Then
                            ' This branch is reached when no corner is inside the other range.
                            ' Example: source A3:E3 and target C1:C5 pass, because A<=C, C<=E,
                            ' 3<=5 and 1<=3, even though all four corner checks returned 0.
                            boolresult = True
                        ElseIf StringComparsion(strSourcetext, strTargettextUpper) <= 0 AndAlso StringComparsion(strTargettext, strSourcetextUpper) <= 0 AndAlso Convert.ToDouble(strSourceNumber) <= Convert.ToDouble(strTargetNumberUpper) AndAlso Convert.ToDouble(strTargetNumber) <= Convert.ToDouble(strSourceNumberUpper) Then
                            '************************the ranges cross with no corner inside the other**************************'
                            boolresult = True
                        Else
                            boolresult = False
                        End If
                    End If
                End If
            End If

            Return boolresult
        Catch ex As Exception
            MsgBox(ex.Message.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Returns -1 when the capture point lies inside the box between the lower and upper bounds on
    ''' both axes, and 0 otherwise. The bounds are inclusive. Example: lower A1, upper C5, capture
    ''' C5 gives -1, and capture D2 gives 0 because "D" orders after "C".
    ''' </summary>
    Public Function OverlapResult(strLowerBound As String, strLowerBoundNumber As String, strCapture As String, strCaptureNumber As String, strUpperBound As String, strUpperBoundNumber As String) As Integer
        Try
            If StringComparsion(strLowerBound, strCapture) <= 0 AndAlso StringComparsion(strCapture, strUpperBound) <= 0 Then
                ' Row parts are compared as numbers, so "9" orders before "10". A plain string
                ' compare would put "10" first.
                If Convert.ToDouble(strLowerBoundNumber) - Convert.ToDouble(strCaptureNumber) <= 0 AndAlso Convert.ToDouble(strCaptureNumber) - Convert.ToDouble(strUpperBoundNumber) <= 0 Then
                    Me.res = -1
                Else
                    Me.res = 0
                End If
            Else
                Me.res = 0
            End If
            Return Me.res
        Catch ex As Exception
            MsgBox(ex.Message.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Orders column-letter strings the way spreadsheet columns run. A shorter string always comes
    ''' first, so "Z" versus "AA" gives -1. Strings of equal length are compared one character at a
    ''' time, from the left.
    ''' </summary>
    Public Function StringComparsion(strSource As String, strCapture As String) As Integer
        Try
            '*************************************check the specified tem section for the specified items**************************************'
            If strSource.Length = strCapture.Length Then
                ' With equal lengths of one to three characters, the first differing character
                ' decides the order. Example: "AB" versus "AC" has the same first letter, so "B"
                ' is compared with "C" and the result is negative.
                If strSource.Length = 1 AndAlso strCapture.Length = 1 Then
                    Me.intres = String.Compare(strSource, strCapture)
                ElseIf strSource.Length = 2 AndAlso strCapture.Length = 2 Then
                    If strSource.Chars(0) = strCapture.Chars(0) Then
                        Me.intres = String.Compare(strSource.Chars(1).ToString, strCapture.Chars(1).ToString)
                    Else
                        Me.intres = String.Compare(strSource.Chars(0).ToString, strCapture.Chars(0).ToString)
                    End If
                ElseIf strSource.Length = 3 AndAlso strCapture.Length = 3 Then
                    If strSource.Chars(0) = strCapture.Chars(0) Then
                        If strSource.Chars(1) = strCapture.Chars(1) Then
                            Me.intres = String.Compare(strSource.Chars(2).ToString, strCapture.Chars(2).ToString)
                        Else
                            Me.intres = String.Compare(strSource.Chars(1).ToString, strCapture.Chars(1).ToString)
                        End If
                    Else
                        Me.intres = String.Compare(strSource.Chars(0).ToString, strCapture.Chars(0).ToString)
                    End If
                End If
            Else
                ' Different lengths are settled by length alone, before any letters are compared.
                If strSource.Length < strCapture.Length Then
                    Me.intres = -1
                Else
                    Me.intres = 1
                End If
            End If
            Return Me.intres
        Catch ex As Exception
            MsgBox(ex.Message.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Splits an address such as "AB12" into its parts. Each character that Double.TryParse accepts
    ''' on its own goes to strNumberstring and every other character goes to strAlphastring. "AB12"
    ''' gives " AB" and " 12". Characters keep their original order in both parts.
    ''' </summary>
    Public Sub StringNumberSeparation(strAlphaNumeric As String)
        Try
            ' The fields are reset first so that the parts of an earlier address never carry over
            ' into this one.
            Me.strAlphastring = " "
            Me.strNumberstring = " "
            Dim intLooper As Integer
            For intLooper = 0 To strAlphaNumeric.Length - 1 Step 1
                Dim strChar As String = strAlphaNumeric.Chars(intLooper).ToString
                Dim number As Double
                Dim isNumber As Boolean = Double.TryParse(strChar, number)
                If isNumber = True Then
                    Me.strNumberstring = Me.strNumberstring + strChar
                Else
                    Me.strAlphastring = Me.strAlphastring + strChar
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Returns False as soon as any repeatable group on the same sheet overlaps strSourceRange. It
    ''' returns True when none overlaps or when no groups exist. Sheet names are compared
    ''' case-insensitively through ToUpper.
    ''' </summary>
    Public Function ValidateRange(strSourceRange As String, strSourceSheetName As String) As Boolean
        ' Assigning Nothing to a Boolean gives False.
        Dim boolresult As Boolean = Nothing
        Dim strSourcelowerRange As String
        Dim strSourceupperRange As String
        Dim strTargetlowerRange As String
        Dim strTargetupperRange As String
        Try

            If TemplateDesignerData.arrrepeatablegroup.Count > 0 Then
                For Each data As RepeatableGroup In TemplateDesignerData.arrrepeatablegroup
                    If strSourceSheetName.ToUpper = data.SheetName.ToUpper Then
                        ' A single-cell address such as "B2" has no colon, so it is treated as the
                        ' one-cell range B2:B2.
                        Dim srtSourceRangeAddress() As String = strSourceRange.Trim().Split(":")
                        If srtSourceRangeAddress.Length > 1 Then
                            strSourcelowerRange = srtSourceRangeAddress(0)
                            strSourceupperRange = srtSourceRangeAddress(1)
                        Else
                            strSourcelowerRange = srtSourceRangeAddress(0)
                            strSourceupperRange = srtSourceRangeAddress(0)
                        End If


                        Dim sttTargetlowerRangeAddress() As String = data.Range.Trim().Split(":")
                        If sttTargetlowerRangeAddress.Length > 1 Then
                            strTargetlowerRange = sttTargetlowerRangeAddress(0)
                            strTargetupperRange = sttTargetlowerRangeAddress(1)
                        Else
                            strTargetlowerRange = sttTargetlowerRangeAddress(0)
                            strTargetupperRange = sttTargetlowerRangeAddress(0)
                        End If


                        ' The same four steps run for each corner: split the address, then trim
                        ' the padded parts into the fields that CheckOverlap reads.
                        strSourcetext = " "
                        strSourceNumber = " "
                        StringNumberSeparation(strSourcelowerRange)
                        Me.strSourcetext = strAlphastring.Trim
                        Me.strSourceNumber = strNumberstring.Trim

                        strSourcetextUpper = " "
                        strSourceNumberUpper = " "
                        StringNumberSeparation(strSourceupperRange)
                        Me.strSourcetextUpper = strAlphastring.Trim
                        Me.strSourceNumberUpper = strNumberstring.Trim


                        strTargettext = " "
                        strTargetNumber = " "
                        StringNumberSeparation(strTargetlowerRange)
                        Me.strTargettext = strAlphastring.Trim
                        Me.strTargetNumber = strNumberstring.Trim

                        strTargettextUpper = " "
                        strTargetNumberUpper = " "
                        StringNumberSeparation(strTargetupperRange)
                        Me.strTargettextUpper = strAlphastring.Trim
                        Me.strTargetNumberUpper = strNumberstring.Trim

                        ' The loop stops at the first overlapping group, so later groups are not
                        ' examined.
                        If CheckOverlap() = True Then
                            boolresult = False
                            Return boolresult
                        Else
                            boolresult = True
                        End If
                    Else
                        ' A group on a different sheet never blocks the range.
                        boolresult = True
                    End If
                Next
            Else
                boolresult = True
            End If
            Return boolresult
        Catch ex As Exception
            MsgBox(ex.Message.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Works like ValidateRange but returns the Name of the first same-sheet group that overlaps
    ''' strSourceRange. It returns Nothing when no group overlaps or the collection is empty.
    ''' </summary>
    Public Function ValidateRangeName(strSourceRange As String, strSourceSheetName As String) As String
        Dim boolresult As Boolean = Nothing
        Dim strSourcelowerRange As String
        Dim strSourceupperRange As String
        Dim strTargetlowerRange As String
        Dim strTargetupperRange As String
        Dim strRanges As String = Nothing
        Try

            If TemplateDesignerData.arrrepeatablegroup.Count > 0 Then
                For Each data As RepeatableGroup In TemplateDesignerData.arrrepeatablegroup
                    If strSourceSheetName.ToUpper = data.SheetName.ToUpper Then
                        Dim srtSourceRangeAddress() As String = strSourceRange.Trim().Split(":")
                        If srtSourceRangeAddress.Length > 1 Then
                            strSourcelowerRange = srtSourceRangeAddress(0)
                            strSourceupperRange = srtSourceRangeAddress(1)
                        Else
                            strSourcelowerRange = srtSourceRangeAddress(0)
                            strSourceupperRange = srtSourceRangeAddress(0)
                        End If


                        Dim sttTargetlowerRangeAddress() As String = data.Range.Trim().Split(":")
                        If sttTargetlowerRangeAddress.Length > 1 Then
                            strTargetlowerRange = sttTargetlowerRangeAddress(0)
                            strTargetupperRange = sttTargetlowerRangeAddress(1)
                        Else
                            strTargetlowerRange = sttTargetlowerRangeAddress(0)
                            strTargetupperRange = sttTargetlowerRangeAddress(0)
                        End If


                        strSourcetext = " "
                        strSourceNumber = " "
                        StringNumberSeparation(strSourcelowerRange)
                        Me.strSourcetext = strAlphastring.Trim
                        Me.strSourceNumber = strNumberstring.Trim

                        strSourcetextUpper = " "
                        strSourceNumberUpper = " "
                        StringNumberSeparation(strSourceupperRange)
                        Me.strSourcetextUpper = strAlphastring.Trim
                        Me.strSourceNumberUpper = strNumberstring.Trim


                        strTargettext = " "
                        strTargetNumber = " "
                        StringNumberSeparation(strTargetlowerRange)
                        Me.strTargettext = strAlphastring.Trim
                        Me.strTargetNumber = strNumberstring.Trim

                        strTargettextUpper = " "
                        strTargetNumberUpper = " "
                        StringNumberSeparation(strTargetupperRange)
                        Me.strTargettextUpper = strAlphastring.Trim
                        Me.strTargetNumberUpper = strNumberstring.Trim

                        If CheckOverlap() = True Then
                            ' Only the first overlapping group is reported, even if several groups
                            ' overlap.
                            strRanges = data.Name
                            boolresult = False
                            Return strRanges
                        Else
                            strRanges = Nothing
                            boolresult = True
                        End If
                    Else
                        strRanges = Nothing
                        boolresult = True
                    End If
                Next
            Else
                strRanges = Nothing
                boolresult = True
            End If
            Return strRanges
        Catch ex As Exception
            MsgBox(ex.Message.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Returns False when any repeatable group's Name equals strname under the = operator, and True
    ''' otherwise, including when there are no groups.
    ''' </summary>
    Public Function ValidateName(strname As String) As Boolean
        Try
            If TemplateDesignerData.arrrepeatablegroup.Count > 0 Then
                For Each data As RepeatableGroup In TemplateDesignerData.arrrepeatablegroup
                    If data.Name = strname Then
                        ValidateName = False
                        Return False
                    Else
                        ' This assigns the function's implicit return variable, so a finished loop
                        ' returns True through the Return below.
                        ValidateName = True
                    End If
                Next
                Return ValidateName
            Else
                Return True
            End If
        Catch ex As Exception
            MsgBox(ex.Message.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Looks up the first DataSet row whose sheet and range overlap strCelladdress. Column 0 holds
    ''' the id, column 1 the range address and column 2 the sheet name, all in Tables(0). It returns
    ''' that row's id, or 0 when no row matches or the table has no rows.
    ''' </summary>
    Public Function ReturnRepeatableGroupid(strCelladdress As String, dsRepetableGroup As DataSet, strSourceSheetName As String) As Integer
        Dim intId As Integer
        Dim strSourcelowerRange As String
        Dim strSourceupperRange As String
        Dim strTargetlowerRange As String
        Dim strTargetupperRange As String
        Try
            For Each rowrepeatablegroup As DataRow In dsRepetableGroup.Tables(0).Rows
                ' The sheet match ignores case, as in ValidateRange.
                If strSourceSheetName.ToUpper = rowrepeatablegroup(2).ToString.ToUpper Then
                    Dim srtSourceRangeAddress() As String = strCelladdress.Trim().Split(":")
                    If srtSourceRangeAddress.Length > 1 Then
                        strSourcelowerRange = srtSourceRangeAddress(0)

                        strSourceupperRange = srtSourceRangeAddress(1)
                    Else
                        strSourcelowerRange = srtSourceRangeAddress(0)
                        strSourceupperRange = srtSourceRangeAddress(0)
                    End If
                    Dim sttTargetlowerRangeAddress() As String = rowrepeatablegroup(1).ToString.Trim().Split(":")
                    If sttTargetlowerRangeAddress.Length > 1 Then
                        strTargetlowerRange = sttTargetlowerRangeAddress(0)
                        strTargetupperRange = sttTargetlowerRangeAddress(1)
                    Else
                        strTargetlowerRange = sttTargetlowerRangeAddress(0)
                        strTargetupperRange = sttTargetlowerRangeAddress(0)
                    End If
                    strSourcetext = " "
                    strSourceNumber = " "
                    StringNumberSeparation(strSourcelowerRange)
                    Me.strSourcetext = strAlphastring.Trim
                    Me.strSourceNumber = strNumberstring.Trim

                    strSourcetextUpper = " "
                    strSourceNumberUpper = " "
                    StringNumberSeparation(strSourceupperRange)
                    Me.strSourcetextUpper = strAlphastring.Trim
                    Me.strSourceNumberUpper = strNumberstring.Trim

                    strTargettext = " "
                    strTargetNumber = " "
                    StringNumberSeparation(strTargetlowerRange)
                    Me.strTargettext = strAlphastring.Trim
                    Me.strTargetNumber = strNumberstring.Trim

                    strTargettextUpper = " "
                    strTargetNumberUpper = " "
                    StringNumberSeparation(strTargetupperRange)
                    Me.strTargettextUpper = strAlphastring.Trim
                    Me.strTargetNumberUpper = strNumberstring.Trim

                    ' The id is read only from the first overlapping row on the sheet. Later rows
                    ' are ignored.
                    If CheckOverlap() = True Then
                        intId = Convert.ToInt64(rowrepeatablegroup(0))
                        Return intId
                    Else
                        ' Nothing assigned to an Integer is 0, so 0 is returned when no row
                        ' overlaps.
                        intId = Nothing
                    End If
                Else
                    intId = Nothing
                End If
            Next
            Return intId
        Catch ex As Exception
            MsgBox(ex.Message.ToString)
        End Try
    End Function
End Class
