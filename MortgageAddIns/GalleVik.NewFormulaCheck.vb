' Tests whether a cell-like object holds a formula and, if it does, tokenizes it with
' ExcelFormulaParser. Range endpoints are appended to dsCelladdress, with the preceding sheet
' prefix when there is one, and text literals are appended to dsCellData as LB("..."). Each write
' fills the last slot and then grows the array by one, so both arrays must already hold at least
' one element.
Imports ExcelFormulaParser

Partial Public Class GalleVik
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    Public dsCelladdress() As String
    Public dsCellData() As String
    Public isAddress As Boolean

    Private Function IsNewformula(obj As Object) As Boolean

        Try
            If obj.Formula.ToString().StartsWith("=") Then

                Dim formula = New ExcelFormula(obj.Formula)

                Dim sheet As String = Nothing
                Dim tokens As New List(Of ExcelFormulaToken)(formula)
                For index As Integer = 0 To tokens.Count - 1
                    If tokens(index).Subtype = ExcelFormulaTokenSubtype.Sheet Then
                        sheet = tokens(index).Value

                    ElseIf tokens(index).Subtype = ExcelFormulaTokenSubtype.Range Then
                        ' A range token such as A1:B3 yields A1 and B3, and a single cell yields
                        ' one entry.
                        Dim cells = tokens(index).Value.Split(":")

                        For i As Integer = 0 To cells.Length - 1
                            If sheet IsNot Nothing Then
                                cells(i) = sheet & "!" & cells(i)
                            End If

                            dsCelladdress(dsCelladdress.Length - 1) = cells(i)
                            Array.Resize(dsCelladdress, dsCelladdress.Length + 1)
                        Next
                        isAddress = True

                    ElseIf tokens(index).Subtype = ExcelFormulaTokenSubtype.Text Then

                        ' The literal "<>" is not collected.
                        If tokens(index).Value <> "<>" Then
                            dsCellData(dsCellData.Length - 1) = "LB(" & Char.ToString(Chr(34)) & tokens(index).Value & Char.ToString(Chr(34)) & ")"
                            Array.Resize(dsCellData, dsCellData.Length + 1)
                            isAddress = False
                        End If

                    ElseIf tokens(index).Subtype = ExcelFormulaTokenSubtype.Stop Then

                        ' Clearing the sheet here keeps its prefix off references that come later.
                        sheet = Nothing

                    End If
                Next

                ' The per-token isAddress values are overridden here: the result is True whenever
                ' any address was stored at all.
                If dsCelladdress(0) IsNot Nothing Then
                    isAddress = True
                Else
                    isAddress = False
                End If


                Return True
            Else
                Return False
            End If


        Catch ex As Exception
            ' After logging and showing the error, the function returns False by default.
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try

    End Function

End Class
