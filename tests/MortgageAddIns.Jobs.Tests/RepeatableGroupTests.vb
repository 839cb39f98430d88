Imports Telerik.WinControls.UI
Imports Xunit
Imports XL = Microsoft.Office.Interop.Excel

''' <summary>
''' Job 3, repeatable groups: on the designer pane's Repeatable Groups tab, Add, Edit and Delete open frmRepeatableGroup
''' over the selected range; the group's workbook name and its row in the hidden RepeatableGroupSheet follow, and
''' Upload sends the groups to AddInsService.svc. An overlapping range, a name already taken and fields of two forms
''' are refused.
''' </summary>
<Collection("Jobs")>
Public Class RepeatableGroupTests

    ''' <summary>
    ''' The fixture that xUnit hands every class of the Jobs collection, so all tests here drive one
    ''' shared host, one login state and one server store; OpenDesigner therefore logs out before
    ''' each test.
    ''' </summary>
    Private ReadOnly f As JobsFixture

    Public Sub New(fixture As JobsFixture)
        f = fixture
    End Sub

    ''' <summary>A workbook with W-2 fields in B2 and C2 and the designer pane open on its Repeatable Groups tab.</summary>
    Private Function OpenDesigner(ByRef book As XL.Workbook) As Control
        ' Logging out first lets the admin login below start from the same state whatever the
        ' previous test left signed in.
        f.Logout()
        book = f.OpenBook()
        ' Login returns the messages it showed, so an empty result means the admin was accepted
        ' without a dialog.
        Assert.Empty(f.Login("admin@demo.example", "Admin#2015"))
        ' The add-in's display timer loads the workbook's groups 100 ms after the login; a user is slower than that.
        Dim timer = DirectCast(JobsFixture.Field(f.Host.AddIn, "timerDisplay"), Timer)
        Dim giveUp = DateTime.Now.AddSeconds(5)
        ' DoEvents lets the Windows Forms timer fire on this thread while the loop holds it; the
        ' 5-second cap stops a timer that never turns off from hanging the test, and the steps
        ' then go on anyway.
        While timer.Enabled AndAlso DateTime.Now < giveUp
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Dim sheet As XL.Worksheet = book.ActiveSheet
        ' Both fields belong to the W-2, so a group over B2:C4 holds fields of one form only and
        ' is accepted; its sheet row then shows FaxFormID 10.
        sheet.Range("B2").Value = "LB(""W2.001.CY"")"
        sheet.Range("C2").Value = "LB(""W2.002.CY"")"
        f.Host.Click(f.Host.RibbonControl("Design Template"))
        Dim designer = f.Host.TaskPanes().Single(Function(p) p.Title = "GalleVik Template Designer").Control
        ' TabItem2 is the Repeatable Groups tab, whose Add, Edit and Delete buttons and list the
        ' tests reach by field name.
        DirectCast(JobsFixture.Field(designer, "RadTabStrip1"), RadTabStrip).SelectItem(DirectCast(JobsFixture.Field(designer, "TabItem2"), TabItem))
        Return designer
    End Function

    ''' <summary>Presses Add or Edit and fills frmRepeatableGroup (the range only when given); a refusal is answered
    ''' with Cancel. The messages shown are returned.</summary>
    Private Function Group(designer As Control, button As String, name As String, orientation As Integer, Optional range As String = Nothing) As List(Of String)
        ' PlayUser clicks the button and calls the handler for each form shown; Once is true only
        ' on the first call for a form, so the fields are filled and Add pressed once, and Cancel
        ' is pressed once only after a refusal message has appeared.
        Return f.PlayUser(Sub() DirectCast(JobsFixture.Field(designer, button), Button).PerformClick(),
                          Sub(form, messages)
                              If form.Name <> "frmRepeatableGroup" Then Return
                              If f.Once(form) Then
                                  JobsFixture.Find(Of TextBox)(form, "txtName").Text = name
                                  JobsFixture.Find(Of TextBox)(form, "txtComment").Text = "per " & name
                                  ' Add is called without a range, so the form keeps the selection
                                  ' it opened over; Edit passes the new range typed by hand.
                                  If range IsNot Nothing Then JobsFixture.Find(Of TextBox)(form, "txtrange").Text = range
                                  ' The index picks the orientation the sheet row shows: 0 gives
                                  ' Vertical Array, 1 Vertical Rows and 2 Horizontal Array.
                                  JobsFixture.Find(Of ComboBox)(form, "cmbOrientation").SelectedIndex = orientation
                                  JobsFixture.Find(Of TextBox)(form, "txtOffset").Text = "2"
                                  JobsFixture.Press(form, "btnAddName")
                              ElseIf messages.Count > 0 AndAlso f.Once(form, "cancel") Then
                                  JobsFixture.Press(form, "btnCancel")
                              End If
                          End Sub)
    End Function

    ''' <summary>
    ''' Reads the first three rows of the hidden sheet across its seven columns; row 1 is the
    ''' header, and a row of seven empty cells reads "||||||", which shows no further group row was
    ''' written.
    ''' </summary>
    Private Shared Function Rows(book As XL.Workbook) As String()
        Dim groups As XL.Worksheet = book.Worksheets("RepeatableGroupSheet")
        Return Enumerable.Range(1, 3).Select(Function(r) String.Join("|", Enumerable.Range(1, 7).Select(Function(c) Convert.ToString(groups.Cells(r, c).Value)))).ToArray()
    End Function

    Private Shared Function Names(book As XL.Workbook) As String()
        ' Each name is joined to its RefersTo, for example "Wages=Sheet1!$B$2:$C$4", and sorted so
        ' the order of adding does not matter.
        Return book.Names.Cast(Of XL.Name)().Select(Function(n) n.Name & CStr(n.RefersTo)).OrderBy(Function(n) n).ToArray()
    End Function

    Private Const Header As String = "Repeatable Group Name|Comments|Range|Offset|Orientation|SheetName|FaxFormID"

    <Fact>
    Public Sub GroupsAreAddedEditedDeletedAndUploadedWithTheirNamesSheetRowsAndOrientation()
        f.Run(
            Sub()
                Dim book As XL.Workbook = Nothing
                Dim designer = OpenDesigner(book)
                Dim sheet As XL.Worksheet = book.ActiveSheet
                Dim list = DirectCast(JobsFixture.Field(designer, "lstRepeatableGroup"), ListBox)
                Dim labels = Function() {"lblGrRange", "lblGrOrientation"}.Select(Function(l) DirectCast(JobsFixture.Field(designer, l), Control).Text)

                ' The selection is made before Add because frmRepeatableGroup opens over the
                ' selected range.
                sheet.Range("B2:C4").Select()
                Assert.Empty(Group(designer, "btnAdd", "Wages", 1))
                Assert.Equal({"Wages=Sheet1!$B$2:$C$4"}, Names(book))
                ' A range taken from the selection is written with $ signs, while a range typed on
                ' Edit is kept as typed (B2:D4 below).
                Assert.Equal({Header, "Wages|per Wages|$B$2:$C$4|2|Vertical Rows|Sheet1|10", "||||||"}, Rows(book))
                Assert.Equal(XL.XlSheetVisibility.xlSheetHidden, DirectCast(book.Worksheets("RepeatableGroupSheet"), XL.Worksheet).Visible)
                Assert.Same(sheet, book.ActiveSheet)
                sheet.Range("E2:E4").Select()
                Assert.Empty(Group(designer, "btnAdd", "Interest", 3))
                Assert.Equal({"Wages", "Interest"}, list.Items.Cast(Of String)())

                list.SelectedItem = "Wages"
                Assert.Equal({"B2:C4", "Vertical Rows"}, labels())
                Assert.Empty(Group(designer, "btnEdit", "Income", 2, "B2:D4"))
                Assert.Equal({"Income=Sheet1!$B$2:$D$4", "Interest=Sheet1!$E$2:$E$4"}, Names(book))
                ' The edited group moves to the end of the list, after Interest.
                Assert.Equal({"Interest", "Income"}, list.Items.Cast(Of String)())
                list.SelectedItem = "Interest"
                Assert.Empty(f.PlayUser(Sub() DirectCast(JobsFixture.Field(designer, "btn_Delete"), Button).PerformClick()))
                Assert.Equal({"Income=Sheet1!$B$2:$D$4"}, Names(book))
                ' Only Income's row remains, with its typed range and orientation 2 shown as
                ' Horizontal Array.
                Assert.Equal({Header, "Income|per Income|B2:D4|2|Horizontal Array|Sheet1|10", "||||||"}, Rows(book))
                Assert.Equal({"Income"}, list.Items.Cast(Of String)())

                ' The success message uses the file name without its extension, while the
                ' Templates row below is looked up with the full name.
                Assert.Equal({IO.Path.GetFileNameWithoutExtension(book.Name) & " is uploaded successfully"}, f.PlayUser(Sub() f.Host.Click(f.Host.RibbonControl("Upload"))))
                Dim store = f.Server.Store.Data
                Dim template = store.Tables("Templates").Select("TemplateName='" & book.Name & "'").Single()
                Dim saved = store.Tables("RepeatableGroups").Select("TemplateID=" & template("TemplateID").ToString()).Single()
                ' The orientation is stored twice, as the code HA and as its display name.
                Assert.Equal({"Income", "B2:D4", "Sheet1", "HA", "Horizontal Array", "2", "10"},
                             {"RepeatableRangeName", "Range", "SheetName", "Orientation", "OrientationName", "Offset", "FaxFormID"}.Select(Function(c) saved(c).ToString()))
                Dim cell = store.Tables("TemplateCells").Select("TemplateID=" & template("TemplateID").ToString() & " AND CellAddress='C2'").Single()
                ' C2 lies inside B2:D4, so its template cell row carries the group's ID.
                Assert.Equal(saved("RepeatableGroupID"), cell("RepeatableGroupid"))

                ' The upload saved and reopened the workbook; the pane reads the groups back from RepeatableGroupSheet.
                book = f.Host.ExcelApplication.ActiveWorkbook
                ' After the reopen the tab is selected again, and the labels then show that the
                ' group read back kept its range and orientation.
                DirectCast(JobsFixture.Field(designer, "RadTabStrip1"), RadTabStrip).SelectItem(DirectCast(JobsFixture.Field(designer, "TabItem2"), TabItem))
                list.SelectedItem = "Income"
                Assert.Equal({"B2:D4", "Horizontal Array"}, labels())
                ' Closing without saving leaves no changes behind for the next test.
                book.Close(False)
            End Sub)
    End Sub

    <Fact>
    Public Sub AnOverlappingRangeATakenNameAndFieldsOfTwoFormsAreRefusedAlsoOnEdit()
        f.Run(
            Sub()
                Dim book As XL.Workbook = Nothing
                Dim designer = OpenDesigner(book)
                Dim sheet As XL.Worksheet = book.ActiveSheet
                sheet.Range("B2:C4").Select()
                Assert.Empty(Group(designer, "btnAdd", "Wages", 0))

                ' C3:D5 shares C3:C4 with Wages, so Add is refused before any name or row is
                ' written.
                sheet.Range("C3:D5").Select()
                Assert.Equal({"The repeatable group you are trying to create overlaps with the repeatable group named Wages." & vbCrLf &
                              "Please select an area that doesn’t overlap with any other repeatable group."}, Group(designer, "btnAdd", "Other", 0))
                sheet.Range("F3:G5").Select()
                ' F3:G5 overlaps nothing, so only the taken name is refused.
                Assert.Equal({"Name Wages is already exist"}, Group(designer, "btnAdd", "Wages", 0))
                sheet.Range("F2").Value = "LB(""W2.001.CY"")"
                sheet.Range("G2").Value = "LB(""INT.001.CY"")"
                sheet.Range("F2:G2").Select()
                ' F2 holds a W-2 field and G2 a 1099-INT field, which makes the selection span two
                ' forms.
                Assert.Equal({"Repeatable groups may not contain fields from more than one tax form"}, Group(designer, "btnAdd", "Mixed", 0))
                Assert.Equal({"Wages=Sheet1!$B$2:$C$4"}, Names(book))
                ' After three refusals the book still has only Wages' name and row.
                Assert.Equal({Header, "Wages|per Wages|$B$2:$C$4|2|Vertical Array|Sheet1|10", "||||||"}, Rows(book))

                ' Editing a group to a name already taken is refused too, and Cancel keeps both groups.
                sheet.Range("E2:E4").Select()
                Assert.Empty(Group(designer, "btnAdd", "Interest", 0))
                Dim list = DirectCast(JobsFixture.Field(designer, "lstRepeatableGroup"), ListBox)
                list.SelectedItem = "Wages"
                Assert.Equal({"Name Interest is already exist"}, Group(designer, "btnEdit", "Interest", 0))
                Assert.Equal({"Interest", "Wages"}, list.Items.Cast(Of String)())
                Assert.Equal({"Interest=Sheet1!$E$2:$E$4", "Wages=Sheet1!$B$2:$C$4"}, Names(book))
                ' Wages' row is now the third row of the sheet, with its range written as B2:C4
                ' without $ signs.
                Assert.Equal("Wages|per Wages|B2:C4|2|Vertical Array|Sheet1|10", Rows(book)(2))
                book.Close(False)
            End Sub)
    End Sub

End Class
