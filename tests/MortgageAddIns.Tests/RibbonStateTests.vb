Imports Xunit

''' <summary>
''' Opening a workbook runs the add-in's Display: the buttons' Enabled state follows the signed-in
''' user and the workbook's custom properties.
''' </summary>
<Collection("AddIn")>
Public Class RibbonStateTests

    Private ReadOnly f As AddInFixture

    Public Sub New(fixture As AddInFixture)
        f = fixture
    End Sub

    ''' <summary>
    ''' Each row gives the sign-in state, an optional custom property in name=value form, and the
    ''' comma-joined list of buttons expected enabled. "none" signs out, and "admin" or "standard"
    ''' signs in with the admin flag True or False. For example, an admin with SPLBFileID set gets
    ''' Logout,Add Document,View Forms, while the same admin on a workbook without it gets
    ''' Logout,Design Template,Validate,Upload.
    ''' </summary>
    <Theory>
    <InlineData("admin", "SPLBFileID=F-1", "Logout,Add Document,View Forms")>
    <InlineData("standard", "SPLBFileID=F-1", "Logout,Add Document,View Forms")>
    <InlineData("none", "SPLBFileID=F-1", "Login")>
    <InlineData("admin", "", "Logout,Design Template,Validate,Upload")>
    <InlineData("none", "", "Login")>
    Public Sub OpeningAWorkbookSetsTheButtonsForTheUserAndTheWorkbook(user As String, [property] As String, enabled As String)
        f.Run(
            Sub()
                ' The add-in is shared by the whole "AddIn" collection, so each row sets the
                ' sign-in state itself rather than relying on an earlier test.
                If user = "none" Then f.SignOut() Else f.SignIn(user = "admin")
                ' An empty property opens the book with no custom properties at all, not with one
                ' empty entry.
                Dim book = f.OpenBook(If([property] = "", New String() {}, New String() {[property]}))
                Try
                    Assert.Equal(enabled, f.EnabledButtons())
                Finally
                    book.Close(False)
                End Try
            End Sub)
    End Sub

    ''' <summary>
    ''' The first book sets the buttons to "Logout,Validate". Opening a book that carries
    ''' SubmissionQueueID must then leave that list exactly as it was.
    ''' </summary>
    <Fact>
    Public Sub AWorkbookOfASubmissionLeavesTheButtonsAsTheyWere()
        f.Run(
            Sub()
                f.SignIn(True)
                Dim first = f.OpenBook("SampleGeneration=Y")
                Dim before = f.EnabledButtons()
                Dim book = f.OpenBook("SubmissionQueueID=12")
                Try
                    Assert.Equal("Logout,Validate", before)
                    Assert.Equal(before, f.EnabledButtons())
                Finally
                    ' Books are closed in reverse order of opening, in Finally, so a failed
                    ' assertion still closes both.
                    book.Close(False)
                    first.Close(False)
                End Try
            End Sub)
    End Sub

End Class
