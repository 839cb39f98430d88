' Stand-in for Telerik UI for WinForms (outside code): RadTreeView, its nodes and its element, built on
' System.Windows.Forms.TreeView (namespace Telerik.WinControls.UI).
Imports Telerik.WinControls

Namespace Telerik.WinControls.UI

    Public Enum ExpandAnimation
        None
        Opacity
    End Enum

    Public Delegate Sub RadTreeViewEventHandler(ByVal sender As Object, ByVal e As RadTreeViewEventArgs)
    Public Delegate Sub RadTreeViewCancelEventHandler(ByVal sender As Object, ByVal e As RadTreeViewCancelEventArgs)
    Public Delegate Sub RadTreeViewMouseEventHandler(ByVal sender As Object, ByVal e As RadTreeViewMouseEventArgs)

    Public Class RadTreeViewEventArgs
        Inherits EventArgs

        Private ReadOnly _node As RadTreeNode

        Public Sub New(ByVal node As RadTreeNode)
            _node = node
        End Sub

        Public ReadOnly Property Node As RadTreeNode
            Get
                Return _node
            End Get
        End Property

    End Class

    Public Class RadTreeViewCancelEventArgs
        Inherits RadTreeViewEventArgs

        Public Sub New(ByVal node As RadTreeNode)
            MyBase.New(node)
        End Sub

        Public Property Cancel As Boolean

    End Class

    Public Class RadTreeViewMouseEventArgs
        Inherits RadTreeViewEventArgs

        Private ReadOnly _original As MouseEventArgs

        Public Sub New(ByVal node As RadTreeNode, ByVal original As MouseEventArgs)
            MyBase.New(node)
            _original = original
        End Sub

        Public ReadOnly Property OriginalEventArgs As MouseEventArgs
            Get
                Return _original
            End Get
        End Property

    End Class

    ''' <summary>The plus/minus sign of a node.</summary>
    Public Class ExpanderItem
        Inherits RadItem
    End Class

    ''' <summary>A node's check box.</summary>
    Public Class RadToggleButtonElement
        Inherits RadItem
    End Class

    ''' <summary>An editor open in a node. The stand-in edits no node in place, so none is ever open.</summary>
    Public Class BaseInputEditor

        Public ReadOnly Property EditorElement As RadElement
            Get
                Return Nothing
            End Get
        End Property

    End Class

    ''' <summary>
    ''' A tree node: a System.Windows.Forms.TreeNode whose children and parent are RadTreeNodes.
    ''' </summary>
    Public Class RadTreeNode
        Inherits TreeNode

        Public Sub New()
        End Sub

        Public Sub New(ByVal text As String)
            MyBase.New(text)
        End Sub

        Public Shadows ReadOnly Property Nodes As RadTreeNodeCollection
            Get
                Return New RadTreeNodeCollection(MyBase.Nodes)
            End Get
        End Property

        Public Shadows ReadOnly Property Parent As RadTreeNode
            Get
                Return TryCast(MyBase.Parent, RadTreeNode)
            End Get
        End Property

        ''' <summary>The menu the tree shows when the node is right-clicked.</summary>
        Public Shadows Property ContextMenu As RadContextMenu

        Public Property Font As Font
            Get
                Return NodeFont
            End Get
            Set(value As Font)
                NodeFont = value
            End Set
        End Property

        ''' <summary>Whether the node takes drops; kept for the caller, the tree handles drops itself.</summary>
        Public Property AllowDrop As Boolean = True

        Public Property Selected As Boolean
            Get
                Return IsSelected
            End Get
            Set(value As Boolean)
                If TreeView Is Nothing Then Return
                If value Then
                    TreeView.SelectedNode = Me
                ElseIf IsSelected Then
                    TreeView.SelectedNode = Nothing
                End If
            End Set
        End Property

        Public Property Expanded As Boolean
            Get
                Return IsExpanded
            End Get
            Set(value As Boolean)
                If value Then Expand() Else Collapse()
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return Text
        End Function

    End Class

    ''' <summary>The extent of a tree's horizontal scrolling.</summary>
    Public Class TreeScrollProperties

        Private ReadOnly _maximum As Integer

        Friend Sub New(ByVal maximum As Integer)
            _maximum = maximum
        End Sub

        ''' <summary>The width in pixels that the widest shown node needs.</summary>
        Public ReadOnly Property Maximum As Integer
            Get
                Return _maximum
            End Get
        End Property

    End Class

    ''' <summary>
    ''' The children of a tree or a node, over the TreeNodeCollection that holds them.
    ''' </summary>
    Public Class RadTreeNodeCollection
        Implements IEnumerable

        Private ReadOnly _nodes As TreeNodeCollection

        Friend Sub New(ByVal nodes As TreeNodeCollection)
            _nodes = nodes
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _nodes.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As RadTreeNode
            Get
                Return DirectCast(_nodes(index), RadTreeNode)
            End Get
        End Property

        Public Sub Add(ByVal node As RadTreeNode)
            Detach(node)
            _nodes.Add(node)
        End Sub

        Public Function Add(ByVal text As String) As RadTreeNode
            Dim node As New RadTreeNode(text)
            _nodes.Add(node)
            Return node
        End Function

        Public Sub Insert(ByVal index As Integer, ByVal node As RadTreeNode)
            Detach(node)
            _nodes.Insert(index, node)
        End Sub

        ' A node stands in one place: adding one that is in a tree or under a node moves it here.
        Private Shared Sub Detach(ByVal node As RadTreeNode)
            If node.TreeView IsNot Nothing OrElse DirectCast(node, TreeNode).Parent IsNot Nothing Then node.Remove()
        End Sub

        Public Sub Remove(ByVal node As RadTreeNode)
            _nodes.Remove(node)
        End Sub

        Public Sub Clear()
            _nodes.Clear()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _nodes.GetEnumerator()
        End Function

    End Class

    ''' <summary>
    ''' The element that lays out and handles the tree: hit tests and mouse-down. A subclass may take over
    ''' ProcessMouseDown; the tree creates its element through RadTreeView.CreateTreeViewElement.
    ''' </summary>
    Public Class RadTreeViewElement
        Inherits RadElement

        Private _tree As RadTreeView
        Private _elementTree As ComponentElementTree

        Friend Sub Attach(ByVal tree As RadTreeView)
            _tree = tree
            OwnerControl = tree
            _elementTree = New ComponentElementTree(tree, AddressOf HitTest)
        End Sub

        Protected Overridable ReadOnly Property ThemeEffectiveType As Type
            Get
                Return GetType(RadTreeViewElement)
            End Get
        End Property

        Public ReadOnly Property ElementTree As ComponentElementTree
            Get
                Return _elementTree
            End Get
        End Property

        ''' <summary>True while a node's label is being edited.</summary>
        Public ReadOnly Property IsEditing As Boolean
            Get
                Return _tree IsNot Nothing AndAlso _tree.Editing
            End Get
        End Property

        ''' <summary>
        ''' Always Nothing here, even while IsEditing is true during a label edit, whereas in
        ''' Telerik it gives the editor open in the node.
        ''' </summary>
        Public ReadOnly Property ActiveEditor As Object
            Get
                Return Nothing
            End Get
        End Property

        Public Property FullRowSelect As Boolean
            Get
                Return _tree.FullRowSelect
            End Get
            Set(value As Boolean)
                _tree.FullRowSelect = value
            End Set
        End Property

        ' The images drawn for the plus/minus signs; the System.Windows.Forms tree draws its own.
        Public Property ExpandImage As Image
        Public Property CollapseImage As Image
        Public Property HoveredExpandImage As Image
        Public Property HoveredCollapseImage As Image

        Public Function GetNodeAt(ByVal point As Point) As RadTreeNode
            Return TryCast(_tree.GetNodeAt(point), RadTreeNode)
        End Function

        ''' <summary>
        ''' Handles a mouse-down on the tree: selects the node under the mouse (not on its expander; either button, so a
        ''' node's menu and a drag from it act on the selected node) and raises NodeMouseDown. True where there is one.
        ''' </summary>
        Protected Friend Overridable Function ProcessMouseDown(ByVal e As MouseEventArgs) As Boolean
            Dim node As RadTreeNode = GetNodeAt(e.Location)
            If node Is Nothing Then Return False
            If _tree.HitTest(e.Location).Location <> TreeViewHitTestLocations.PlusMinus Then _tree.SelectedNode = node
            _tree.RaiseNodeMouseDown(New RadTreeViewMouseEventArgs(node, e))
            Return True
        End Function

        Private Function HitTest(ByVal point As Point) As RadElement
            Dim info As TreeViewHitTestInfo = _tree.HitTest(point)
            Select Case info.Location
                Case TreeViewHitTestLocations.PlusMinus
                    ' Each call builds a new element that stands for the kind of spot hit, so two
                    ' hits on the same expander give different objects, and a node's text comes
                    ' back as a plain RadItem. Telerik instead returns the element that the tree
                    ' already holds for that node.
                    Return New ExpanderItem() With {.ParentElement = Me}
                Case TreeViewHitTestLocations.StateImage
                    Return New RadToggleButtonElement() With {.ParentElement = Me}
                Case TreeViewHitTestLocations.None
                    Return Nothing
                Case Else
                    Return If(info.Node Is Nothing, Nothing, New RadItem() With {.ParentElement = Me, .Text = info.Node.Text})
            End Select
        End Function

    End Class

    ''' <summary>
    ''' Tree view over System.Windows.Forms.TreeView, raising the Rad events with RadTreeNodes.
    ''' </summary>
    Public Class RadTreeView
        Inherits TreeView
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly _element As RadTreeViewElement
        Private ReadOnly _rootElement As RootRadElement
        Private _spacing As Integer
        Friend Editing As Boolean

        Public Shadows Event ItemDrag As RadTreeViewEventHandler
        Public Shadows Event NodeMouseClick As RadTreeViewEventHandler
        Public Event NodeMouseDown As RadTreeViewMouseEventHandler
        Public Event NodeMouseMove As RadTreeViewMouseEventHandler
        Public Event NodeCheckedChanged As RadTreeViewEventHandler
        Public Event SelectedNodeChanging As RadTreeViewCancelEventHandler

        Public Sub New()
            _rootElement = New RootRadElement(Me)
            _element = CreateTreeViewElement()
            _element.Attach(Me)
            _element.ParentElement = _rootElement
            HideSelection = False
        End Sub

        Protected Overridable Function CreateTreeViewElement() As RadTreeViewElement
            Return New RadTreeViewElement()
        End Function

        Public ReadOnly Property TreeViewElement As RadTreeViewElement
            Get
                Return _element
            End Get
        End Property

        Public ReadOnly Property RootElement As RootRadElement
            Get
                Return _rootElement
            End Get
        End Property

        ''' <summary>
        ''' Only stored: the stub applies no theme, whereas Telerik picks the control's theme by
        ''' this name.
        ''' </summary>
        Public Overridable Property ThemeClassName As String = GetType(RadTreeView).FullName

        Public Shadows ReadOnly Property Nodes As RadTreeNodeCollection
            Get
                Return New RadTreeNodeCollection(MyBase.Nodes)
            End Get
        End Property

        Public Shadows Property SelectedNode As RadTreeNode
            Get
                Return TryCast(MyBase.SelectedNode, RadTreeNode)
            End Get
            Set(value As RadTreeNode)
                MyBase.SelectedNode = value
            End Set
        End Property

        Public ReadOnly Property HorizontalScroll As TreeScrollProperties
            Get
                Return New TreeScrollProperties(Widest(MyBase.Nodes))
            End Get
        End Property

        Private Shared Function Widest(ByVal nodes As TreeNodeCollection) As Integer
            Dim result As Integer = 0
            For Each node As TreeNode In nodes
                result = Math.Max(result, node.Bounds.Right)
                If node.IsExpanded Then result = Math.Max(result, Widest(node.Nodes))
            Next
            Return result
        End Function

        ''' <summary>
        ''' Only stored; nothing in this stub reads these settings. In Telerik they turn on adding
        ''' nodes, drag and drop, selecting several nodes and the expand animations, but here the
        ''' tree keeps plain TreeView behaviour with a single selected node.
        ''' </summary>
        Public Property AllowAdd As Boolean
        Public Property AllowAddNewInContextMenu As Boolean
        Public Property AllowDragDrop As Boolean
        Public Property AllowDragDropBetweenTreeViews As Boolean
        Public Property AllowMultiselect As Boolean
        Public Property AllowPlusMinusAnimation As Boolean
        Public Property ExpandAnimation As ExpandAnimation

        ''' <summary>Checking a node checks or unchecks its children with it.</summary>
        Public Property AutoCheckChildNodes As Boolean

        Public Property ShowItemToolTips As Boolean
            Get
                Return ShowNodeToolTips
            End Get
            Set(value As Boolean)
                ShowNodeToolTips = value
            End Set
        End Property

        ''' <summary>Pixels added between two nodes' rows.</summary>
        Public Property SpacingBetweenNodes As Integer
            Get
                Return _spacing
            End Get
            Set(value As Integer)
                ' The spacing is folded into ItemHeight, so ItemHeight reads back with it
                ' included. For example, with ItemHeight 16 and spacing 0, setting 4 gives 20, and
                ' then setting 2 gives 20 - 4 + 2 = 18. The result is never below 1. Telerik keeps
                ' the spacing apart from ItemHeight.
                ItemHeight = Math.Max(1, ItemHeight - _spacing + value)
                _spacing = value
            End Set
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Friend Sub RaiseNodeMouseDown(ByVal e As RadTreeViewMouseEventArgs)
            RaiseEvent NodeMouseDown(Me, e)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            _element.ProcessMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If e.Button <> MouseButtons.Right Then Return
            Dim node As RadTreeNode = _element.GetNodeAt(e.Location)
            If node IsNot Nothing AndAlso node.ContextMenu IsNot Nothing Then node.ContextMenu.Show(Me, e.Location)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim node As RadTreeNode = _element.GetNodeAt(e.Location)
            If node IsNot Nothing Then RaiseEvent NodeMouseMove(Me, New RadTreeViewMouseEventArgs(node, e))
        End Sub

        Protected Overrides Sub OnNodeMouseClick(ByVal e As TreeNodeMouseClickEventArgs)
            MyBase.OnNodeMouseClick(e)
            RaiseEvent NodeMouseClick(Me, New RadTreeViewEventArgs(TryCast(e.Node, RadTreeNode)))
        End Sub

        Protected Overrides Sub OnItemDrag(ByVal e As ItemDragEventArgs)
            MyBase.OnItemDrag(e)
            RaiseEvent ItemDrag(Me, New RadTreeViewEventArgs(TryCast(e.Item, RadTreeNode)))
        End Sub

        Protected Overrides Sub OnBeforeSelect(ByVal e As TreeViewCancelEventArgs)
            MyBase.OnBeforeSelect(e)
            Dim args As New RadTreeViewCancelEventArgs(TryCast(e.Node, RadTreeNode))
            RaiseEvent SelectedNodeChanging(Me, args)
            If args.Cancel Then e.Cancel = True
        End Sub

        Protected Overrides Sub OnAfterCheck(ByVal e As TreeViewEventArgs)
            MyBase.OnAfterCheck(e)
            If AutoCheckChildNodes Then
                For Each child As TreeNode In e.Node.Nodes
                    If child.Checked <> e.Node.Checked Then child.Checked = e.Node.Checked
                Next
            End If
            RaiseEvent NodeCheckedChanged(Me, New RadTreeViewEventArgs(TryCast(e.Node, RadTreeNode)))
        End Sub

        Protected Overrides Sub OnBeforeLabelEdit(ByVal e As NodeLabelEditEventArgs)
            MyBase.OnBeforeLabelEdit(e)
            Editing = Not e.CancelEdit
        End Sub

        Protected Overrides Sub OnAfterLabelEdit(ByVal e As NodeLabelEditEventArgs)
            Editing = False
            MyBase.OnAfterLabelEdit(e)
        End Sub

    End Class

End Namespace
