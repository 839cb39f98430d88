Imports Telerik.WinControls.UI
Imports Xunit
Imports XL = Microsoft.Office.Interop.Excel

''' <summary>
''' Job 7, View Forms: FrmView shows the loan application's current and prior year forms from AddInsService.svc; a
''' form unticked clears, on OK, the cells named after its fields for that year; OK writes the view-form sheets into
''' the workbook. The book is an output book (SubmissionQueueID) that the 10-second worker has seen before a new login.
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
                Assert.Empty(f.Login("user@demo.example", "User#2015"))
                Dim book = f.OpenBook("SPLBFileID=LBF-2015-0501", "SubmissionQueueID=2")
                Dim sheet As XL.Worksheet = book.ActiveSheet
                ' The cells a refresh named after the W-2's wages, current and prior year.
                book.Names.Add("LB_FC_W2.001.CY", sheet.Range("B2"))
                book.Names.Add("LB_FC_W2.001.PY", sheet.Range("C2"))
                sheet.Range("B2").Value = 53040
                sheet.Range("C2").Value = 52000
                f.IntervalTick()
                f.Logout()
                Assert.Empty(f.Login("user@demo.example", "User#2015"))
                Assert.Equal("Logout,Add Document,View Forms", f.EnabledButtons())
                Dim current As String = Nothing, prior As String = Nothing
                Dim shown = f.PlayUser(Sub() f.Host.Click(f.Host.RibbonControl("View Forms")),
                                       Sub(form, messages)
                                           If form.Name = "FrmView" AndAlso f.Once(form) Then
                                               Dim crTree = JobsFixture.Find(Of RadTreeView)(form, "RadCrFaxFormtreeview")
                                               current = Leaves(crTree.Nodes)
                                               prior = Leaves(JobsFixture.Find(Of RadTreeView)(form, "RadPrFaxFormtreeview").Nodes)
                                               crTree.Nodes(0).Nodes(0).Nodes(0).Checked = False
                                               JobsFixture.Press(form, "btnSave")
                                           End If
                                       End Sub)
                Assert.Empty(shown)
                Assert.Equal("W-2 (2015),1099-INT (2015),1099-INT (2015)", current)
                Assert.Equal("W-2 (2014),1099-INT (2014)", prior)
                Assert.Null(sheet.Range("B2").Value)
                Assert.Equal(52000.0, sheet.Range("C2").Value)
                Dim viewSheet As XL.Worksheet = book.Worksheets("ViewFormStructureSheet")
                Assert.Equal(XL.XlSheetVisibility.xlSheetHidden, viewSheet.Visible)
                Assert.Equal("TreeCode,ParentName,ChildName,status|1,0,0|CY,True|2,0,0|PY,True", Rows(viewSheet, 1, 2, 6))
                book.Close(False)
            End Sub)
    End Sub

    ''' <summary>The forms listed under the tree's Tax Forms groups, joined by ",".</summary>
    Private Shared Function Leaves(roots As RadTreeNodeCollection) As String
        Return String.Join(",", roots.Cast(Of RadTreeNode)().SelectMany(Function(root) root.Nodes.Cast(Of RadTreeNode)()).SelectMany(Function(g) g.Nodes.Cast(Of RadTreeNode)()).Select(Function(n) n.Text))
    End Function

    ''' <summary>The given rows of a sheet's first four columns, cells joined by "," and rows by "|".</summary>
    Private Shared Function Rows(sheet As XL.Worksheet, ParamArray numbers As Integer()) As String
        Return String.Join("|", numbers.Select(Function(r) String.Join(",", Enumerable.Range(1, 4).Select(Function(c) Convert.ToString(sheet.Cells(r, c).Value)))))
    End Function

End Class
