' Shows the references of the currently selected page in a grid, joined to field names fetched
' from a web service, and lets the user filter them with four combo boxes. On load, AddRefToGrid
' builds a "Data" table inside the returned DataSet and links it to the "FaxFormFieldName" table
' by FaxDWPCode. PoplateFilterCombobox then fills each combo with the distinct column values,
' headed by an " ALL" entry. ApplyFilterToGrid turns the combo texts into a DataView row filter.
' The Ds field is shared by all of these, so filtering works only after AddRefToGrid has produced
' the "Data" table.
Imports PVPLibrary
Imports EvriFen

Public Class frmRefGrid
    Dim Ds As DataSet
    Dim join As DataRelation
    Private Sub frmRefGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "References in page " & objRENVIVAN.SelectedPageIndex & " of " & objRENVIVAN.Text
        lblPageNo.Text = objRENVIVAN.SelectedPageIndex

        Call AddRefToGrid()
        ' Ds is Nothing when the service returns nothing, and it has no "Data" table when the
        ' field-name table is missing or empty. In either case the combos stay unfilled, so
        ' filtering is skipped and reset is disabled.
        If Ds Is Nothing OrElse Not Ds.Tables.Contains("Data") Then
            btnResetFilter.Enabled = False
            Exit Sub
        End If
        Call PoplateFilterCombobox()

        ' Selects " ALL" in every combo and applies the resulting empty filter, so the grid first
        ' shows all rows.
        btnResetFilter_Click(sender, e)
        
    End Sub
    
    Private Sub btnResetFilter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnResetFilter.Click
        cmbFaxDWPCode.SelectedIndex = 0
        cmbFaxRowNumber.SelectedIndex = 0
        cmbValue.SelectedIndex = 0
        cmbOperation.SelectedIndex = 0
        Call ApplyFilterToGrid()
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub PoplateFilterCombobox()
        Dim drNewRefFilter As DataRow
        ' A temporary row of " ALL" values is inserted at position 0 so that it becomes the first
        ' distinct item of every combo. ApplyFilterToGrid compares against exactly " ALL",
        ' including the leading space.
        drNewRefFilter = Ds.Tables("Data").NewRow()
        drNewRefFilter("FaxDWPCode") = " ALL"
        drNewRefFilter("FaxRowNumber") = " ALL"
        drNewRefFilter("Value") = " ALL"
        drNewRefFilter("Operation") = " ALL"
        Ds.Tables("Data").Rows.InsertAt(drNewRefFilter, 0)

        Dim FilterTable As DataView = Ds.Tables("Data").DefaultView
        ' Each view item is a DataRowView read through late binding. Distinct collapses equal
        ' values using Equals. ToArray takes a snapshot, so the combos keep their items after the
        ' temporary row is removed.
        cmbFaxDWPCode.DataSource = FilterTable.Cast(Of Object).[Select](Function(row) row("FaxDWPCode")).Distinct().ToArray
        cmbFaxRowNumber.DataSource = FilterTable.Cast(Of Object).[Select](Function(row) row("FaxRowNumber")).Distinct().ToArray
        cmbValue.DataSource = FilterTable.Cast(Of Object).[Select](Function(row) row("Value")).Distinct().ToArray
        cmbOperation.DataSource = FilterTable.Cast(Of Object).[Select](Function(row) row("Operation")).Distinct().ToArray

        ' Removes the temporary row so it does not appear in the grid.
        Ds.Tables("Data").Rows.Remove(drNewRefFilter)

    End Sub

    Private Sub ApplyFilterToGrid()
        Dim strExpression As String = ""

        If cmbFaxDWPCode.Text.ToUpper <> " ALL" Then
            strExpression = "FaxDWPCode='" & cmbFaxDWPCode.Text.Replace("'", "''") & "' "
        End If

        If cmbFaxRowNumber.Text.ToUpper <> " ALL" Then
            ' Every clause after the first begins with "AND ", and a leading one is stripped
            ' below. For example, choosing only Value 5 builds "AND Value='5' " and then
            ' "Value='5' ". Doubling quotes keeps a value such as O'Neil a valid filter literal.
            strExpression = strExpression & "AND FaxRowNumber='" & cmbFaxRowNumber.Text.Replace("'", "''") & "' "
        End If

        If cmbValue.Text.ToUpper <> " ALL" Then
            strExpression = strExpression & "AND Value='" & cmbValue.Text.Replace("'", "''") & "' "
        End If

        If cmbOperation.Text.ToUpper <> " ALL" Then
            strExpression = strExpression & "AND Operation='" & cmbOperation.Text.Replace("'", "''") & "'"
        End If
        If (strExpression.StartsWith("AND ")) Then
            strExpression = strExpression.Substring(4)
        End If
        Dim dv As DataView
        ' An empty expression applies no filter, so every current row is shown.
        dv = New DataView(Ds.Tables("Data"), strExpression, "", DataViewRowState.CurrentRows)
        dgvReferences.DataSource = dv
        lblFilteredRefCnt.Text = dv.Count
    End Sub

    Private Sub AddRefToGrid()
        Dim RenvivanArr() As RENVIVANReference = objRENVIVAN.objSD.GetCurrentRENVIVANReferenceArr()
        Dim dtFaxFormField As DataTable
        Dim objMain As New DORLEVIKMainSupport
        Dim drNewRefRow As DataRow

        objMain.SetUrl = gstrWebServicePath
        objMain.Guid = strGUID
        objCookie = objMain.SetCookie(objCookie)
        ' The form ID is taken from the reference array element at index 1.
        Ds = objMain.GetFaxFormFieldName(objRENVIVAN.objEngagement.ID, CInt(RenvivanArr(1).FaxFormID), objRENVIVAN.objEngagement.TaxYear)
        If Ds Is Nothing Then
        Else
            If Not Ds.Tables.Contains("FaxFormFieldName") OrElse Ds.Tables("FaxFormFieldName").Rows.Count <= 0 Then
                Exit Sub
            End If


            dtFaxFormField = New DataTable()
            ' Clears any rows already in the grid before new data is bound.
            dgvReferences.Rows.Clear()
            dtFaxFormField.Columns.Add("FaxDWPCode", Type.GetType("System.String"))
            dtFaxFormField.Columns.Add("FaxRowNumber", Type.GetType("System.String"))
            dtFaxFormField.Columns.Add("Value", Type.GetType("System.String"))
            dtFaxFormField.Columns.Add("Operation", Type.GetType("System.String"))
            dtFaxFormField.Columns.Add("FaxFormID", Type.GetType("System.String"))
            dtFaxFormField.Columns.Add("FaxFormFieldID", Type.GetType("System.String"))
            dtFaxFormField.Columns.Add("PageID", Type.GetType("System.Int32"))
            dtFaxFormField.Columns.Add("ID", Type.GetType("System.Int32"))

            dtFaxFormField.TableName = "Data"
            Ds.Tables.Add(dtFaxFormField)
            ' Passing False creates no constraints, so "Data" rows whose code has no parent row
            ' are still allowed. For such rows the Parent.FaxFieldName expression yields no name.
            join = New DataRelation("Test", Ds.Tables("FaxFormFieldName").Columns("FaxDWPCode"), dtFaxFormField.Columns("FaxDWPCode"), False)
            Ds.Relations.Add(join)

            dtFaxFormField.Columns.Add("FaxFieldName", GetType(String), "Parent.FaxFieldName")
            ' Moves the derived field name to the second column of the grid.
            Ds.Tables("Data").Columns("FaxFieldName").SetOrdinal(1)

            For Each refRenvivan As RENVIVANReference In RenvivanArr
                ' Elements that are Nothing are skipped and get no row.
                If Not refRenvivan Is Nothing Then

                    drNewRefRow = Ds.Tables("Data").NewRow()

                    drNewRefRow("FaxDWPCode") = refRenvivan.FaxDWPCode
                    drNewRefRow("FaxRowNumber") = refRenvivan.FaxRowNumber
                    drNewRefRow("Value") = refRenvivan.Value
                    drNewRefRow("Operation") = refRenvivan.Operation
                    drNewRefRow("FaxFormID") = refRenvivan.FaxFormID
                    drNewRefRow("FaxFormFieldID") = refRenvivan.FaxFormFieldID
                    drNewRefRow("PageID") = refRenvivan.PageID
                    drNewRefRow("ID") = refRenvivan.ID
                    Ds.Tables("Data").Rows.Add(drNewRefRow)
                End If
            Next

            ' The total shown is the array length minus one, not the number of rows added.
            lblTotalRefCnt.Text = RenvivanArr.Count - 1
        End If

    End Sub

    ''' <summary>
    ''' A change in any of the four combos rebuilds the filter from all their current texts.
    ''' </summary>
    Private Sub cmb_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFaxDWPCode.SelectedIndexChanged, cmbFaxRowNumber.SelectedIndexChanged, cmbOperation.SelectedIndexChanged, cmbValue.SelectedIndexChanged
        Call ApplyFilterToGrid()
    End Sub

End Class
