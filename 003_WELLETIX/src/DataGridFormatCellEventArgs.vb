''' <summary>
''' Handler signature for cell formatting; sender is untyped, e carries the arguments.
''' </summary>
Public Delegate Sub FormatCellEventHandler( _
            ByVal sender As Object, _
            ByVal e As DataGridFormatCellEventArgs)
