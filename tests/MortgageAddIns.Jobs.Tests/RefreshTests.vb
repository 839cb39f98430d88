Imports Microsoft.Office.Core
Imports Telerik.WinControls.UI
Imports Xunit
Imports XL = Microsoft.Office.Interop.Excel

''' <summary>
''' Job 8, Refresh: the interval worker's check finds output data on AddInsService.svc newer than the workbook's
''' SubmissionQueueID and shows the refresh pane; its Refresh button adds the new document's fields (and a block of its
''' repeatable group), writes the formulas anew, the comments and the document lists, and takes the new SubmissionQueueID.
''' </summary>
<Collection("Jobs")>
Public Class RefreshTests

    Private ReadOnly f As JobsFixture

    Public Sub New(fixture As JobsFixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub NewerOutputDataShowsThePaneAndEachRefreshWritesTheWorkbook()
        f.Run(
            Sub()
                f.Logout()
                Dim book = f.Host.OpenWorkbook(OutputBook())
                Assert.Empty(f.Login("user@demo.example", "User#2015"))
                Dim pane = f.Host.TaskPanes().Where(Function(p) p.Title = "Information").Last()
                Dim refresh = JobsFixture.Find(Of RadButton)(pane.Control, "btnRefreshData")
                Assert.False(pane.Visible)
                f.IntervalTick()
                Assert.True(pane.Visible)
                Dim shown = f.PlayUser(Sub() refresh.PerformClick())
                Assert.Empty(shown)
                Dim sheet As XL.Worksheet = book.Worksheets("Sheet1")
                Assert.Equal({52000.0, 6100.0, 127.91, 52127.91}, {"B2", "B3", "B4", "B6"}.Select(Function(a) CDbl(sheet.Range(a).Value)))
                Assert.Equal("=52000.00+127.91", sheet.Range("B6").Formula)
                Assert.StartsWith("Value : 127.91", sheet.Range("B4").Comment.Text())
                Assert.EndsWith("=125.40+2.51", sheet.Range("B4").Comment.Text().Split({vbCr, vbLf}, StringSplitOptions.None)(0))
                For Each a In {"B4", "B6"}
                    Assert.Contains("Value: 2.51", sheet.Range(a).Comment.Text())
                    Assert.Contains("File: INT-2015-B.pdf, PageNo: 1", sheet.Range(a).Comment.Text())
                Next
                Assert.Contains("Value: 52000.00", sheet.Range("B6").Comment.Text())
                Assert.Equal("=Sheet1!$A$11:$B$11", book.Names.Item("LB_RG_Interest_20_2_2").RefersTo)
                Assert.Equal({"Interest", "2.51", "Total"}, {"A11", "B11", "A13"}.Select(Function(a) CStr(sheet.Range(a).Value)))
                Assert.Contains("File: INT-2015-B.pdf, PageNo: 1", sheet.Range("B11").Comment.Text())
                Dim cover As XL.Worksheet = book.Worksheets("Cover Page")
                Assert.Equal({"1. W2-2015.pdf", "2. INT-2015-B.pdf", "1. 1099-DIV 2015"}, {"LBDoc1", "LBDoc2", "LBMissingDoc1"}.Select(Function(n) CStr(cover.Range(n).Value)))
                Assert.Equal("Dividends reported on the 2015 return", cover.Range("LBMissingDoc1").Comment.Text())
                Assert.Equal("2", CStr(book.CustomDocumentProperties("SubmissionQueueID").Value))
                Assert.Empty(f.PlayUser(Sub() refresh.PerformClick()))
                f.IntervalTick()
                Assert.False(pane.Visible)
                Dim added = AddSubmission()
                Try
                    f.IntervalTick()
                    Assert.True(pane.Visible)
                    Assert.Empty(f.PlayUser(Sub() refresh.PerformClick()))
                    Assert.Equal(130.91, CDbl(sheet.Range("B4").Value))
                    Assert.Equal("=Sheet1!$A$12:$B$12", book.Names.Item("LB_RG_Interest_20_3_3").RefersTo)
                    Assert.True(refresh.Enabled)
                    Assert.Equal(CStr(added(0)("SubmissionQueueID")), CStr(book.CustomDocumentProperties("SubmissionQueueID").Value))
                    ' A value that is no number: the formula cell's sum says so too, rather than writing what it summed before it.
                    added.AddRange(AddSubmission("n/a"))
                    f.IntervalTick()
                    Dim notANumber = Assert.Throws(Of FormatException)(Function() Convert.ToDecimal("n/a")).Message
                    Assert.Contains(notANumber, f.PlayUser(Sub() refresh.PerformClick()))
                Finally
                    For Each row In added
                        row.Delete()
                    Next
                End Try
                book.Close(False)
            End Sub)
    End Sub

    ''' <summary>A newer submission of application 501 reaches the stand-in with its output: submission 2's fields and
    ''' one more 1099-INT (3.00, or the value given) read from a file of its own. Its rows are returned, the submission's first.</summary>
    Private Function AddSubmission(Optional value As String = "3.00") As List(Of DataRow)
        Dim store = f.Server.Store
        Dim added As New List(Of DataRow)
        SyncLock store
            Dim queue = store.NextID("Submissions", "SubmissionQueueID")
            Dim file = store.NextID("Files", "ApplicationFileID")
            added.Add(store.Data.Tables("Submissions").Rows.Add(queue, 501, 5, 0, False, 1, False, True, False, 1, 1))
            added.Add(store.Data.Tables("Files").Rows.Add(file, 501, "INT-2015-C.pdf", "pdf", 1))
            Dim output = store.Data.Tables("OutputFields")
            Dim rows = output.Select("SubmissionQueueID=2").ToList()
            rows.Add(rows.Last()) ' imported twice: the second copy becomes the new document's 1099-INT below
            For Each row In rows
                output.ImportRow(row)
                added.Add(output.Rows(output.Rows.Count - 1))
                added.Last()("SubmissionQueueID") = queue
            Next
            added.Last()("ApplicationFaxFormFieldID") = 14
            added.Last()("ApplicationFaxFormID") = 204
            added.Last()("ApplicationFaxFormSetID") = 3
            added.Last()("ApplicationFileID") = file
            added.Last()("FFValue") = value
        End SyncLock
        Return added
    End Function

    ''' <summary>The output workbook of application 501 as submission 1 left it: its fields and formula cells named
    ''' as the template design gives them, the cover page's document lists, the loan's custom properties.</summary>
    Private Function OutputBook() As String
        Dim file = IO.Path.Combine(f.Folder, "Output501.xlsx")
        Dim maker As New XL.Application()
        Dim book = maker.Workbooks.Add()
        Dim sheet As XL.Worksheet = book.Worksheets(1)
        sheet.Name = "Sheet1"
        sheet.Range("B2").Value = 52000
        sheet.Range("B3").Value = 6100
        sheet.Range("B4").Value = 125.4
        sheet.Range("B2").AddComment("Value: 52000.00" & vbLf & "File: W2-2015.pdf, PageNo: 1" & vbLf & "Form Type: W-2" & vbLf & "Wages, tips, other compensation")
        sheet.Range("B3").AddComment("Value: 6100.00" & vbLf & "File: W2-2015.pdf, PageNo: 1" & vbLf & "Form Type: W-2" & vbLf & "Federal income tax withheld")
        sheet.Range("B4").AddComment("Value: 125.40" & vbLf & "File: W2-2015.pdf, PageNo: 2" & vbLf & "Form Type: 1099-INT" & vbLf & "Interest income")
        sheet.Range("B6").Formula = "=52000.00+125.40"
        sheet.Range("A10").Value = "Interest"
        sheet.Range("B10").Value = 125.4
        sheet.Range("B10").AddComment(sheet.Range("B4").Comment.Text())
        book.Names.Add("LB_RG_Interest_20_1_1", "=Sheet1!$A$10:$B$10")
        sheet.Range("A12").Value = "Total"
        sheet.Range("B6").AddComment(sheet.Range("B2").Comment.Text() & vbLf & sheet.Range("B4").Comment.Text())
        book.Names.Add("LB_FC_W2.001.CY", "=Sheet1!$B$2")
        book.Names.Add("LB_FC_W2.002.CY", "=Sheet1!$B$3")
        book.Names.Add("LB_FC_INT.001.CY", "=Sheet1!$B$4")
        book.Names.Add("LBF_1", "=Sheet1!$B$6")
        Dim cover As XL.Worksheet = book.Worksheets.Add()
        cover.Name = "Cover Page"
        cover.Range("A1").Value = "Documents"
        book.Names.Add("DocumentList", "='Cover Page'!$A$1")
        cover.Range("A4").Value = "Missing documents"
        book.Names.Add("MissingDocs", "='Cover Page'!$A$4")
        book.CustomDocumentProperties.Add("SPLBFileID", False, MsoDocProperties.msoPropertyTypeString, "LBF-2015-0501")
        book.CustomDocumentProperties.Add("SubmissionQueueID", False, MsoDocProperties.msoPropertyTypeString, "1")
        book.SaveAs(file)
        book.Close(False)
        Return file
    End Function

End Class
