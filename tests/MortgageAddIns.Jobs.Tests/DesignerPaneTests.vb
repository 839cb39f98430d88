Imports System.Reflection
Imports Telerik.WinControls.UI
Imports Xunit
Imports XL = Microsoft.Office.Interop.Excel

''' <summary>
''' Job 2, the template designer pane: Design Template shows the pane with the account's tax years and the forms and
''' fields of the year from AddInsService.svc; a search marks the field; Insert Field writes its LB("code") token into
''' the selected cell, Copy Field puts it on the clipboard, and a field dropped onto a cell is added to what it holds.
''' </summary>
<Collection("Jobs")>
Public Class DesignerPaneTests

    Private ReadOnly f As JobsFixture

    Public Sub New(fixture As JobsFixture)
        f = fixture
    End Sub

    Private Shared Function AllNodes(nodes As IEnumerable(Of RadTreeNode)) As IEnumerable(Of RadTreeNode)
        Return nodes.SelectMany(Function(n) {n}.Concat(AllNodes(n.Nodes.Cast(Of RadTreeNode)())))
    End Function

    <Fact>
    Public Sub TheDesignerInsertsCopiesAndDropsFieldsOfTheServersForms()
        f.Run(
            Sub()
                f.Logout()
                Dim book = f.OpenBook()
                Assert.Empty(f.Login("admin@demo.example", "Admin#2015"))
                f.Host.Click(f.Host.RibbonControl("Design Template"))
                Dim pane = f.Host.TaskPanes().Single(Function(p) p.Title = "GalleVik Template Designer")
                Assert.True(pane.Visible)
                Dim designer = pane.Control
                Dim years = DirectCast(JobsFixture.Field(designer, "OptTaxyear"), ComboBox)
                Assert.Equal({"2014", "2015"}, DirectCast(years.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(r) r("TaxYear").ToString()))
                Assert.Equal("2015", years.SelectedValue.ToString())
                Dim tree = DirectCast(JobsFixture.Field(designer, "rtvFormFields"), RadTreeView)
                Dim nodes = AllNodes(tree.Nodes.Cast(Of RadTreeNode)()).ToList()
                Dim wages = nodes.First(Function(n) n.Text = "Wages, tips, other compensation - W2.001.CY")
                Assert.Equal("W-2", wages.Parent.Text)
                Assert.Contains(nodes, Function(n) n.Text = "Interest income - INT.001.CY")

                ' Typing shows the matching fields, refilled as the text grows; a pick fills the box.
                Dim search = DirectCast(JobsFixture.Field(designer, "txtSearch1"), Control)
                search.Text = "Wag"
                search.Text = "wages, t"
                Dim suggestions = designer.Controls.Find("SuggestionListBox", True).Cast(Of ListBox)().Single()
                Assert.Equal({wages.Text, "Wages, tips, other compensation - W2.001.PY"}, suggestions.Items.Cast(Of String)())
                search.Text = suggestions.Items(0).ToString()
                DirectCast(JobsFixture.Field(designer, "btnSearch"), Button).PerformClick()
                Assert.Equal(Color.Yellow, wages.BackColor)

                Dim sheet As XL.Worksheet = book.ActiveSheet
                sheet.Range("C3").Select()
                tree.SelectedNode = wages
                Dim flags = BindingFlags.Instance Or BindingFlags.NonPublic
                designer.GetType().GetMethod("rmiInsertField_MouseDown", flags).Invoke(designer, {Nothing, EventArgs.Empty})
                Assert.Equal("LB(""W2.001.CY"")", sheet.Range("C3").Formula)
                tree.SelectedNode = nodes.First(Function(n) n.Text = "Interest income - INT.001.CY")
                designer.GetType().GetMethod("rmiCopyField_MouseDown", flags).Invoke(designer, {Nothing, EventArgs.Empty})
                Assert.Equal("LB(""INT.001.CY"")", Clipboard.GetText())

                ' The drop: the tree's drag sets the flag once Excel has written the dropped text into the cell.
                f.Host.AddIn.GetType().GetField("dragTriggered", flags).SetValue(f.Host.AddIn, True)
                sheet.Range("C3").Value = "LB(""W2.002.CY"")"
                Assert.Equal("LB(""W2.001.CY"")+LB(""W2.002.CY"")", sheet.Range("C3").Formula)

                f.Host.Click(f.Host.RibbonControl("Design Template"))
                Assert.False(pane.Visible)
                book.Close(False)
            End Sub)
    End Sub

End Class
