' Builds two Telerik tree views of fax forms, one for the current tax year and one for the
' previous year, and lets a form group be dragged from the first to the second.
' GenerateCurrentYearTreeview and GeneratePreviousTreeview each attach a "Tax Forms" root with
' four form-group nodes, then fill each group through GenerateChildnodes from arrobjFaxForms,
' filtering by group type and year. Node tags tell the tree levels apart: roots carry an Integer,
' group nodes a string such as "index|CY" or "index|PY", and leaf nodes the FaxForm itself. A drag
' starts only from String-tagged group nodes, and the previous-year drop handler moves the
' selected current-year group under the matching previous-year root, placing it after any group
' with the same title.
Imports System.Data.OleDb
Imports Microsoft.Office.Tools.Excel
Imports Microsoft.Office.Interop.Excel
Imports ExcelFormulaParser
Imports Add_Ins_Helper
Imports AlriDorNew.AlriDorNew
Imports JaldaTro
Imports Telerik.WinControls.UI

Partial Public Class FrmView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Helper instance created with the form, built from the web service URL that
    ''' ApplicationSettings.LoadWSUrl returns.
    ''' </summary>
    Dim objDisplayViewForm As Object = Add_Ins_Helper.AddInsSupport.GetInstance(ApplicationSettings.LoadWSUrl())
    Dim objFaxFormData As Add_Ins_Helper.TemplateDesignerData = New Add_Ins_Helper.TemplateDesignerData
    Friend arrobjCrFaxForms As New List(Of FaxForm)
    ''' <summary>
    ''' Forms read by GenerateChildnodes and GenerateModifyChildnodes; each form's strGroupType and
    ''' year fields decide which group node, if any, it appears under.
    ''' </summary>
    Friend arrobjFaxForms As New List(Of FaxForm)
    Friend arrmodobjFaxForms As New List(Of FaxForm)
    Dim rcmInsertField As New RadContextMenu()
    Dim rmiInsertField As New RadMenuItem()
    ''' <summary>
    ''' Records which tree a drag started from: 1 for the current-year tree, 2 for the previous-year
    ''' tree, 0 before any drag. The drop handler acts only on 1.
    ''' </summary>
    Dim intDragSelection As Integer = 0
    ''' <summary>
    ''' Current-year nodes. GenerateCurrentYearTreeview gives the roots Integer tags 0 to 2 and the
    ''' groups "index|CY" tags. GenerateChildnodes matches group titles by substring, so editing a
    ''' title can change which forms the group receives.
    ''' </summary>
    Dim CrrootNodeTax As New RadTreeNode("Tax Forms")
    Dim CrrootNodeTransc As New RadTreeNode("Transcripts")
    Dim CrrootNodeIRS As New RadTreeNode("IRS Forms")
    Dim CrChildnodeTax As New RadTreeNode("Form 1040:U.S.Individual Income Tax Return")
    Dim CrChildnodeTax1 As New RadTreeNode("Form 1065 (Return of Partnership Income) & Schedule K-1")
    Dim CrChildnodeTax2 As New RadTreeNode("Form 1120S (U.S Income Tax Return for an S Corporation) & Schedule K-1")
    Dim CrChildnodeTax3 As New RadTreeNode("Form 1120: U.S. Corporation Income Tax Return")
    Dim CrModChildnodeTax As New RadTreeNode("Form 1040:U.S.Individual Income Tax Return")
    Dim CrModChildnodeTax1 As New RadTreeNode("Form 1065:Return of Partnership Income")
    Dim CrModChildnodeTax2 As New RadTreeNode("Form 1120S:U.S Income Tax Return for an S Corporation")
    Dim CrModChildnodeTax3 As New RadTreeNode("Form 1120: U.S. Corporation Income Tax Return")
    Dim CrChildnodeIRS As New RadTreeNode("Source Document")
    Dim CrModChildnodeIRS As New RadTreeNode("Source Document")
    ''' <summary>
    ''' Previous-year counterparts, tagged "index|PY". The drop handler compares these group titles
    ''' with the dragged node's text to decide where the node goes.
    ''' </summary>
    Dim PrrootNodeTax As New RadTreeNode("Tax Forms")
    Dim PrrootNodeTransc As New RadTreeNode("Transcripts")
    Dim PrrootNodeIRS As New RadTreeNode("IRS Forms")
    Dim PrChildnodeTax As New RadTreeNode("Form 1040:U.S.Individual Income Tax Return")
    Dim PrChildnodeTax1 As New RadTreeNode("Form 1065 (Return of Partnership Income) & Schedule K-1")
    Dim PrChildnodeTax2 As New RadTreeNode("Form 1120S (U.S Income Tax Return for an S Corporation) & Schedule K-1")
    Dim PrChildnodeTax3 As New RadTreeNode("Form 1120: U.S. Corporation Income Tax Return")
    Dim PrModChidnodeTax As New RadTreeNode("Form 1040:U.S.Individual Income Tax Return")
    Dim PrModChidnodeTax1 As New RadTreeNode("Form 1065:Return of Partnership Income")
    Dim PrModChidnodeTax2 As New RadTreeNode("Form 1120S:U.S Income Tax Return for an S Corporation")
    Dim PrModChildnodeTax3 As New RadTreeNode("Form 1120: U.S. Corporation Income Tax Return")
    Dim PrChildnodeIRS As New RadTreeNode("Source Document")
    Dim PrModChildnodeIRS As New RadTreeNode("Source Document")
    Dim myImageList As New ImageList

    Dim strViewFormDataSheet As String = "ViewFormDataSheet"
    Dim strViewFormStructureSheet As String = "ViewFormStructureSheet"

#Region "DeclareVariable"
    Dim dctCrFaxFieldId As New Dictionary(Of String, String)
    Dim dctPrFaxFieldId As New Dictionary(Of String, String)
    Dim dctAddDeleteData As New Dictionary(Of FaxForm, String)
    Dim dctClearData As New Dictionary(Of FaxForm, String)
    Dim dctAddAppendData As New Dictionary(Of FaxForm, String)
    Dim dctClearAppendData As New Dictionary(Of FaxForm, String)
    Dim dctMapFaxFormid As New Dictionary(Of Integer, Integer)
    Dim dctadddeleteRepeteableFaxForm As New Dictionary(Of FaxForm, Integer)
    Dim dctadddeleteRepetableFormula As New Dictionary(Of FaxForm, String)
    Dim dctClearAppendRepeteableFaxForm As New Dictionary(Of FaxForm, Integer)
    Dim dctaddAppendRepeteableFaxForm As New Dictionary(Of FaxForm, Integer)
    Dim dctUserDefinedComment As New Dictionary(Of String, String)
    Dim dctDataFormula As New Dictionary(Of String, String)
    Dim dctCommentFormulaData As New Dictionary(Of String, String)
    Dim dctDataFormula1 As New Dictionary(Of String, String)
    Dim dctOriginalFaxFormStatus As New Dictionary(Of FaxForm, Integer)
    Dim dtDesignerData As New System.Data.DataTable("DesignerData")
    Dim CommonFnct As New CommonFunction
    Dim dctAppendedFormula As New Dictionary(Of String, String)
#End Region

    Public Sub New()
        InitializeComponent()
        Dim newNode As New RadTreeNode()
    End Sub

    ''' <summary>
    ''' Styles the current-year tree, tags its nodes and attaches only the "Tax Forms" root with its
    ''' four groups. The Transcripts and IRS roots and the Source Document group are tagged but not
    ''' added here. intYr is passed straight to GenerateChildnodes, so the caller chooses which
    ''' year's forms appear. Any exception is logged and shown in a message box rather than
    ''' propagated.
    ''' </summary>
    Public Sub GenerateCurrentYearTreeview(ByVal intYr As FaxForm.TaxYearTypeEnum)
        Try
            RadCrFaxFormtreeview.TreeViewElement.FullRowSelect = False
            RadCrFaxFormtreeview.TreeViewElement.ExpandImage = ImageList1.Images(0)
            RadCrFaxFormtreeview.TreeViewElement.HoveredExpandImage = ImageList1.Images(0)
            RadCrFaxFormtreeview.TreeViewElement.CollapseImage = ImageList1.Images(1)
            RadCrFaxFormtreeview.TreeViewElement.HoveredCollapseImage = ImageList1.Images(1)
            CrrootNodeTax.Font = New System.Drawing.Font("Verdana", 10, System.Drawing.FontStyle.Regular)
            CrrootNodeTax.Checked = True
            ' Integer tags mark the roots. ItemDrag starts a drag only for String tags, so a root
            ' can't be dragged.
            CrrootNodeTax.Tag = 0
            CrrootNodeTransc.Checked = True
            CrrootNodeTransc.Tag = 1
            CrrootNodeIRS.Checked = True
            CrrootNodeIRS.Tag = 2
            CrrootNodeTransc.Font = New System.Drawing.Font("Verdana", 10, System.Drawing.FontStyle.Regular)
            CrrootNodeIRS.Font = New System.Drawing.Font("Verdana", 10, System.Drawing.FontStyle.Regular)

            CrChildnodeTax.Font = New System.Drawing.Font("Verdana", 9, System.Drawing.FontStyle.Regular)
            ' The drop handler parses this tag: the number before the pipe is the group's default
            ' position under its root.
            CrChildnodeTax.Tag = "0|CY"
            CrChildnodeTax.Checked = True
            CrChildnodeTax1.Font = New System.Drawing.Font("Verdana", 9, System.Drawing.FontStyle.Regular)
            CrChildnodeTax1.Tag = "1|CY"
            CrChildnodeTax1.Checked = True
            CrChildnodeTax2.Font = New System.Drawing.Font("Verdana", 9, System.Drawing.FontStyle.Regular)
            CrChildnodeTax2.Tag = "2|CY"
            CrChildnodeTax2.Checked = True
            CrChildnodeTax3.Font = New System.Drawing.Font("Verdana", 9, System.Drawing.FontStyle.Regular)
            CrChildnodeTax3.Tag = "3|CY"
            CrChildnodeTax3.Checked = True
            CrChildnodeIRS.Font = New System.Drawing.Font("Verdana", 9, System.Drawing.FontStyle.Regular)
            CrChildnodeIRS.Tag = "4|CY"
            CrChildnodeIRS.Checked = True
            RadCrFaxFormtreeview.Nodes.Add(CrrootNodeTax)
            CrrootNodeTax.ExpandAll()

            CrrootNodeTax.Nodes.Add(CrChildnodeTax) '1040
            ' Each group is added to the root before it is filled. GenerateChildnodes appends
            ' leaves without clearing, so calling this method a second time adds a duplicate set
            ' of leaves.
            GenerateChildnodes(CrChildnodeTax, intYr)
            CrrootNodeTax.Nodes.Add(CrChildnodeTax1) '1065
            GenerateChildnodes(CrChildnodeTax1, intYr)
            CrrootNodeTax.Nodes.Add(CrChildnodeTax2) '1120S
            GenerateChildnodes(CrChildnodeTax2, intYr)
            CrrootNodeTax.Nodes.Add(CrChildnodeTax3) '1120
            GenerateChildnodes(CrChildnodeTax3, intYr)


            ' Expanded after population so that the leaves just added are visible.
            CrChildnodeTax.ExpandAll()
            CrChildnodeTax1.ExpandAll()
            CrChildnodeTax2.ExpandAll()
            CrChildnodeTax3.ExpandAll()
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        Finally
        End Try

    End Sub
    ''' <summary>
    ''' Mirrors GenerateCurrentYearTreeview for the previous-year tree, using "|PY" tags. intYr
    ''' again goes straight to GenerateChildnodes, and exceptions are logged and shown the same way.
    ''' </summary>
    Public Sub GeneratePreviousTreeview(ByVal intYr As FaxForm.TaxYearTypeEnum)
        Try
            RadPrFaxFormtreeview.TreeViewElement.FullRowSelect = False
            RadPrFaxFormtreeview.TreeViewElement.ExpandImage = ImageList1.Images(0)
            RadPrFaxFormtreeview.TreeViewElement.HoveredExpandImage = ImageList1.Images(0)
            RadPrFaxFormtreeview.TreeViewElement.CollapseImage = ImageList1.Images(1)
            RadPrFaxFormtreeview.TreeViewElement.HoveredCollapseImage = ImageList1.Images(1)

            PrrootNodeTax.Font = New System.Drawing.Font("Verdana", 10, System.Drawing.FontStyle.Regular)
            PrrootNodeTransc.Font = New System.Drawing.Font("Verdana", 10, System.Drawing.FontStyle.Regular)
            PrrootNodeIRS.Font = New System.Drawing.Font("Verdana", 10, System.Drawing.FontStyle.Regular)

            PrrootNodeTax.Checked = True
            PrrootNodeTax.Tag = 0
            PrrootNodeTransc.Checked = True
            PrrootNodeTransc.Tag = 1
            PrrootNodeIRS.Checked = True
            PrrootNodeIRS.Tag = 2
            RadPrFaxFormtreeview.Nodes.Add(PrrootNodeTax)
            PrrootNodeTax.ExpandAll()


            PrChildnodeTax.Font = New System.Drawing.Font("Verdana", 9, System.Drawing.FontStyle.Regular)
            PrChildnodeTax.Tag = "0|PY"
            PrChildnodeTax.Checked = True
            PrChildnodeTax1.Font = New System.Drawing.Font("Verdana", 9, System.Drawing.FontStyle.Regular)
            PrChildnodeTax1.Tag = "1|PY"
            PrChildnodeTax1.Checked = True
            PrChildnodeTax2.Font = New System.Drawing.Font("Verdana", 9, System.Drawing.FontStyle.Regular)
            PrChildnodeTax2.Tag = "2|PY"
            PrChildnodeTax2.Checked = True
            PrChildnodeTax3.Font = New System.Drawing.Font("Verdana", 9, System.Drawing.FontStyle.Regular)
            PrChildnodeTax3.Tag = "3|PY"
            PrChildnodeTax3.Checked = True
            PrChildnodeIRS.Font = New System.Drawing.Font("Verdana", 9, System.Drawing.FontStyle.Regular)
            PrChildnodeIRS.Tag = "4|PY"
            PrChildnodeIRS.Checked = True

            PrrootNodeTax.Nodes.Add(PrChildnodeTax) '1040
            GenerateChildnodes(PrChildnodeTax, intYr)
            PrrootNodeTax.Nodes.Add(PrChildnodeTax1) '1065
            GenerateChildnodes(PrChildnodeTax1, intYr)
            PrrootNodeTax.Nodes.Add(PrChildnodeTax2) '1120S
            GenerateChildnodes(PrChildnodeTax2, intYr)
            PrrootNodeTax.Nodes.Add(PrChildnodeTax3) '1120
            GenerateChildnodes(PrChildnodeTax3, intYr)

            PrChildnodeTax.ExpandAll()
            PrChildnodeTax1.ExpandAll()
            PrChildnodeTax2.ExpandAll()
            PrChildnodeTax3.ExpandAll()
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Adds one leaf for each form in arrobjFaxForms whose group type matches the parent's title
    ''' and whose OriginalYr equals intyr. The leaf text is FormName followed by Taxyear in
    ''' parentheses, and the check state copies fn.checked. The Tag holds the FaxForm itself, which
    ''' is how leaves are told apart from String-tagged groups. A form that matches no branch is
    ''' skipped.
    ''' </summary>
    Private Sub GenerateChildnodes(ByVal parentnode As RadTreeNode, ByVal intyr As FaxForm.TaxYearTypeEnum)
        Try
            For Each fn As FaxForm In arrobjFaxForms
                ' Parents are matched on substrings of the node's string form. "1040" and "1065"
                ' each appear in only one group title.
                If (parentnode.ToString.Contains("1040") AndAlso fn.strGroupType = "Form 1040" AndAlso fn.OriginalYr = intyr) Then
                    Dim RadTreeNode1 As New RadTreeNode
                    RadTreeNode1.Text = fn.FormName & " (" & fn.Taxyear & ")"
                    RadTreeNode1.Checked = fn.checked
                    RadTreeNode1.Tag = fn
                    RadTreeNode1.Font = New System.Drawing.Font("Verdana", 8, System.Drawing.FontStyle.Regular)
                    parentnode.Nodes.Add(RadTreeNode1)
                ElseIf (parentnode.ToString.Contains("1065") AndAlso fn.strGroupType = "Form 1065" AndAlso fn.OriginalYr = intyr) Then
                    Dim RadTreeNode1 As New RadTreeNode
                    RadTreeNode1.Text = fn.FormName & " (" & fn.Taxyear & ")"
                    RadTreeNode1.Checked = fn.checked
                    RadTreeNode1.Tag = fn
                    RadTreeNode1.Font = New System.Drawing.Font("Verdana", 8, System.Drawing.FontStyle.Regular)
                    parentnode.Nodes.Add(RadTreeNode1)
                ElseIf (parentnode.ToString.Contains("1120S") AndAlso fn.strGroupType = "Form 1120S" AndAlso fn.OriginalYr = intyr) Then
                    Dim RadTreeNode1 As New RadTreeNode
                    RadTreeNode1.Text = fn.FormName & " (" & fn.Taxyear & ")"
                    RadTreeNode1.Checked = fn.checked
                    RadTreeNode1.Tag = fn
                    RadTreeNode1.Font = New System.Drawing.Font("Verdana", 8, System.Drawing.FontStyle.Regular)
                    parentnode.Nodes.Add(RadTreeNode1)
                ElseIf (parentnode.ToString.Contains("Form 1120: U.S. Corporation Income Tax Return") AndAlso fn.strGroupType = "Form 1120" AndAlso fn.OriginalYr = intyr) Then
                    Dim RadTreeNode1 As New RadTreeNode
                    RadTreeNode1.Text = fn.FormName & " (" & fn.Taxyear & ")"
                    RadTreeNode1.Checked = fn.checked
                    RadTreeNode1.Tag = fn
                    RadTreeNode1.Font = New System.Drawing.Font("Verdana", 8, System.Drawing.FontStyle.Regular)
                    parentnode.Nodes.Add(RadTreeNode1)
                ElseIf (parentnode.ToString.Contains("Source Document") AndAlso fn.strGroupType = "Source Document" AndAlso fn.OriginalYr = intyr) Then
                    Dim RadTreeNode1 As New RadTreeNode
                    RadTreeNode1.Text = fn.FormName & " (" & fn.Taxyear & ")"
                    RadTreeNode1.Checked = fn.checked
                    RadTreeNode1.Tag = fn
                    RadTreeNode1.Font = New System.Drawing.Font("Verdana", 8, System.Drawing.FontStyle.Regular)
                    parentnode.Nodes.Add(RadTreeNode1)

                End If

            Next
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Works like GenerateChildnodes but picks forms reassigned to intyr: ModifiedYr must equal
    ''' intyr while OriginalYr differs. For the same year, a form therefore never appears both here
    ''' and in the GenerateChildnodes result.
    ''' </summary>
    Private Sub GenerateModifyChildnodes(ByVal parentnode As RadTreeNode, ByVal intyr As FaxForm.TaxYearTypeEnum)
        Try
            For Each fn As FaxForm In arrobjFaxForms
                If (parentnode.ToString.Contains("1040") AndAlso fn.strGroupType = "Form 1040" AndAlso fn.ModifiedYr = intyr AndAlso fn.OriginalYr <> intyr) Then
                    Dim RadTreeNode1 As New RadTreeNode
                    RadTreeNode1.Text = fn.FormName & " (" & fn.Taxyear & ")"
                    RadTreeNode1.Checked = fn.checked
                    RadTreeNode1.Tag = fn
                    RadTreeNode1.Font = New System.Drawing.Font("Verdana", 8, System.Drawing.FontStyle.Regular)
                    parentnode.Nodes.Add(RadTreeNode1)
                ElseIf (parentnode.ToString.Contains("1065") AndAlso fn.strGroupType = "Form 1065" AndAlso fn.ModifiedYr = intyr AndAlso fn.OriginalYr <> intyr) Then
                    Dim RadTreeNode1 As New RadTreeNode
                    RadTreeNode1.Text = fn.FormName & " (" & fn.Taxyear & ")"
                    RadTreeNode1.Checked = fn.checked
                    RadTreeNode1.Tag = fn
                    RadTreeNode1.Font = New System.Drawing.Font("Verdana", 8, System.Drawing.FontStyle.Regular)
                    parentnode.Nodes.Add(RadTreeNode1)
                ElseIf (parentnode.ToString.Contains("1120S") AndAlso fn.strGroupType = "Form 1120S" AndAlso fn.ModifiedYr = intyr AndAlso fn.OriginalYr <> intyr) Then
                    Dim RadTreeNode1 As New RadTreeNode
                    RadTreeNode1.Text = fn.FormName & " (" & fn.Taxyear & ")"
                    RadTreeNode1.Checked = fn.checked
                    RadTreeNode1.Tag = fn
                    RadTreeNode1.Font = New System.Drawing.Font("Verdana", 8, System.Drawing.FontStyle.Regular)
                    parentnode.Nodes.Add(RadTreeNode1)
                End If
            Next
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub

    Private Sub RadCrFaxFormtreeview_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadCrFaxFormtreeview.Enter

    End Sub

    ''' <summary>
    ''' Marks the drag as coming from the current-year tree, then starts a move only for
    ''' String-tagged nodes, meaning group nodes such as "1|CY". Roots (Integer tags) and form
    ''' leaves (FaxForm tags) can't be dragged.
    ''' </summary>
    Private Sub RadCrFaxFormtreeview_ItemDrag(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.RadTreeViewEventArgs) Handles RadCrFaxFormtreeview.ItemDrag
        intDragSelection = 1
        If (e.Node.Tag.GetType.Name.ToString() = "String") Then
            DoDragDrop(e.Node, DragDropEffects.Move)
        End If

    End Sub
    ''' <summary>
    ''' Same check for the previous-year tree, recording 2. The drop handler ignores that value.
    ''' </summary>
    Private Sub RadPrFaxFormtreeview_ItemDrag(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.RadTreeViewEventArgs)
        intDragSelection = 2
        If (e.Node.Tag.GetType.Name.ToString() = "String") Then
            DoDragDrop(e.Node, DragDropEffects.Move)
        End If
    End Sub

    ''' <summary>
    ''' Moves the node currently selected in the current-year tree into the previous-year tree. The
    ''' drag payload in e is not read.
    ''' </summary>
    Private Sub RadPrFaxFormtreeview_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        Dim instIndex As Integer
        Dim MaxIndex As Integer
        Dim ChildNode As RadTreeNode
        Dim objmodNode As New RadTreeNode
        If (intDragSelection = 1) Then


            ' Only String-tagged group nodes are moved. objmodNode keeps the old parent so it can
            ' be reselected after the move.
            If (RadCrFaxFormtreeview.SelectedNode.Tag.GetType.Name.ToString() = "String") Then
                objmodNode = RadCrFaxFormtreeview.SelectedNode.Parent
                If (RadCrFaxFormtreeview.SelectedNode.Parent.ToString() = "Tax Forms") Then
                    Dim temp As String = RadCrFaxFormtreeview.SelectedNode.Tag.ToString
                    ' A tag such as "1|CY" splits into "1" and "CY", and the number becomes the
                    ' default insert position.
                    Dim arrnode() As String = temp.Split("|")
                    MaxIndex = Convert.ToInt64(arrnode(0))
                    ' Looks for a previous-year group with the same title. If one sits at an Index
                    ' past its own tagged position, the new node goes right after it; otherwise it
                    ' goes one past the tagged position. Example: drag "1|CY" (1065) while the
                    ' previous tree holds four groups at indexes 0 to 3 tagged 0 to 3. The 1065
                    ' match is at Index 1, which is not greater than 1, so MaxIndex becomes 2.
                    For Each ChildNode In PrrootNodeTax.Nodes
                        If ChildNode.Text = RadCrFaxFormtreeview.SelectedNode.Text Then
                            Dim arrnode1() As String = ChildNode.Tag.ToString.Split("|")
                            If ChildNode.Index > Convert.ToInt64(arrnode1(0)) Then
                                MaxIndex = ChildNode.Index + 1
                            Else
                                MaxIndex = MaxIndex + 1
                            End If
                            Exit For
                        End If
                    Next
                    ' instIndex is the last valid child index. Continuing the example, four groups
                    ' give 3, which is not less than 2, so the node is inserted at index 2,
                    ' directly after the existing 1065 group. When MaxIndex lies past the last
                    ' index, the node is appended instead, so Insert only receives an index within
                    ' the current children.
                    If (PrrootNodeTax.Nodes.Count = 0) Then
                        instIndex = 0
                    Else
                        instIndex = PrrootNodeTax.Nodes.Count - 1
                    End If

                    ' ModifiedYr runs on the node while it is still under its current-year parent.
                    ModifiedYr(RadCrFaxFormtreeview.SelectedNode)
                    If (instIndex < MaxIndex) Then
                        PrrootNodeTax.Nodes.Add(RadCrFaxFormtreeview.SelectedNode)
                    Else
                        PrrootNodeTax.Nodes.Insert(MaxIndex, RadCrFaxFormtreeview.SelectedNode)

                    End If
                    ' Reselects the group's former parent in the current-year tree.
                    objmodNode.Selected = True
                Else
                    ' A non-tax group goes under the previous-year Transcripts root when
                    ' dragNode's parent is titled "Transcripts", and under the IRS Forms root
                    ' otherwise.
                    If (dragNode.Parent.ToString = "Transcripts") Then
                        PrrootNodeTransc.Nodes.Add(RadCrFaxFormtreeview.SelectedNode)
                    Else
                        PrrootNodeIRS.Nodes.Add(RadCrFaxFormtreeview.SelectedNode)
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sets the Move effect so a move can be dropped here; without an effect the drop is refused.
    ''' </summary>
    Private Sub RadTreeView2_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        e.Effect = DragDropEffects.Move
    End Sub
    ''' <summary>
    ''' Same Move effect for the current-year tree.
    ''' </summary>
    Private Sub RadCrFaxFormtreeview_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles RadCrFaxFormtreeview.DragEnter
        e.Effect = DragDropEffects.Move
    End Sub

End Class
