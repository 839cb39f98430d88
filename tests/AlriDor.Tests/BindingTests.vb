Imports AlriDor
Imports Xunit

Public Class BindingTests

    <Theory>
    <InlineData(GetType(User))>
    <InlineData(GetType(SubmissionFile))>
    <InlineData(GetType(SubmissionOutput))>
    Public Sub GetBindingsYieldsOneBindingPerBinderOntoARealProperty(recordType As Type)
        ' Each theory row names a record type that must have a parameterless constructor and
        ' implement IBindable; otherwise CreateInstance or the cast throws before any assertion
        ' runs.
        Dim record = DirectCast(Activator.CreateInstance(recordType), IBindable)
        Dim binders = record.GetBinders()
        Dim bindings = record.GetBindings()

        Assert.Equal(binders.Count, bindings.Count)
        For i As Integer = 0 To binders.Count - 1
            ' Binders and bindings pair by index. Binder i must begin with "{" plus binding i's
            ' column, a colon and its property, so the IsLocked binding's binder begins
            ' "{IsLocked:IsUserLocked".
            Assert.StartsWith("{" & bindings(i).ColumnName & ":" & bindings(i).PropertyName, binders(i))
            ' GetProperty returns Nothing when the named public property is missing, so every
            ' binding must target a real property.
            Assert.NotNull(recordType.GetProperty(bindings(i).PropertyName))
        Next
        ' Built once per record, then handed out again.
        Assert.Same(bindings, record.GetBindings())
    End Sub

    <Fact>
    Public Sub FourPartBinderIsReadAsABooleanColumnWithItsTrueValue()
        Dim bindings = New User().GetBindings()
        ' Single throws unless exactly one binding reads the IsLocked column.
        Dim locked = bindings.Single(Function(b) b.ColumnName = "IsLocked")

        Assert.Equal("IsUserLocked", locked.PropertyName)
        ' This binding alone is parsed as a boolean, with "1" as the stored value that counts as
        ' true.
        Assert.True(locked.ParseAsBoolean)
        Assert.Equal("1", locked.TrueValue)
        ' Two-part binders stay plain columns.
        Assert.All(bindings.Where(Function(b) b IsNot locked), Sub(b)
                                                                   Assert.False(b.ParseAsBoolean)
                                                                   Assert.Null(b.TrueValue)
                                                               End Sub)
    End Sub

End Class
