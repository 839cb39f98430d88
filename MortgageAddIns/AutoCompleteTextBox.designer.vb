Partial Class AutoCompleteTextbox
    Inherits System.Windows.Forms.TextBox

End Class
