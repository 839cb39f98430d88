' Stand-in for Telerik UI for WPF's grid descriptors (Telerik.Windows.Controls.GridView): sorting, grouping
' and filtering by a column.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Telerik.Windows.Data

Namespace Telerik.Windows.Controls.GridView

    Public Class ColumnSortDescriptor
        Public Property Column As GridViewColumn
        Public Property SortDirection As ListSortDirection
    End Class

    Public Class ColumnGroupDescriptor
        Public Property Column As GridViewColumn
        Public Property SortDirection As ListSortDirection?
    End Class

    Public Interface IColumnFilterDescriptor
        ReadOnly Property Column As GridViewDataColumn
        ReadOnly Property FieldFilter As FieldFilterDescriptor
        ReadOnly Property DistinctFilter As DistinctValuesFilterDescriptor
    End Interface

    ''' <summary>
    ''' A column's filter: up to two conditions on its data member (unset until given a value), or
    ''' a list of the distinct values that pass.
    ''' </summary>
    Public Class ColumnFilterDescriptor
        Implements IColumnFilterDescriptor

        Public Sub New(column As GridViewDataColumn)
            Me.Column = column
            Me.FieldFilter = New FieldFilterDescriptor()
            Me.FieldFilter.Filter1.Member = column.GetDataMemberName()
            Me.FieldFilter.Filter2.Member = column.GetDataMemberName()
            Me.DistinctFilter = New DistinctValuesFilterDescriptor()
        End Sub

        Public ReadOnly Property Column As GridViewDataColumn Implements IColumnFilterDescriptor.Column
        Public ReadOnly Property FieldFilter As FieldFilterDescriptor Implements IColumnFilterDescriptor.FieldFilter
        Public ReadOnly Property DistinctFilter As DistinctValuesFilterDescriptor Implements IColumnFilterDescriptor.DistinctFilter
    End Class

    Public Class FieldFilterDescriptor
        Public ReadOnly Property Filter1 As New FilterDescriptor
        Public ReadOnly Property Filter2 As New FilterDescriptor
    End Class

    Public Class DistinctValuesFilterDescriptor
        Public ReadOnly Property FilterDescriptors As New Collection(Of FilterDescriptor)
    End Class

End Namespace
