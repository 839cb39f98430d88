Imports Xunit

''' <summary>
''' Job 6, Add Document: frmAddNewDocs lists the picked files (AddFileToList, what the file dialog's choice feeds);
''' Submit sends them to AddInsService.svc, which keeps both files' bytes, the file count and the submission; the
''' application is then in process, and a second Add Document is refused with nothing sent.
''' </summary>
<Collection("Jobs")>
Public Class AddDocumentTests

    Private ReadOnly f As JobsFixture

    Public Sub New(fixture As JobsFixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub TwoPickedFilesReachTheServerInFullThenTheApplicationInProcessRefusesMore()
        f.Run(
            Sub()
                f.Logout()
                Dim book = f.OpenBook("SPLBFileID=LBF-2015-0501")
                Assert.Empty(f.Login("user@demo.example", "User#2015"))
                Dim first = IO.Path.Combine(f.Folder, "paystub.pdf"), second = IO.Path.Combine(f.Folder, "w2-2014.pdf")
                IO.File.WriteAllBytes(first, Enumerable.Range(0, 3000).Select(Function(i) CByte(i Mod 251)).ToArray())
                ' The second is exactly one 1 MiB chunk long.
                IO.File.WriteAllBytes(second, Enumerable.Range(0, 1024 * 1024).Select(Function(i) CByte(i Mod 7)).ToArray())
                Dim told As New List(Of String)
                Dim addDocument = Function(files As String()) f.PlayUser(
                    Sub() f.Host.Click(f.Host.RibbonControl("Add Document")),
                    Sub(form, messages)
                        If form.Name = "frmAddNewDocs" AndAlso f.Once(form) Then
                            For Each picked In files
                                form.GetType().GetMethod("AddFileToList", {GetType(String), GetType(String)}).Invoke(form, {picked, "0"})
                            Next
                            JobsFixture.Press(form, "btnSubmit")
                        ElseIf form.Name = "AddDocMessage" AndAlso f.Once(form) Then
                            told.Add(JobsFixture.Find(Of Label)(form, "lblMessage").Text.Trim())
                            form.BeginInvoke(New Action(AddressOf form.Close))
                        ElseIf form.Name = "frmAddNewDocs" AndAlso told.Count > 0 AndAlso f.Once(form, "close") Then
                            form.BeginInvoke(New Action(AddressOf form.Close))
                        End If
                    End Sub)
                Assert.Empty(addDocument({first, second}))
                Assert.Equal({"File(s) added successfully."}, told)
                Dim store = f.Server.Store.Data
                For Each picked In {first, second}
                    Dim row = store.Tables("Files").Select("ApplicationID=501 AND FileName='" & IO.Path.GetFileName(picked) & "'").Single()
                    Assert.Equal(IO.File.ReadAllBytes(picked), IO.File.ReadAllBytes(CStr(row("StoredPath"))))
                Next
                Assert.Equal(4, CInt(store.Tables("Applications").Select("ApplicationID=501").Single()("FileCount")))
                Assert.Contains(store.Tables("Submissions").Select("ApplicationID=501 AND ActionID=5"), Function(s) CInt(s("FilesAddedCount")) = 2)

                ' The submission put the application in process on the server: more files are refused, and none is sent.
                Dim late = IO.Path.Combine(f.Folder, "late.pdf"), submissions = store.Tables("Submissions").Rows.Count
                IO.File.WriteAllBytes(late, {1, 2, 3})
                told.Clear()
                Assert.Empty(addDocument({late}))
                Assert.Equal({"This application is currently in process!"}, told)
                Assert.Empty(store.Tables("Files").Select("FileName='late.pdf'"))
                Assert.Equal(4, CInt(store.Tables("Applications").Select("ApplicationID=501").Single()("FileCount")))
                Assert.Equal(submissions, store.Tables("Submissions").Rows.Count)
                book.Close(False)
            End Sub)
    End Sub

End Class
