''' <summary>
''' A text box that filters AutoCompleteList by the text typed so far and shows the matches in a
''' list box inside a floating panel, with a corner handle for resizing. Each text change runs
''' ShowSuggests, which refills CurrentAutoCompleteList in place and then calls UpdateListBoxItems.
''' UpdateListBoxItems sizes the panel from a sibling named "txtSearch1" and adds it to the control
''' three levels above the text box's parent. The parent must be a Panel and that ancestor a
''' ucFormFieldData, or the casts throw. Arrow and page keys move the selection, and Enter or a
''' click copies the item into Text and hides the panel.
''' </summary>
Public Class AutoCompleteTextbox
    Inherits System.Windows.Forms.TextBox

    Dim listBox As ListBox
    Dim PictureBox1 As PictureBox
    ''' <summary>
    ''' Text as of the end of the last OnTextChanged, so ShowSuggests compares the new text against
    ''' the previous one.
    ''' </summary>
    Dim oldText As String
    Dim panel As Panel
    ''' <summary>
    ''' True only between a mouse-down and a mouse-up on the resize handle; it gates the resizing in
    ''' picturebox1_MouseMove.
    ''' </summary>
    Private mDragging As Boolean
    Private mDragPos As Point
    Private m_ucFormFieldData As ucFormFieldData

    Public Sub New()
        ' With a minimum of 1, an empty text box hides the suggestions rather than listing every
        ' entry.
        MinTypedCharacters = 1
        CaseSensitive = False

        AutoCompleteList = New List(Of String)

        ' Init our dropdown menu.
        listBox = New ListBox
        listBox.Name = "SuggestionListBox"
        ' The font is assigned once here, so later font changes on the text box do not reach the
        ' list box or panel.
        listBox.Font = Font
        listBox.Visible = True

        ' Init our resize pictureBox
        PictureBox1 = New PictureBox()
        PictureBox1.Name = "PictureBox1"
        PictureBox1.Size = New Size(13, 12)
        PictureBox1.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize

        ' Init our panel
        panel = New Panel
        panel.Visible = False
        panel.Font = Font
        panel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        ' Starts at 1x1; UpdateListBoxItems gives the panel its real size before it is first
        ' shown.
        panel.ClientSize = New System.Drawing.Size(1, 1)
        panel.Name = "SuggestionPanel"
        panel.Padding = New Padding(0, 0, 0, 0)
        panel.Margin = New Padding(0, 0, 0, 0)
        panel.BackColor = Color.Transparent
        panel.ForeColor = Color.Transparent
        panel.Text = ""
        panel.PerformLayout()

        If Not panel.Controls.Contains(listBox) Then
            panel.Controls.Add(listBox)
        End If

        ' Filling the panel lets the list box follow the size changes made by dragging the resize
        ' handle.
        listBox.Dock = DockStyle.Fill
        ' Mono's list box takes the panel's Transparent fore color, which draws its items unseen.
        listBox.ForeColor = SystemColors.WindowText
        listBox.SelectionMode = SelectionMode.One

        AddHandler listBox.KeyDown, AddressOf listBox_KeyDown
        AddHandler listBox.MouseClick, AddressOf listBox_MouseClick
        AddHandler listBox.MouseDoubleClick, AddressOf listBox_MouseDoubleClick
        AddHandler PictureBox1.MouseMove, AddressOf picturebox1_MouseMove
        AddHandler PictureBox1.MouseDown, AddressOf picturebox1_MouseDown
        AddHandler PictureBox1.MouseUp, AddressOf picturebox1_MouseUp


        CurrentAutoCompleteList = New List(Of String)

        ' The list box stays bound to this one list instance. UpdateCurrentAutoCompleteList clears
        ' and refills it in place, so the binding never has to be reset. It has a binding context
        ' of its own: Mono hands none down to it through the panel, which left it unbound.
        listBox.BindingContext = New BindingContext()
        listBox.DataSource = CurrentAutoCompleteList
        oldText = Me.Text
    End Sub

#Region "Properties"

    Public Property AutoCompleteList As List(Of String)

    Public Property CaseSensitive As Boolean

    Public Property MinTypedCharacters As Integer

    ''' <summary>
    ''' The getter returns -1 when nothing is selected. The setter ignores writes while the list is
    ''' empty, and MoveSelectionInListBox clamps every other value into range.
    ''' </summary>
    Public Property SelectedIndex As Integer
        Get
            Return listBox.SelectedIndex
        End Get
        Set(value As Integer)
            If listBox.Items.Count = 0 Then
                Return
            End If

            listBox.SelectedIndex = value
        End Set
    End Property

    Private Property CurrentAutoCompleteList As List(Of String)

    Private ReadOnly Property ParentForm As Form
        Get
            Return Parent.FindForm()
        End Get
    End Property

    Private ReadOnly Property ucFormFieldData As ucFormFieldData
        Get
            Return m_ucFormFieldData
        End Get
    End Property
#End Region

#Region "Methods"

    ''' <summary>
    ''' The panel is removed from the ancestor as well as hidden, and UpdateListBoxItems adds it
    ''' back on the next refill. Nothing happens while the text box has no parent.
    ''' </summary>
    Public Sub HideSuggestionListBox()
        If Not Parent Is Nothing Then
            panel.Hide()
            Dim myPanel As New Panel
            myPanel = DirectCast(Parent, Panel)
            Dim myControl As New ucFormFieldData
            myControl = myPanel.Parent.Parent.Parent
            If myControl.Controls.Contains(panel) Then
                myControl.Controls.Remove(panel)
            End If

        End If
    End Sub

#End Region

#Region "Event Overrides"
    ''' <summary>
    ''' Moves are relative to the current index and clamped. With 25 items and index 20, PageDown
    ''' asks for 30 and lands on 24. With nothing selected (-1), Up asks for -2 and lands on 0.
    ''' Marking the key handled keeps these keys away from the text box itself.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(args As System.Windows.Forms.KeyEventArgs)
        If args.KeyCode = Keys.Up Then
            MoveSelectionInListBox(SelectedIndex - 1)
            args.Handled = True

        ElseIf args.KeyCode = Keys.Down Then
            MoveSelectionInListBox(SelectedIndex + 1)
            args.Handled = True

        ElseIf args.KeyCode = Keys.PageUp Then
            MoveSelectionInListBox(SelectedIndex - 10)
            args.Handled = True

        ElseIf args.KeyCode = Keys.PageDown Then
            MoveSelectionInListBox(SelectedIndex + 10)
            args.Handled = True
        ElseIf args.KeyCode = Keys.Enter Then
            SelectItem()
            args.Handled = True
        Else
            MyBase.OnKeyDown(args)
        End If
    End Sub

    ''' <summary>
    ''' When focus has moved into the panel, for example by clicking the list, the base handler and
    ''' the hiding are both skipped, so the click can still reach the list box.
    ''' </summary>
    Protected Overrides Sub OnLostFocus(e As EventArgs)
        If Not panel.ContainsFocus Then
            MyBase.OnLostFocus(e)
            HideSuggestionListBox()
        End If
    End Sub

    ''' <summary>
    ''' Suggestions are refreshed before the base raises TextChanged. oldText is updated only
    ''' afterward, so ShowSuggests still sees the previous text.
    ''' </summary>
    Protected Overrides Sub OnTextChanged(args As EventArgs)
        If Not Me.DesignMode Then
            ShowSuggests()
        End If

        MyBase.OnTextChanged(args)
        oldText = Me.Text
    End Sub
#End Region

#Region "Control EventHandlers"

    ''' <summary>
    ''' Return gives the same result as Enter in the text box, whichever control has focus.
    ''' </summary>
    Private Sub listBox_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Return Then
            SelectItem()
            e.Handled = True
        End If
    End Sub

    Private Sub listBox_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        SelectItem()
    End Sub

    ''' <summary>
    ''' A double-click follows the single-click handler, so SelectItem runs again with the same
    ''' item.
    ''' </summary>
    Private Sub listBox_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        SelectItem()
    End Sub

    ''' <summary>
    ''' e.X and e.Y are relative to the handle, so adding its Left and Top gives the cursor position
    ''' inside the panel. For example, with the handle at Left 187 and e.X 5, the width becomes 192
    ''' and the handle moves to 192 - 13 + 1 = 180.
    ''' </summary>
    Private Sub picturebox1_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        If mDragging Then
            panel.Width = PictureBox1.Left + e.X
            panel.Height = PictureBox1.Top + e.Y
            PictureBox1.Location = New Point(panel.Width - PictureBox1.Width + 1, panel.Height - PictureBox1.Height + 2)
        End If

    End Sub

    Private Sub picturebox1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        mDragging = True
    End Sub

    Private Sub picturebox1_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        mDragging = False
    End Sub

#End Region

#Region "Private Methods"
    Private Sub MoveSelectionInListBox(ByVal Index As Integer)

        If Index <= -1 Then
            SelectedIndex = 0
        ElseIf Index > (listBox.Items.Count - 1) Then
            SelectedIndex = listBox.Items.Count - 1

        Else
            SelectedIndex = Index
        End If
    End Sub

    ''' <summary>
    ''' Assigning Text reruns OnTextChanged, which refills and shows the panel again. The hide call
    ''' comes after that assignment, so the panel ends up closed.
    ''' </summary>
    Private Function SelectItem() As Boolean
        If listBox.Items.Count > 0 AndAlso SelectedIndex > -1 Then
            Text = listBox.SelectedItem.ToString

            HideSuggestionListBox()
        End If

        Return True
    End Function

    Private Sub ShowSuggests()
        ' Below the minimum length the panel is hidden and the list is left as it was.
        If Text.Length >= MinTypedCharacters Then
            panel.SuspendLayout()

            If Text.Length > 0 AndAlso oldText = (Me.Text.Substring(0, Me.Text.Length - 1)) Then
                UpdateCurrentAutoCompleteList()
            ElseIf oldText.Length > 0 AndAlso Me.Text = (oldText.Substring(0, oldText.Length - 1)) Then
                UpdateCurrentAutoCompleteList()
            Else
                UpdateCurrentAutoCompleteList()
            End If

            ' The panel appears only when at least one entry matched. Focus() returns input to the
            ' text box so typing can go on.
            If Not CurrentAutoCompleteList Is Nothing AndAlso CurrentAutoCompleteList.Count > 0 Then
                panel.Show()
                panel.BringToFront()
                Focus()
            Else
                HideSuggestionListBox()
            End If
            ' Passing True applies the size and location changes made while layout was suspended.
            panel.ResumeLayout(True)
        Else
            HideSuggestionListBox()
        End If
    End Sub

    ''' <summary>
    ''' Clearing and refilling the same instance keeps the list box's data binding. Matching is by
    ''' substring, not prefix: in the case-insensitive branch, "ban" matches "Urban Bank".
    ''' </summary>
    Private Sub UpdateCurrentAutoCompleteList()
        CurrentAutoCompleteList.Clear()

        For Each autocompleteString As String In AutoCompleteList
            If CaseSensitive Then
                If autocompleteString.IndexOf(Text) > -1 Then
                    CurrentAutoCompleteList.Add(autocompleteString)
                End If
            Else
                If autocompleteString.ToLower().Contains(Text.ToLower()) Then
                    CurrentAutoCompleteList.Add(autocompleteString)
                End If
            End If
        Next
        UpdateListBoxItems()
    End Sub

    ''' <summary>
    ''' Placement comes from the sibling named "txtSearch1". If no such sibling is found, the panel
    ''' is not placed and the list box is not refreshed.
    ''' </summary>
    Private Sub UpdateListBoxItems()
        If Not Me.Parent Is Nothing Then
            Dim myPanel As New Panel
            Dim myControl As New ucFormFieldData
            myPanel = DirectCast(Parent, Panel)
            myControl = myPanel.Parent.Parent.Parent
            For Each myCtrl As Control In myPanel.Controls
                If myCtrl.Name = "txtSearch1" Then
                    panel.Width = myCtrl.Width
                    ' For a sibling at Top 8 with Height 20, the panel is 28 high and is placed at
                    ' Y 8 + 20 + 20 = 48.
                    panel.Height = myCtrl.Height + myCtrl.Top
                    listBox.Width = myCtrl.Width
                    panel.Location = myCtrl.Location + New Size(0, myCtrl.Height + 20)
                    listBox.Location = myCtrl.Location + New Size(0, myCtrl.Height)
                    ' This puts the resize handle in the bottom-right corner. In a panel 200 wide
                    ' its X is 200 - 13 + 1 = 188.
                    PictureBox1.Location = New Point(panel.Width - PictureBox1.Width + 1, panel.Height - PictureBox1.Height + 2)
                    If Not panel.Controls.Contains(PictureBox1) Then
                        panel.Controls.Add(PictureBox1)
                    End If
                    If Not myControl.Controls.Contains(panel) Then
                        Try
                            myControl.Controls.Add(panel)
                        Catch ex As Exception

                        End Try
                    End If
                    ' A List(Of String) raises no change notifications, so the currency
                    ' manager is refreshed after each refill to make the list box show the
                    ' refilled contents.
                    DirectCast(listBox.BindingContext(CurrentAutoCompleteList), CurrencyManager).Refresh()
                End If
            Next
        End If
    End Sub

#End Region
End Class
