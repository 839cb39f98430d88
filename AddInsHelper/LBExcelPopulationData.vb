''' <summary>
''' Collects the LBField items for one population run. Add files each field either in the flat
''' FieldList or in the LBRepeatable registered for its group, and also gives it to each registered
''' LBFormula whose ID the field lists. Groups and formulas must be put into RepeatbleList and
''' FormulaList before their fields arrive, because Add only looks them up and never creates them.
''' </summary>
<Serializable()> Public Class LBExcelPopulationData

    Public FieldList As New Generic.List(Of LBField)
    Public RepeatbleList As New Dictionary(Of Integer, LBRepeatable)
    Public FormulaList As New Dictionary(Of Integer, LBFormula)

    Sub Add(ByVal item As LBField)
        Dim Repeatable As LBRepeatable = Nothing
        Dim Formula As LBFormula = Nothing
        ' A field whose group ID is above 0 but has no entry in RepeatbleList ends up in neither
        ' the group nor FieldList.
        If item.RepeatableGroupID > 0 Then
            If RepeatbleList.ContainsKey(item.RepeatableGroupID) Then
                Repeatable = RepeatbleList(item.RepeatableGroupID)
                Repeatable.Add(item)
            End If
        Else
            ''add to field list
            FieldList.Add(item)
        End If

        If item.FormulaID.Count > 0 Then
            Dim FormulaID As Integer
            ' Unknown formula IDs are skipped; a repeated ID adds the field to that formula twice.
            For Each FormulaID In item.FormulaID
                If FormulaList.ContainsKey(FormulaID) Then
                    Formula = FormulaList(FormulaID)
                    Formula.Add(item)
                End If
            Next
        End If
    End Sub

End Class
