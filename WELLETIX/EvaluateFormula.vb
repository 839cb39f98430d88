Imports System.Text.RegularExpressions
Imports PVPLibrary

''' <summary>
''' Evaluates the Comparison rules of template fields. In a formula {CODE} stands for the value of
''' the field with that FaxDWPCode on the same page and row, e.g. "{BOX1}+{BOX2}={TOTAL}".
''' </summary>
Public Class EvaluateFormula

    ''' <summary>
    ''' The field's verified value and reference ID as "value~~ID"; a field that is not there gives
    ''' "0" when blnNumeric, else "".
    ''' </summary>
    Public Function GetValue(ByVal strFaxDWPCode As String, ByVal intPageID As Integer, ByVal intGroupInstance As Integer, ByVal blnNumeric As Boolean) As String
        Dim intPageIndex As Integer = CommonCode.objRENVIVAN.objEngagement.GetRENVIVANPageIndex(intPageID)
        If intPageIndex > 0 Then
            Dim arrRef() As RENVIVANReference = CommonCode.objRENVIVAN.objEngagement.arrRENVIVANPage(intPageIndex).arrRENVIVANReference
            For i As Integer = 1 To UBound(arrRef)
                If UCase(arrRef(i).FaxDWPCode) = UCase(Trim(strFaxDWPCode)) And arrRef(i).Operation <> RENVIVANReference.OperationEnum.Deleted _
                   And (intGroupInstance <= 0 OrElse Val(arrRef(i).FaxRowNumber) = intGroupInstance) Then
                    Return arrRef(i).VerifiedValue & "~~" & arrRef(i).ID
                End If
            Next
        End If
        Return IIf(blnNumeric, "0", "")
    End Function

    ''' <summary>
    ''' "1" when the comparison holds, "0" when it does not, the number for an arithmetic formula,
    ''' and "2" when the formula cannot be evaluated.
    ''' </summary>
    Public Function ParseFormula1(ByVal strExpression As String, ByVal intGroupInstance As Integer, ByVal intPageID As Integer, Optional ByVal intDataType As Integer = 0) As String
        Dim strFormula As String = Regex.Replace(strExpression & "", "\{([^}]*)\}", _
            Function(m As Match) As String
                Dim strValue As String = Split(GetValue(m.Groups(1).Value, intPageID, intGroupInstance, True), "~~")(0)
                strValue = Replace(Replace(Trim(strValue), ",", ""), "$", "")
                If strValue = "" Then Return "0"
                If IsNumeric(strValue) Then Return CDec(strValue).ToString(Globalization.CultureInfo.InvariantCulture)
                Return "'" & Replace(strValue, "'", "''") & "'"
            End Function)
        Try
            Dim objResult As Object = New DataTable().Compute(strFormula, "")
            If TypeOf objResult Is Boolean Then Return IIf(CBool(objResult), "1", "0")
            Return CStr(objResult)
        Catch ex As Exception
            Return "2"
        End Try
    End Function
End Class
