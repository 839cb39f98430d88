' Stand-in for Telerik UI for WPF's grid (Telerik.Windows.Controls.RadGridView and its columns), without WPF:
' the columns in their display order, the frozen column count and the sort, group and filter descriptors.
Imports System.Collections.ObjectModel
Imports Telerik.Windows.Controls.GridView

Namespace Telerik.Windows.Controls

    Public Class RadGridView

        Public Sub New()
            Me.Columns = New GridViewColumnCollection()
        End Sub

        Public ReadOnly Property Columns As GridViewColumnCollection
        Public Property FrozenColumnCount As Integer
        Public ReadOnly Property SortDescriptors As New Collection(Of ColumnSortDescriptor)
        Public ReadOnly Property GroupDescriptors As New Collection(Of ColumnGroupDescriptor)
        Public ReadOnly Property FilterDescriptors As New Collection(Of IColumnFilterDescriptor)

        ''' <summary>
        ''' Descriptor changes made before the returned object is disposed count as one change. This
        ''' grid holds no rows, so there is nothing to re-sort or re-filter when it is disposed.
        ''' </summary>
        Public Function DeferRefresh() As IDisposable
            Return New RefreshDeferral()
        End Function

        Private Class RefreshDeferral
            Implements IDisposable

            Public Sub Dispose() Implements IDisposable.Dispose
            End Sub
        End Class

    End Class

    ''' <summary>
    ''' A column added goes last in the display order; changing one column's DisplayIndex shifts
    ''' the columns between its old and new place by one.
    ''' </summary>
    Public Class GridViewColumnCollection
        Inherits Collection(Of GridViewColumn)

        Protected Overrides Sub InsertItem(index As Integer, item As GridViewColumn)
            item.Owner = Me
            item.DisplayIndexValue = Me.Count
            MyBase.InsertItem(index, item)
        End Sub

        Friend Sub Move(column As GridViewColumn, newIndex As Integer)
            newIndex = Math.Max(0, Math.Min(newIndex, Me.Count - 1))
            Dim oldIndex = column.DisplayIndexValue
            For Each other In Me
                If other Is column Then Continue For
                If newIndex < oldIndex AndAlso other.DisplayIndexValue >= newIndex AndAlso other.DisplayIndexValue < oldIndex Then
                    other.DisplayIndexValue += 1
                ElseIf newIndex > oldIndex AndAlso other.DisplayIndexValue > oldIndex AndAlso other.DisplayIndexValue <= newIndex Then
                    other.DisplayIndexValue -= 1
                End If
            Next other
            column.DisplayIndexValue = newIndex
        End Sub

    End Class

    Public Structure GridViewLength
        Public Sub New(value As Double)
            Me.Value = value
        End Sub

        Public ReadOnly Property Value As Double
    End Structure

    Public MustInherit Class GridViewColumn

        Friend Owner As GridViewColumnCollection
        Friend DisplayIndexValue As Integer
        Private _UniqueName As String

        Public Overridable Property UniqueName As String
            Get
                Return _UniqueName
            End Get
            Set(value As String)
                _UniqueName = value
            End Set
        End Property

        Public Property Header As Object
        Public Property IsVisible As Boolean = True
        Public Property Width As New GridViewLength(100)

        ''' <summary>
        ''' With no layout pass here, the width the column occupies is the width it was given.
        ''' </summary>
        Public ReadOnly Property ActualWidth As Double
            Get
                Return Me.Width.Value
            End Get
        End Property

        Public Property DisplayIndex As Integer
            Get
                Return DisplayIndexValue
            End Get
            Set(value As Integer)
                If Owner Is Nothing Then
                    DisplayIndexValue = value
                Else
                    Owner.Move(Me, value)
                End If
            End Set
        End Property

    End Class

    Public MustInherit Class GridViewBoundColumnBase
        Inherits GridViewColumn

        Public Property DataMemberBinding As System.Windows.Data.Binding

        Public Function GetDataMemberName() As String
            If DataMemberBinding Is Nothing OrElse DataMemberBinding.Path Is Nothing Then Return Nothing
            Return DataMemberBinding.Path.Path
        End Function

        ''' <summary>
        ''' A bound column with no name of its own is named after its data member.
        ''' </summary>
        Public Overrides Property UniqueName As String
            Get
                Return If(String.IsNullOrEmpty(MyBase.UniqueName), GetDataMemberName(), MyBase.UniqueName)
            End Get
            Set(value As String)
                MyBase.UniqueName = value
            End Set
        End Property

    End Class

    Public Class GridViewDataColumn
        Inherits GridViewBoundColumnBase
    End Class

End Namespace
