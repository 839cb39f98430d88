' Plain data contract classes that hold the serialized pieces of a grid layout: per-column display
' state, filter conditions, and sort and group entries. A FilterSetting holds up to two field
' conditions plus a list of distinct-value conditions. Each of these is a FilterDescriptorSetting
' made of operator, member and value. Sort, group and filter entries identify their column by
' PropertyName, the data member name that RadGridViewSetting.LoadState matches against.
Imports System.Runtime.Serialization

Namespace SettingSupportClasses

    <Serializable(), DataContract(Namespace:="")>
    Public Class ColumnSetting
        <DataMember()> Public Property PropertyName As String
        <DataMember()> Public Property UniqueName As String
        <DataMember()> Public Property Header As Object

        ''' <summary>
        ''' Width and DisplayIndex are nullable so LoadState can tell an absent value from a real
        ''' one and leave the column alone.
        ''' </summary>
        <DataMember()> Public Property Width As Double?
        <DataMember()> Public Property DisplayIndex As Integer?

        <DataMember()> Public Property IsVisible As Boolean


        ''' <summary>
        ''' Equality here looks only at PropertyName. This is an overload, not an override, so only
        ''' calls with a ColumnSetting-typed argument reach it.
        ''' </summary>
        Public Overloads Function Equals(obj As ColumnSetting) As Boolean
            If Me.PropertyName = obj.PropertyName Then
                Return (True)
            Else
                Return (False)
            End If

        End Function

    End Class

    <Serializable(), DataContract(Namespace:="")>
    Public Class FilterSetting

        <DataMember()> Public Property PropertyName As String

        <DataMember()> Public Property Filter1 As FilterDescriptorSetting
        <DataMember()> Public Property Filter2 As FilterDescriptorSetting

        ''' <summary>
        ''' The list starts empty on construction, so SaveState can add distinct values to it
        ''' directly.
        ''' </summary>
        <DataMember()> Public Property SelectedDistinctValues As New System.Collections.Generic.List(Of FilterDescriptorSetting)

    End Class

    <Serializable(), DataContract(Namespace:="")>
    Public Class FilterDescriptorSetting
        <DataMember()> Public Property [Operator] As Telerik.Windows.Data.FilterOperator
        <DataMember()> Public Property Member As String
        ''' <summary>
        ''' Value is typed as Object because it holds whatever value the grid's filter descriptor
        ''' carried.
        ''' </summary>
        <DataMember()> Public Property Value As Object

    End Class

    <Serializable(), DataContract(Namespace:="")>
    Public Class SortSetting

        <DataMember()> Public Property PropertyName As String
        <DataMember()> Public Property SortDirection As System.ComponentModel.ListSortDirection

    End Class

    <Serializable(), DataContract(Namespace:="")>
    Public Class GroupSetting

        <DataMember()> Public Property PropertyName As String
        <DataMember()> Public Property SortDirection As System.ComponentModel.ListSortDirection
        <DataMember()> Public Property DisplayAggregationFunction As Integer?

    End Class



End Namespace
