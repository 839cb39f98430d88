' Lets the user insert field codes from a tree into Excel cells and shows one "RepeatableGroup"
' entry stored as a custom document property of the active workbook. Double-clicking a field node
' writes its Tag to the active cell, and dragging a node carries that Tag as text onto the
' control's drop target. On load, Initializ clears the list and labels, GenerateTreeview rebuilds
' the tree skeleton, and RefreshPage parses the property into the labels. myRange is shared state:
' the tree handlers and the given-range button set it, and the control's drop handler writes into
' it.
Imports Microsoft.Office.Interop
Imports System.Data.SqlClient
Public Class ucAddFIelds
    Dim myRange As Excel.Range
    Dim usedRange As Excel.Range
    Dim SelectedRange As Excel.Range
    ''' <summary>
    ''' Parts of the RepeatableGroup property string. RefreshPage or FromString fills them, and
    ''' Initializ resets them to empty strings.
    ''' </summary>
    Dim m_RepeatbaleRangeName As String
    Dim m_Comments As String
    Dim m_RepeatableRange As String
    Dim m_SheetName As String
    Dim m_rptOrientation As String
    Dim menu As New Telerik.WinControls.UI.RadContextMenu
    ''' <summary>
    ''' MouseDown sets this on a right-button press. SelectedNodeChanging then uses it to cancel
    ''' exactly one selection change and clears it, so a right-click does not move the selection.
    ''' </summary>
    Dim isRightClick As Boolean = False
    Dim contextMenu1 As New Telerik.WinControls.UI.RadDropDownMenu

    ''' <summary>
    ''' FindNodeByText skips nodes whose text equals the selected node's text. If the selected node
    ''' already has the searched text, every match is skipped and the selection stays put.
    ''' </summary>
    Private Sub btnSearchField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearchField.Click
        Dim foundNode As Telerik.WinControls.UI.RadTreeNode = FindNodeByText(Me.txtSearch.Text)
        If foundNode IsNot Nothing Then
            rtvFormFields.SelectedNode = foundNode
            foundNode.EnsureVisible()
        End If
    End Sub
    ''' <summary>
    ''' Writes the selected node's Tag. Field nodes hold their code there, and the folder nodes hold
    ''' an empty string, so double-clicking one of them writes an empty value. Errors, such as
    ''' having no selected node, end in the message box.
    ''' </summary>
    Private Sub rtvFormFields_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rtvFormFields.DoubleClick
        myRange = Globals.ThisAddIn.Application.ActiveCell
        Try
            myRange.Value = rtvFormFields.SelectedNode.Tag
        Catch
            MsgBox("The information could not be added to the document")
        End Try

    End Sub
    ''' <summary>
    ''' Unlike the double-click, this writes the node's display Text ("Description - Code") rather
    ''' than its Tag.
    ''' </summary>
    Private Sub rtvFormFields_DragDrop(sender As Object, e As DragEventArgs) Handles rtvFormFields.DragDrop
        myRange = Globals.ThisAddIn.Application.ActiveCell
        Try
            myRange.Value = rtvFormFields.SelectedNode.Text()
        Catch
            MsgBox("The information could not be added to the document")
        End Try

    End Sub
    ''' <summary>
    ''' The Tag string becomes the drag payload as plain text, which AddFields_DragEnter accepts and
    ''' AddFields_DragDrop writes into myRange.
    ''' </summary>
    Private Sub rtvFormFields_ItemDrag(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.RadTreeViewEventArgs) Handles rtvFormFields.ItemDrag
        Dim info As String
        info = rtvFormFields.SelectedNode.Tag
        rtvFormFields.DoDragDrop(info, DragDropEffects.Copy)
    End Sub
    ''' <summary>
    ''' This writes into whatever cell myRange last held, which is set by a tree double-click, a
    ''' tree drop or the given-range button. If none of these has run yet, the active cell is used.
    ''' </summary>
    Private Sub AddFields_DragDrop(sender As Object, e As DragEventArgs) Handles Me.DragDrop
        If myRange Is Nothing Then myRange = Globals.ThisAddIn.Application.ActiveCell
        myRange.Value = e.Data.GetData(DataFormats.Text).ToString

    End Sub
    ''' <summary>
    ''' Only text payloads get the Copy effect. With None, the DragDrop handler is not raised for
    ''' other data.
    ''' </summary>
    Private Sub AddFields_DragEnter(sender As Object, e As DragEventArgs) Handles Me.DragEnter
        If e.Data.GetDataPresent(DataFormats.Text) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Initializ runs first, so RefreshPage adds its list item to an empty list.
    ''' </summary>
    Private Sub ucAddFIelds_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.Initializ()
        GenerateTreeview()

        addtree()
        Me.RefreshPage()
    End Sub
    ''' <summary>
    ''' Clearing the nodes first makes repeated calls rebuild the root "Tax Forms" with its two year
    ''' children instead of adding duplicates.
    ''' </summary>
    Public Sub GenerateTreeview()
        addtree()
        Dim Forms As New Telerik.WinControls.UI.RadTreeNode("Tax Forms")
        Dim DWP_TreeViewnode_Current As New Telerik.WinControls.UI.RadTreeNode("Current Year")
        Dim DWP_TreeViewnode_Prior As New Telerik.WinControls.UI.RadTreeNode("Prior Year")
        Me.rtvFormFields.Nodes.Clear()
        Forms.Tag = ""
        DWP_TreeViewnode_Current.Tag = ""
        DWP_TreeViewnode_Prior.Tag = ""
        rtvFormFields.Nodes.Add(Forms)
        Forms.Nodes.Add(DWP_TreeViewnode_Current)
        Forms.Nodes.Add(DWP_TreeViewnode_Prior)
    End Sub
    ''' <summary>
    ''' Adds one collapsed node per row of the dataset's first table under the given node. It then
    ''' hands that row's FormName to generateChildFormInfo to add the field nodes. Only a
    ''' SqlException is caught and shown; other exceptions propagate to the caller.
    ''' </summary>
    Public Sub generateFormTree(currentyearNode As Telerik.WinControls.UI.RadTreeNode)
        Dim _DWPTable As New DataTable
        Dim _DWPDs As New DataSet
        Dim DWP_Detailsdt As New DataTable
        Dim Addinshelper As Object = Add_Ins_Helper.AddInsSupport.GetInstance(ApplicationSettings.LoadWSUrl)
        Try

            For Each DWP As DataRow In _DWPDs.Tables(0).Rows
                Dim treeViewnode As New Telerik.WinControls.UI.RadTreeNode
                treeViewnode.Text = DWP.Item("FormName").ToString()
                treeViewnode.Tag = ""
                Dim strName As String = DWP.Item("FormName").ToString()
                treeViewnode.Collapse()
                currentyearNode.Nodes.Add(treeViewnode)
                generateChildFormInfo(treeViewnode, strName, DWP_Detailsdt)

            Next
            Exit Sub
        Catch ex As SqlClient.SqlException
            MsgBox("Error: " + ex.ToString)
            Exit Sub
        Finally
        End Try
    End Sub
    Public Sub generateChildFormInfo(parent As Telerik.WinControls.UI.RadTreeNode, FormName As String, dt As DataTable)
        ' Single quotes in the form name are doubled for the RowFilter literal, so A'B becomes
        ' FormName ='A''B' and still matches exactly.
        Dim _DWPView As New DataView(dt, "FormName ='" & Replace(FormName, "'", "''") & "'", "FormName", DataViewRowState.CurrentRows)
        For Each DWP As DataRowView In _DWPView
            ' Each field node gets its own context menu, holding a single "Insert Field" item.
            Dim mnuControl As New Telerik.WinControls.UI.RadContextMenu()
            Dim addfld As New Telerik.WinControls.UI.RadMenuItem

            mnuControl.Items.AddRange(New Telerik.WinControls.RadItem() {addfld})
            addfld.Text = "Insert Field"
            Dim treeViewnode As New Telerik.WinControls.UI.RadTreeNode
            ' The display text is trimmed, but the Tag keeps the untrimmed code, and the Tag is
            ' what the double-click and the drag insert.
            treeViewnode.Text = DWP.Item("Description").ToString().Trim & " - " & DWP.Item("FaxDWPCode").ToString().Trim
            treeViewnode.Tag = DWP.Item("FaxDWPCode").ToString()

            treeViewnode.ContextMenu = mnuControl
            parent.Nodes.Add(treeViewnode)
            treeViewnode.ExpandAll()

        Next
    End Sub

    Private Sub rtvFormFields_SelectedNodeChanging(sender As Object, e As Telerik.WinControls.UI.RadTreeViewCancelEventArgs) Handles rtvFormFields.SelectedNodeChanging
        If isRightClick Then
            e.Cancel = True
            isRightClick = False
        End If
    End Sub
    ''' <summary>
    ''' This runs before SelectedNodeChanging. Any other button clears the flag, so a right-click
    ''' that changes no selection does not affect the next click.
    ''' </summary>
    Private Sub rtvFormFields_MouseDown(sender As Object, e As MouseEventArgs) Handles rtvFormFields.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            isRightClick = True
        Else
            isRightClick = False
        End If
    End Sub
    ''' <summary>
    ''' Searches depth-first in pre-order and returns the first hit. By default it starts at the
    ''' children of the first root node, so the root itself is never compared.
    ''' </summary>
    Private Function FindNodeByText(text As String, Optional nodes As Telerik.WinControls.UI.RadTreeNodeCollection = Nothing) As Telerik.WinControls.UI.RadTreeNode
        If nodes Is Nothing Then nodes = Me.rtvFormFields.Nodes(0).Nodes
        For Each node As Telerik.WinControls.UI.RadTreeNode In nodes
            ' check if the current node matches the search criteria
            If node.Text = text AndAlso (rtvFormFields.SelectedNode Is Nothing OrElse node.Text <> rtvFormFields.SelectedNode.Text) Then
                ' return if a match has been found
                Return node
            End If

            ' check if any of the children of the current node match the search criteria
            Dim nodeFromChildren As Telerik.WinControls.UI.RadTreeNode = FindNodeByText(text, node.Nodes)

            ' return if a match has been found in the children of the current node
            If nodeFromChildren IsNot Nothing Then
                Return nodeFromChildren
            End If
        Next

        ' return null to signify that no match has been found
        Return Nothing
    End Function

    Public Sub addtree()
    End Sub
    Private Sub item1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        System.Windows.Forms.MessageBox.Show("MenuItem1 says: I was clicked")
    End Sub
    Private Sub btn_Custom_Click(sender As Object, e As EventArgs) Handles btn_Custom.Click

        Exit Sub

    End Sub
    Private Sub btnSelectedRange_Click(sender As Object, e As EventArgs) Handles btnSelectedRange.Click
        SelectUsedRange()

    End Sub

    ''' <summary>
    ''' Uses the fixed range A1:C4 of the active sheet.
    ''' </summary>
    Private Sub btnSpecifiedRange_Click(sender As Object, e As EventArgs) Handles btnSpecifiedRange.Click

        SelectGivenRange("A1", "C4")
    End Sub
    ''' <summary>
    ''' Address(0, 0) gives a relative address without dollar signs, for example A1:D20 rather than
    ''' $A$1:$D$20.
    ''' </summary>
    Public Sub SelectUsedRange()

        ' Choose the used range.
        usedRange = Globals.ThisAddIn.Application.ActiveSheet.usedrange

        usedRange.Select()

        ' Display the used range.
        MsgBox("The used range address is " & usedRange.Address(0, 0) &
            ".", MsgBoxStyle.Information, Title:="Used range address:")
    End Sub

    ''' <summary>
    ''' Joins the two corners into one reference, e.g. "A1" and "C4" give "A1:C4", resolved on the
    ''' active sheet. The result also becomes myRange, so a later drop onto the control writes the
    ''' value into every cell of that range.
    ''' </summary>
    Public Sub SelectGivenRange(ByVal startAddress As String,
    ByVal endAddress As String)

        ' Choose the given range.
        myRange = CType(Globals.ThisAddIn.Application,
                        Excel._Application).Range(startAddress & ":" &
                                       endAddress)

        myRange.Select()

        ' Display the given range.
        MsgBox("The given range address is " & myRange.Address(0, 0) &
            ".", MsgBoxStyle.Information, Title:="Range address:")

    End Sub
    ''' <summary>
    ''' CType raises an exception when the current selection is not a Range, for example when a
    ''' chart is selected.
    ''' </summary>
    Public Sub SelectedRangeAddress()

        Dim wkb As String

        ' Get the current worksheet name.
        Dim wks As String = Globals.ThisAddIn.Application.ActiveSheet.ToString()

        ' Set the current selected range.
        SelectedRange = CType(
            Globals.ThisAddIn.Application.Selection, Excel.Range)

        ' Display the selected range.
        MsgBox("The selection range address is " &
               SelectedRange.Address(0, 0) &
            ".", MsgBoxStyle.Information, Title:="Range address:")

        wkb = SelectedRange.Address(0, 0).ToString

    End Sub

    Private Sub RadButton1_Click(sender As Object, e As EventArgs) Handles RadButton1.Click
        SelectedRangeAddress()
    End Sub
    Public Sub goToRange()

        ' Use the GoTo method to select the specified range.
        CType(Globals.ThisAddIn.Application,
                     Excel._Application).Goto("NamedRange1")

    End Sub
    Private Sub RadButton2_Click(sender As Object, e As EventArgs) Handles RadButton2.Click
        goToRange()
    End Sub

    ''' <summary>
    ''' The form receives the workbook name with ".txt" appended, e.g. Book1.xlsx gives
    ''' Book1.xlsx.txt. Show opens it without blocking this control.
    ''' </summary>
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Dim strItem1 As String = Globals.ThisAddIn.Application.ActiveWorkbook.Name & ".txt"
        Dim Item1 As New frmNameManager(strItem1)
        Item1.Show()

    End Sub
    ''' <summary>
    ''' Splits on "|~|" and keeps parts 0, 1, 2 and 4, ignoring part 3. For
    ''' "Grp|~|note|~|A1:C4|~|Sheet1|~|Rows" this gives name Grp, comments note, range A1:C4 and
    ''' orientation Rows. A string with fewer than five parts makes GetValue throw.
    ''' </summary>
    Public Sub FromString(ByVal _ConcatenatedString As String)

        Dim delimiter As String = "|~|"
        m_RepeatbaleRangeName = Split(Trim(_ConcatenatedString), delimiter).GetValue(0)
        m_Comments = Split(Trim(_ConcatenatedString), delimiter).GetValue(1)
        m_RepeatableRange = Split(Trim(_ConcatenatedString), delimiter).GetValue(2)
        m_rptOrientation = Split(Trim(_ConcatenatedString), delimiter).GetValue(4)

    End Sub

    ''' <summary>
    ''' Reports success when Globals.ThisAddIn.Tag holds an object and failure when it is Nothing.
    ''' </summary>
    Private Sub RadButton3_Click(sender As Object, e As EventArgs) Handles btnShowData.Click
        Dim objCustomProperties As Microsoft.Office.Core.DocumentProperties
        objCustomProperties = Globals.ThisAddIn.Application.ActiveWorkbook.CustomDocumentProperties
        Dim x As Add_Ins_Helper.TemplateDesignerData = New Add_Ins_Helper.TemplateDesignerData

        If IsNothing(Globals.ThisAddIn.Tag) Then
            MsgBox("failure")
        Else
            MsgBox("success")
        End If

    End Sub
    ''' <summary>
    ''' Compares names exactly and returns the first match's value as text. It returns Nothing when
    ''' no property has that name, which RefreshPage and btn_Delete_Click rely on.
    ''' </summary>
    Private Function ReadDocumentProperty(propertyName As String) As String
        Dim objCustomProperties As Microsoft.Office.Core.DocumentProperties ' Get the custom properties from the active workbook.
        objCustomProperties = Globals.ThisAddIn.Application.ActiveWorkbook.CustomDocumentProperties
        For Each p As Microsoft.Office.Core.DocumentProperty In objCustomProperties
            If p.Name = propertyName Then
                Return p.Value.ToString
            End If
        Next
        Return Nothing
    End Function
    Sub RefreshPage()
        Dim strRptGetName As String
        strRptGetName = ReadDocumentProperty("RepeatableGroup")
        If strRptGetName IsNot Nothing Then
            Dim strConcatenatedString As String = strRptGetName
            Dim sb As String() = strConcatenatedString.Split(";")
            Dim delimiter As String = "|~|"
            ' Expects five "|~|"-separated parts in the order name, comments, range, sheet,
            ' orientation. The sheet name is shown in lblOffset.
            m_RepeatbaleRangeName = Split(Trim(strRptGetName), delimiter).GetValue(0)
            m_Comments = Split(Trim(strRptGetName), delimiter).GetValue(1)
            m_RepeatableRange = Split(Trim(strRptGetName), delimiter).GetValue(2)
            m_SheetName = Split(Trim(strRptGetName), delimiter).GetValue(3)
            m_rptOrientation = Split(Trim(strRptGetName), delimiter).GetValue(4)
            lstRepeatableGroups.Items.Add(New Telerik.WinControls.UI.RadListBoxItem(m_RepeatbaleRangeName))
            lblName.Text = m_RepeatbaleRangeName
            lblRange.Text = m_RepeatableRange
            lblOffset.Text = m_SheetName
            lblOrientation.Text = m_rptOrientation

        Else
            ' With no stored property, the panel is reset to empty labels and an empty list.
            Initializ()
        End If
    End Sub
    Public Sub Initializ()
        lstRepeatableGroups.Items.Clear()
        m_RepeatbaleRangeName = ""
        m_Comments = ""
        m_RepeatableRange = ""
        m_SheetName = ""
        m_rptOrientation = ""
        lblName.Text = ""
        lblOffset.Text = ""
        lblOrientation.Text = ""
        lblRange.Text = ""
    End Sub
    Private Sub btn_Delete_Click(sender As Object, e As EventArgs) Handles btn_Delete.Click
        Dim objCustomProperties As Microsoft.Office.Core.DocumentProperties
        objCustomProperties = Globals.ThisAddIn.Application.ActiveWorkbook.CustomDocumentProperties
        Dim strName As String = ReadDocumentProperty("RepeatableGroup")
        ' In VB, comparing a string with Nothing treats Nothing as an empty string. So both a
        ' missing property and one whose value is empty skip the Delete.
        If strName <> Nothing Then
            objCustomProperties("RepeatableGroup").Delete()
        End If
        ' After a successful delete, ReadDocumentProperty returns Nothing, so RefreshPage falls
        ' through to Initializ and clears the panel.
        RefreshPage()

    End Sub
End Class
