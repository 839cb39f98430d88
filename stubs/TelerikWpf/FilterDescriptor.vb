' Stand-in for Telerik UI for WPF's data filtering (Telerik.Windows.Data): a filter condition on one data member.

Namespace Telerik.Windows.Data

    Public Enum FilterOperator
        IsEqualTo
        IsNotEqualTo
        IsLessThan
        IsGreaterThan
        StartsWith
        Contains
    End Enum

    Public Class FilterDescriptor

        ''' <summary>
        ''' The value of a condition that was never set; such a condition filters nothing.
        ''' </summary>
        Public Shared ReadOnly UnsetValue As New Object

        Public Property Member As String
        Public Property [Operator] As FilterOperator = FilterOperator.IsEqualTo
        Public Property Value As Object = UnsetValue

    End Class

End Namespace
