' Starts a text drag-and-drop when a tagged node in a Telerik tree view is left-clicked. The
' control swaps in a custom element whose mouse-down override runs the base handling, ignores
' clicks on the active editor or an expander, then sends a string built from the node's tag and
' sets an add-in flag.
Imports Telerik.WinControls.Primitives
Imports Telerik.WinControls
Imports Telerik.WinControls.UI

Public Class LBTreeView
    Inherits RadTreeView

    Public Overrides Property ThemeClassName() As String
        Get
            ' Returning the base type's name lets themes registered for RadTreeView style this
            ' subclass.
            Return GetType(RadTreeView).FullName
        End Get
        Set(value As String)
            MyBase.ThemeClassName = value
        End Set
    End Property

    Protected Overrides Function CreateTreeViewElement() As RadTreeViewElement
        ' Supplying the custom element here is what routes mouse-down handling through
        ' MyRadTreeViewElement.
        Return New MyRadTreeViewElement
    End Function

End Class


Public Class MyRadTreeViewElement
    Inherits RadTreeViewElement

    Protected Overrides ReadOnly Property ThemeEffectiveType() As Type
        Get
            Return GetType(RadTreeViewElement)
        End Get
    End Property


    Protected Overrides Function ProcessMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
        ' The base handling runs first and its result is returned unchanged, so the drag only adds
        ' to normal click behavior.
        Dim result As Boolean = MyBase.ProcessMouseDown(e)

        If e.Button = System.Windows.Forms.MouseButtons.Left AndAlso Not Me.IsEditing AndAlso Not IsEditorHint(e.Location) AndAlso Not IsExpander(e.Location) Then
            Dim nodeElement As RadTreeNode
            nodeElement = Me.GetNodeAt(e.Location)

            If nodeElement IsNot Nothing AndAlso nodeElement.Tag <> "" Then
                ' For a tag of Rate the payload is LB("Rate"), the tag wrapped in double quotes
                ' inside LB(...).
                Dim transfer As String = "LB(" & Chr(34).ToString & nodeElement.Tag & Chr(34).ToString & ")"

                ' DoDragDrop does not return until the drag ends, so the flag below is set only
                ' afterwards.
                ElementTree.Control.DoDragDrop(transfer, DragDropEffects.Copy)

                Globals.ThisAddIn.dragTriggered = True


            End If
        End If

        Return result
    End Function


    Private Function IsEditorHint(ByVal point As Point) As Boolean
        Dim textBox As BaseInputEditor = TryCast(Me.ActiveEditor, BaseInputEditor)
        If textBox IsNot Nothing Then
            Return textBox.EditorElement.ControlBoundingRectangle.Contains(point)
        End If
        Return False
    End Function

    Private Function IsExpander(ByVal point As Point) As Boolean
        If Me.ElementTree Is Nothing Then
            Return False
        End If
        Return TypeOf Me.ElementTree.GetElementAtPoint(point) Is ExpanderItem
    End Function

    Private Function IsToggle(ByVal point As Point) As Boolean
        If Me.ElementTree Is Nothing Then
            Return False
        End If

        ' Walks up from the hit element through its parents, so a click inside a toggle button's
        ' child still counts.
        Dim element As RadElement = Me.ElementTree.GetElementAtPoint(point)
        While element IsNot Nothing
            Dim toggleElement As RadToggleButtonElement = TryCast(element, RadToggleButtonElement)
            If toggleElement IsNot Nothing Then
                Return True
            End If

            element = element.Parent
        End While

        Return False
    End Function


End Class
