Imports System.Runtime.Serialization

Namespace SettingSupportClasses

    <Serializable(), DataContract(Namespace:="")>
    Public Class ColumnSetting
        Public Property PropertyName As String
        Public Property UniqueName As String
        Public Property Header As Object

        ''' <summary>
        ''' Null means no value was recorded, and LoadState then leaves the column's width or
        ''' position unchanged.
        ''' </summary>
        Public Property Width As Double?
        Public Property DisplayIndex As Integer?

        Public Property IsVisible As Boolean


        ''' <summary>
        ''' Two settings count as equal when they bind the same property, whatever their width,
        ''' position or visibility. This is an overload, not an override, so collections using the
        ''' default comparer do not call it.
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

        Public Property PropertyName As String

        ''' <summary>
        ''' Each is Nothing when that condition was unset at save time.
        ''' </summary>
        Public Property Filter1 As FilterDescriptorSetting
        Public Property Filter2 As FilterDescriptorSetting

        Public Property SelectedDistinctValues As New System.Collections.Generic.List(Of FilterDescriptorSetting)

    End Class

    <Serializable(), DataContract(Namespace:="")>
    Public Class FilterDescriptorSetting
        ''' <summary>
        ''' Bracketed because Operator is a reserved word in Visual Basic.
        ''' </summary>
        Public Property [Operator] As Telerik.Windows.Data.FilterOperator
        Public Property Member As String
        Public Property Value As Object

    End Class

    <Serializable(), DataContract(Namespace:="")>
    Public Class SortSetting

        Public Property PropertyName As String
        Public Property SortDirection As System.ComponentModel.ListSortDirection

    End Class

    <Serializable(), DataContract(Namespace:="")>
    Public Class GroupSetting

        Public Property PropertyName As String
        Public Property SortDirection As System.ComponentModel.ListSortDirection
        Public Property DisplayAggregationFunction As Integer?

    End Class



End Namespace
