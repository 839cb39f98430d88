Imports Xunit
Imports XL = Microsoft.Office.Interop.Excel

''' <summary>
''' Job 5, Upload (Manage Template): the workbook's bytes, its template design and its cells reach AddInsService.svc;
''' uploading the same workbook again asks whether to replace it.
''' </summary>
<Collection("Jobs")>
Public Class UploadTests

    ''' <summary>
    ''' The fixture shared by the Jobs collection, holding the host, the login and the server's
    ''' in-memory store.
    ''' </summary>
    Private ReadOnly f As JobsFixture

    Public Sub New(fixture As JobsFixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub TheWorkbookAndItsDesignReachTheServerAndASecondUploadAsksToReplace()
        f.Run(
            Sub()
                f.Logout()
                Dim book = f.OpenBook()
                ' The name is read before the upload, which saves and reopens the workbook; the
                ' later steps therefore use ActiveWorkbook instead of book.
                Dim name = book.Name
                Assert.Empty(f.Login("admin@demo.example", "Admin#2015"))
                Dim sheet As XL.Worksheet = book.ActiveSheet
                sheet.Range("B2").Value = "LB(""W2.001.CY"")"
                sheet.Range("B4").Formula = "=B2*2"
                Dim shown = f.PlayUser(Sub() f.Host.Click(f.Host.RibbonControl("Upload")))
                Assert.Equal({IO.Path.GetFileNameWithoutExtension(name) & " is uploaded successfully"}, shown)

                Dim store = f.Server.Store.Data
                Dim template = store.Tables("Templates").Select("TemplateName='" & name & "'").Single()
                ' FilePath points to the server's stored copy, which must match the reopened file
                ' byte for byte.
                Dim saved = IO.File.ReadAllBytes(CStr(template("FilePath")))
                Assert.Equal(IO.File.ReadAllBytes(f.Host.ExcelApplication.ActiveWorkbook.FullName), saved)
                Dim cells = store.Tables("TemplateCells").Select("TemplateID=" & template("TemplateID").ToString())
                Assert.Contains(cells, Function(c) c("CellAddress").ToString() = "B2" AndAlso c("CellData").ToString() = "LB(""W2.001.CY"")")

                ' Answering No to the replace prompt must end the upload, so that prompt is the
                ' only message shown.
                shown = f.PlayUser(Sub() f.Host.Click(f.Host.RibbonControl("Upload")), answer:=Function(text) "No")
                Assert.Contains("Do you want to replace it", shown(0))
                Assert.Equal(1, shown.Count)
                f.Host.ExcelApplication.ActiveWorkbook.Close(False)
            End Sub)
    End Sub

End Class
