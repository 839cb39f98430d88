''' <summary>
''' Keeps a DataSet of drop-down values and returns a view over only those rows of its first table
''' whose ParameterID equals a given code.
''' </summary>
Public Class DropDownList
    Dim DropDownDataSet As New DataSet
    Public RowFilt As String
    Public Sub New(ByVal argDDDataSet As DataSet)
        DropDownDataSet = argDDDataSet
    End Sub
    Public Function GetDDDataView(ByVal argDWPCode As String) As DataView
        Dim drSel() As DataRow
        Dim ddDs As New DataSet
        Dim dtSel As DataTable
        dtSel = DropDownDataSet.Tables(0).Clone
        ddDs.Tables.Add(dtSel)
        ' Single quotes are doubled so the code stays inside the quoted filter literal, for
        ' example O'Neil becomes 'O''Neil'.
        drSel = DropDownDataSet.Tables(0).Select("ParameterID = '" & Replace(argDWPCode, "'", "''") & "'")
        Dim i As Integer
        For i = 0 To drSel.Length - 1
            dtSel.ImportRow(drSel(i))
        Next
        Return ddDs.Tables(0).DefaultView
    End Function
End Class
