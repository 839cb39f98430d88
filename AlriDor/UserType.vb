''' <summary>
''' Lists user roles. Each DefaultValue equals its member's number, and Description holds the
''' display text.
''' </summary>
Public Enum UserType
    <ComponentModel.Description("No User Type Selected")> <ComponentModel.DefaultValue(0)> None = 0
    <ComponentModel.Description("Admin")> <ComponentModel.DefaultValue(1)> Admin = 1
    <ComponentModel.Description("Standard")> <ComponentModel.DefaultValue(2)> Standard = 2
End Enum
