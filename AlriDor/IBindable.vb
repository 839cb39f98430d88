''' <summary>
''' Exposes a class's column-to-property binder strings and the bindings parsed from them.
''' </summary>
Public Interface IBindable
    Function GetBinders() As System.Collections.Generic.List(Of String)
    Function GetBindings() As System.Collections.ObjectModel.ObservableCollection(Of DataToClassBinding)
End Interface
