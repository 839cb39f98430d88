Imports Telerik.WinControls.UI
Imports Xunit
Imports XL = Microsoft.Office.Interop.Excel

''' <summary>
''' Job 7, View Forms: FrmView shows the loan application's current and prior year forms from AddInsService.svc; OK
''' writes the view-form sheets into the workbook.
''' </summary>
<Collection("Jobs")>
Public Class ViewFormsTests

    Private ReadOnly f As JobsFixture

    Public Sub New(fixture As JobsFixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub ViewFormsShowsBothYearsAndOKWritesTheViewSheets()
        f.Run(
            Sub()
                f.Logout()
                Dim book = f.OpenBook("SPLBFileID=LBF-2015-0501")
                Assert.Empty(f.Login("user@demo.example", "User#2015"))
                Dim current As String = Nothing, prior As String = Nothing
                Dim shown = f.PlayUser(Sub() f.Host.Click(f.Host.RibbonControl("View Forms")),
                                       Sub(form, messages)
                                           If form.Name = "FrmView" AndAlso f.Once(form) Then
                                               current = String.Join(",", JobsFixture.Find(Of RadTreeView)(form, "RadCrFaxFormtreeview").Nodes.Cast(Of RadTreeNode)().Select(Function(n) n.Text))
                                               prior = String.Join(",", JobsFixture.Find(Of RadTreeView)(form, "RadPrFaxFormtreeview").Nodes.Cast(Of RadTreeNode)().Select(Function(n) n.Text))
                                               JobsFixture.Press(form, "btnSave")
                                           End If
                                       End Sub)
                Assert.Empty(shown)
                Assert.Equal("Tax Forms", current)
                Assert.Equal("Tax Forms", prior)
                Dim viewSheet As XL.Worksheet = book.Worksheets("ViewFormStructureSheet")
                Assert.Equal(XL.XlSheetVisibility.xlSheetHidden, viewSheet.Visible)
                book.Close(False)
            End Sub)
    End Sub

End Class
