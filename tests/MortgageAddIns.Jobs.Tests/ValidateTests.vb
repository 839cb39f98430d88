Imports Xunit
Imports XL = Microsoft.Office.Interop.Excel

''' <summary>
''' Job 4, Validate: the ribbon's Validate button checks the template's LB fields and shows frmMessage: a cell that
''' holds two fields is not valid, a template of single fields is.
''' </summary>
<Collection("Jobs")>
Public Class ValidateTests

    Private ReadOnly f As JobsFixture

    Public Sub New(fixture As JobsFixture)
        f = fixture
    End Sub

    Private Function Validate() As String
        Dim shown As String = Nothing
        f.PlayUser(Sub() f.Host.Click(f.Host.RibbonControl("Validate")),
                   Sub(form, messages)
                       If form.Name = "frmMessage" AndAlso f.Once(form) Then
                           shown = JobsFixture.Find(Of Label)(form, "lblMessage").Text
                           JobsFixture.Press(form, "Button2")
                       End If
                   End Sub)
        Return shown
    End Function

    <Fact>
    Public Sub ValidateListsACellOfTwoFieldsAndPassesSingleFields()
        f.Run(
            Sub()
                f.Logout()
                Dim book = f.OpenBook()
                Assert.Empty(f.Login("admin@demo.example", "Admin#2015"))
                Dim sheet As XL.Worksheet = book.ActiveSheet
                sheet.Range("B2").Value = "LB(""W2.001_CY"")"
                sheet.Range("B3").Value = "LB(""W2.001_CY"")+LB(""W2.002_CY"")"
                Assert.Equal("Data is not valid. Please Correct.", Validate())
                sheet.Range("B3").Value = "LB(""W2.002_CY"")"
                Assert.StartsWith("Data is Valid.", Validate())
                book.Close(False)
            End Sub)
    End Sub

End Class
