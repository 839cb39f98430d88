' Writes formulas from a dictionary keyed by "Sheet!Range" into Excel cells, then formats each
' cell and empties the dictionary. Each cell either has its formula replaced or gets the new term
' appended with "+". A second helper checks whether dtFormulaData holds rows for a repeatable
' group.
Imports System.Windows.Forms
Partial Public Class ucRefreshToolbar
    Inherits System.Windows.Forms.UserControl

#Region "OtherFunctions "

    Private Sub AddAppendedFormula(ByVal dctFormula As Dictionary(Of String, String), ByVal ClearFormula As Boolean)
        Try
            Dim c() As String
            For Each kvp As KeyValuePair(Of String, String) In dctFormula
                Dim cellReference As String = kvp.Key
                ' A key such as "Sheet1!B4" yields c(0) "Sheet1" and c(1) "B4".
                c = cellReference.Split("!")
                Dim formula As String = kvp.Value
                ' A leading "=" and then a leading "+" are stripped, so "=+A1*2" becomes "A1*2".
                If kvp.Value(0) = "=" Then
                    formula = kvp.Value.Remove(0, 1)
                End If
                If formula.StartsWith("+") Then
                    formula = formula.Substring(1, formula.Length - 1)
                Else
                End If
                ' The cell becomes "=(A1*2)"; otherwise an existing "=(B1)" becomes
                ' "=(B1)+(A1*2)".
                If ClearFormula = True Then
                    Globals.ThisAddIn.Application.Worksheets(c(0)).Range(c(1)).formula = ("=(" & formula & ")")
                Else
                    Globals.ThisAddIn.Application.Worksheets(c(0)).Range(c(1)).formula = Globals.ThisAddIn.Application.Worksheets(c(0)).Range(c(1)).formula & "+" & "(" & formula & ")"
                End If
                FormatDataFormulaComment(c(0), c(1))
            Next
            ' Cleared so the caller's entries are not applied again.
            dctFormula.Clear()
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw (ex)
        End Try
    End Sub

    Private Function IsDataFormulaExists(ByVal RepeatableGroupID As Integer) As Boolean
        Try
            ' The group ID is compared as quoted text.
            Dim sqlDeffFilter As String = "RepeatableGrid= '" & RepeatableGroupID & "'"
            Dim dtrFrmDef() As DataRow
            dtrFrmDef = dtFormulaData.Select(sqlDeffFilter)
            If dtrFrmDef.Length <> 0 Then
                Return True
            Else
                Return (False)
            End If
        Catch ex As Exception
            ' After logging and the message, the function returns the default False.
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Function
#End Region

End Class
