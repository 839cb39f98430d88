' Stand-in for WPF's Binding and PropertyPath (PresentationFramework can't be loaded under Mono): the grid
' column's DataMemberBinding and its Path, as far as the grid settings read them.

Namespace System.Windows

    Public Class PropertyPath
        Public Sub New(path As String)
            Me.Path = path
        End Sub

        Public Property Path As String
    End Class

End Namespace

Namespace System.Windows.Data

    Public Class Binding
        Public Sub New(path As String)
            Me.Path = New System.Windows.PropertyPath(path)
        End Sub

        Public Property Path As System.Windows.PropertyPath
    End Class

End Namespace
