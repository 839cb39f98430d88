Imports WELLETIX
Imports Xunit

''' <summary>
''' The entry rules the input controls apply to a typed value before it is stored in its reference.
''' </summary>
<Collection("CommonCode")>
Public Class FieldCheckTests

    ''' <summary>
    ''' Each row gives the typed text, the field's format and what the routine leaves in the
    ''' TextBox, which is rewritten in place. Bare digits get slashes ("01022023" becomes
    ''' "01/02/2023"), and a one-digit month or day is padded ("1/2/2023" becomes "01/02/2023"). The
    ''' row "99999999" ends as "VARIOUS".
    ''' </summary>
    <Theory>
    <InlineData("01022023", "MM/DD/YYYY", "01/02/2023")>
    <InlineData("1/2/2023", "MM/DD/YYYY", "01/02/2023")>
    <InlineData("012023", "MM/YYYY", "01/2023")>
    <InlineData("1/23", "MM/YY", "01/23")>
    <InlineData("99999999", "MM/DD/YYYY", "VARIOUS")>
    Public Sub TypedDatesAreStoredInTheFieldsForm(ByVal strTyped As String, ByVal strForm As String, ByVal strStored As String)
        Using txt As New TextBox With {.Text = strTyped}
            Select Case strForm
                Case "MM/DD/YYYY"
                    ' The three routines take the same arguments after sender and event args (1,
                    ' 2011, True) and differ only in the format they enforce.
                    CommonCode.DoDateValidation(txt, EventArgs.Empty, 1, 2011, True)
                Case "MM/YYYY"
                    CommonCode.DoDateMMYYYYValidation(txt, EventArgs.Empty, 1, 2011, True)
                Case Else
                    CommonCode.DoDateMMYYValidation(txt, EventArgs.Empty, 1, 2011, True)
            End Select
            Assert.Equal(strStored, txt.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DatesTheCalendarDoesNotHaveAreRefused()
        ' Feb 30 is refused, but a leading minus on a real date still passes.
        Assert.False(CommonCode.IsValidStringDate("02/30/2023"))
        Assert.True(CommonCode.IsValidStringDate("-02/28/2023"))
        ' The second argument says what the part after the slash is. With "DD", "02/30" is read as
        ' month and day and fails. With "YY", 13 is read as a month and fails.
        Assert.False(CommonCode.CheckMMYYDate("02/30", "DD"))
        Assert.False(CommonCode.CheckMMYYDate("13/12", "YY"))
        Assert.False(CommonCode.CheckMMYYYYDate("00/2023"))
        Assert.False(CommonCode.CheckVarDate("VARIOUS", 1, False))
    End Sub

    <Fact>
    Public Sub AmountsAndQuantitiesAreGroupedByThousands()
        ' FormatAmt removes "$" and existing commas and groups by thousands. A value with a
        ' fraction is padded to two decimals ("1,234.50"), and a whole number gets none. Passing
        ' False keeps all three decimals, and text that is not a number comes back unchanged.
        Assert.Equal("1,234", CommonCode.FormatAmt("1234"))
        Assert.Equal("1,234.50", CommonCode.FormatAmt("$1,234.5"))
        Assert.Equal("1,234.125", CommonCode.FormatAmt("1234.125", False))
        Assert.Equal("On File", CommonCode.FormatAmt("On File"))
    End Sub
End Class
