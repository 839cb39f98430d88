''' <summary>
''' Municipal-bond rules built on the master tables the verification service returns
''' (RENVIVANContainer.GetMunibondMaster fills MasterTables when the tables come back): the first
''' table lists the states, by code (first column) and name (second column), with the exempt share in percent.
''' </summary>
Public Class MuniBondLogic
    Public MasterTables As DataSet

    ''' <summary>
    ''' The state row whose code (as a word) or name appears in the bond description, or Nothing.
    ''' </summary>
    Public Function FindState(ByVal strDescription As String) As DataRow
        If MasterTables Is Nothing OrElse MasterTables.Tables.Count = 0 OrElse strDescription & "" = "" Then Return Nothing
        For Each drState As DataRow In MasterTables.Tables(0).Rows
            Dim strCode As String = drState(0) & ""
            Dim strName As String = IIf(MasterTables.Tables(0).Columns.Count > 1, drState(1) & "", "")
            If (strCode <> "" AndAlso System.Text.RegularExpressions.Regex.IsMatch(strDescription, "\b" & System.Text.RegularExpressions.Regex.Escape(strCode) & "\b", System.Text.RegularExpressions.RegexOptions.IgnoreCase)) _
               OrElse (strName <> "" AndAlso InStr(strDescription, strName, CompareMethod.Text) > 0) Then
                Return drState
            End If
        Next
        Return Nothing
    End Function

    Public Function ExemptPercent(ByVal drState As DataRow) As Double
        If drState.Table.Columns.Count < 3 OrElse Not IsNumeric(drState(2)) Then Return 0
        Return CDbl(drState(2))
    End Function
End Class
