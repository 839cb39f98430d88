' The window of the program that plays Excel for a VSTO add-in: the add-in's ribbon controls (label, image, Enabled
' state; a click raises the control's Click), the visible task panes docked where the add-in put them, and the active
' sheet's cells (an edit or a text dropped on a cell enters the text as Excel does and raises SheetChange; the cells
' selected are Excel's selection). Closing it closes the workbooks and shuts the add-in down.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Tools
Imports Microsoft.Office.Tools.Ribbon
Imports XL = Microsoft.Office.Interop.Excel

Public Class HostWindow
    Inherits Form

    Private ReadOnly _host As AddInHost
    Private ReadOnly _ribbon As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 92, .BackColor = Color.WhiteSmoke}
    Private ReadOnly _grid As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
                                                     .RowHeadersWidth = 56, .BackgroundColor = Color.White}
    Private ReadOnly _tabs As New ToolStrip With {.Dock = DockStyle.Bottom, .GripStyle = ToolStripGripStyle.Hidden}
    Private ReadOnly _buttons As New Dictionary(Of RibbonControl, ButtonBase)
    Private ReadOnly _panes As New Dictionary(Of CustomTaskPane, Panel)
    Private ReadOnly _timer As New Timer With {.Interval = 400}
    Private _shown As String
    Private _dirty As Boolean = True
    Private _anchor As Point
    Private _dialog As Boolean
    Private _dpiX As Single

    Public Sub New(host As AddInHost)
        _host = host
        Text = "Excel"
        Size = New Size(1280, 860)
        Controls.Add(_grid)
        Controls.Add(_tabs)
        Controls.Add(_ribbon)
        For Each control In host.RibbonControls()
            AddRibbonControl(control)
        Next
        AddHandler host.ExcelApplication.SheetChange, Sub(sh, target) _dirty = True
        AddHandler _grid.CellEndEdit, AddressOf CellEdited
        AddHandler _grid.SelectionChanged, AddressOf CellsSelected
        AddHandler _grid.CellMouseMove, AddressOf CellsDragged
        ' As in Excel a click selects and typing or F2 edits: Mono's grid begins an edit on a mouse-down on the current cell.
        AddHandler _grid.CellBeginEdit, Sub(sender, e) e.Cancel = (Control.MouseButtons = MouseButtons.Left)
        _grid.AllowDrop = True
        AddHandler _grid.DragEnter, Sub(sender, e) e.Effect = If(e.Data.GetDataPresent(DataFormats.Text), DragDropEffects.Copy, DragDropEffects.None)
        AddHandler _grid.DragDrop, AddressOf TextDropped
        AddHandler _timer.Tick, Sub() RefreshAll()
        RefreshAll()
        _timer.Start()
    End Sub

    Private Sub AddRibbonControl(control As RibbonControl)
        Dim shown As ButtonBase
        If TypeOf control Is RibbonToggleButton Then
            shown = New CheckBox With {.Appearance = Appearance.Button, .AutoCheck = False}
        Else
            shown = New Button()
        End If
        shown.Size = New Size(96, 82)
        shown.TextImageRelation = TextImageRelation.ImageAboveText
        shown.Name = control.Name
        AddHandler shown.Click, Sub() ClickControl(control)
        _buttons(control) = shown
        _ribbon.Controls.Add(shown)
    End Sub

    Private Sub ClickControl(control As RibbonControl)
        Try
            _host.Click(control)
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, control.Label)
        End Try
        _dirty = True
        RefreshAll()
    End Sub

    ''' <summary>Shows what the add-in has set: each control's state, the visible panes, the sheets and the cells.</summary>
    Private Sub RefreshAll()
        ' Mono's ShowDialog disables this window and enables it again only when the dialog closes, not when it ends by
        ' hiding (as frmRepeatableGroup and Add Document's dialog do), and with no window manager nothing activates it
        ' again, so it gets no keys: once no dialog is open, it is enabled and sent WM_ACTIVATE as a window manager would.
        Dim dialog = Application.OpenForms.Cast(Of Form)().Any(Function(f) f.Modal)
        If Not dialog AndAlso (_dialog OrElse Not Enabled) Then
            Enabled = True
            Dim m = Message.Create(Handle, &H6, New IntPtr(1), IntPtr.Zero)
            WndProc(m)
        End If
        _dialog = dialog
        For Each kv In _buttons
            Dim control = kv.Key, shown = kv.Value
            shown.Text = control.Label
            shown.Enabled = control.Enabled
            shown.Visible = control.Visible
            Dim button = TryCast(control, RibbonButton)
            If button IsNot Nothing AndAlso button.Image IsNot Nothing AndAlso shown.Tag IsNot button.Image Then
                shown.Image = New Bitmap(button.Image, New Size(32, 32))
                shown.Tag = button.Image
            End If
            If TypeOf control Is RibbonToggleButton Then DirectCast(shown, CheckBox).Checked = DirectCast(control, RibbonToggleButton).Checked
        Next
        RefreshPanes()
        Dim book = _host.ExcelApplication.ActiveWorkbook
        Text = If(book Is Nothing, "Excel", book.Name & " - Excel")
        Dim sheet = If(book Is Nothing, Nothing, TryCast(book.ActiveSheet, XL.Worksheet))
        Dim now = If(sheet Is Nothing, "", book.Name & "|" & sheet.Name & "|" & sheet.UsedRange.Address() & "|" &
                     String.Join(",", book.Sheets.Cast(Of XL.Worksheet)().Select(Function(s) s.Name)))
        If (_dirty OrElse now <> _shown) AndAlso Not _grid.IsCurrentCellInEditMode Then
            _shown = now
            _dirty = False
            ShowSheets(book)
            ShowCells(sheet)
        End If
    End Sub

    Private Sub RefreshPanes()
        For Each pane In _host.TaskPanes()
            Dim holder As Panel = Nothing
            If Not _panes.TryGetValue(pane, holder) Then
                holder = New Panel With {.Visible = False, .BorderStyle = BorderStyle.FixedSingle}
                pane.Control.Dock = DockStyle.Fill
                holder.Controls.Add(pane.Control)
                holder.Controls.Add(New Label With {.Text = pane.Title, .Dock = DockStyle.Top, .Height = 22, .BackColor = Color.Gainsboro,
                                                     .TextAlign = ContentAlignment.MiddleLeft})
                _panes(pane) = holder
                Controls.Add(holder)
                holder.SendToBack()
                _ribbon.SendToBack()
            End If
            ' VSTO gives a pane's Width in points. The add-in's pane scales with its font (AutoScaleMode.Font, designed at
            ' Windows' 6 pixels a character); Mono's font is wider, so the pane widens by as much as its control did.
            If _dpiX = 0 Then
                Using g = CreateGraphics() : _dpiX = g.DpiX : End Using
            End If
            Dim pixels = CInt(pane.Width * _dpiX / 72 * DirectCast(pane.Control, ContainerControl).CurrentAutoScaleDimensions.Width / 6)
            Select Case pane.DockPosition
                Case MsoCTPDockPosition.msoCTPDockPositionLeft : holder.Dock = DockStyle.Left : holder.Width = pixels
                Case MsoCTPDockPosition.msoCTPDockPositionTop : holder.Dock = DockStyle.Top : holder.Height = pane.Height + 22
                Case MsoCTPDockPosition.msoCTPDockPositionBottom : holder.Dock = DockStyle.Bottom : holder.Height = pane.Height + 22
                Case Else : holder.Dock = DockStyle.Right : holder.Width = pixels
            End Select
            holder.Visible = pane.Visible
        Next
        For Each gone In _panes.Keys.Except(_host.TaskPanes()).ToList()
            Controls.Remove(_panes(gone))
            _panes.Remove(gone)
        Next
    End Sub

    Private Sub ShowSheets(book As XL.Workbook)
        _tabs.Items.Clear()
        If book Is Nothing Then Return
        For Each s As XL.Worksheet In book.Sheets
            If s.Visible <> XL.XlSheetVisibility.xlSheetVisible Then Continue For
            Dim sheet = s
            Dim tab As New ToolStripButton(s.Name) With {.Checked = book.ActiveSheet Is s}
            AddHandler tab.Click, Sub()
                                      sheet.Activate()
                                      RefreshAll()
                                  End Sub
            _tabs.Items.Add(tab)
        Next
    End Sub

    ''' <summary>The cells from A1 to a little past the used range (at most 500 rows and 50 columns), with each
    ''' cell's shown text, fill and comment.</summary>
    Private Sub ShowCells(sheet As XL.Worksheet)
        ' Rebuilding the grid moves its current cell (to A1); that is no user's choice, so Excel's selection stays.
        RemoveHandler _grid.SelectionChanged, AddressOf CellsSelected
        ShowCellsOf(sheet)
        AddHandler _grid.SelectionChanged, AddressOf CellsSelected
        ShowSelection()
    End Sub

    Private Sub ShowCellsOf(sheet As XL.Worksheet)
        _grid.Rows.Clear()
        _grid.Columns.Clear()
        If sheet Is Nothing Then Return
        Dim used = sheet.UsedRange
        Dim rows = Math.Min(500, Math.Max(40, used.Row + used.Rows.Count + 4))
        Dim cols = Math.Min(50, Math.Max(12, used.Column + used.Columns.Count + 1))
        For c = 1 To cols
            Dim letters = sheet.Cells(1, c).Address(False, False).TrimEnd("0123456789".ToCharArray())
            _grid.Columns.Add(letters, letters)
            _grid.Columns(c - 1).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        _grid.Rows.Add(rows)
        For r = 1 To rows
            _grid.Rows(r - 1).HeaderCell.Value = r.ToString()
            If r < used.Row OrElse r >= used.Row + used.Rows.Count Then Continue For
            For c = used.Column To Math.Min(cols, used.Column + used.Columns.Count - 1)
                Dim cell As XL.Range = sheet.Cells(r, c)
                Dim shown = _grid.Rows(r - 1).Cells(c - 1)
                shown.Value = cell.Text
                Dim fill = CLng(cell.Interior.Color)
                If fill <> 16777215 Then shown.Style.BackColor = ColorTranslator.FromOle(CInt(fill))
                If cell.Comment IsNot Nothing Then
                    shown.ToolTipText = cell.Comment.Text()
                    shown.Style.ForeColor = Color.DarkRed
                End If
            Next
        Next
        Dim active = _host.ExcelApplication.ActiveCell
        If active IsNot Nothing AndAlso active.Row <= rows AndAlso active.Column <= cols Then
            _grid.CurrentCell = _grid.Rows(active.Row - 1).Cells(active.Column - 1)
            _anchor = New Point(active.Column - 1, active.Row - 1)
        End If
    End Sub

    ''' <summary>Marks Excel's selection in the grid.</summary>
    Private Sub ShowSelection()
        If _grid.RowCount = 0 Then Return
        RemoveHandler _grid.SelectionChanged, AddressOf CellsSelected
        _grid.ClearSelection()
        Dim selected As XL.Range = _host.ExcelApplication.Selection
        For r = selected.Row To Math.Min(_grid.RowCount, selected.Row + selected.Rows.Count - 1)
            For c = selected.Column To Math.Min(_grid.ColumnCount, selected.Column + selected.Columns.Count - 1)
                _grid.Rows(r - 1).Cells(c - 1).Selected = True
            Next
        Next
        AddHandler _grid.SelectionChanged, AddressOf CellsSelected
    End Sub

    Private Function ActiveSheet() As XL.Worksheet
        Dim book = _host.ExcelApplication.ActiveWorkbook
        Return If(book Is Nothing, Nothing, TryCast(book.ActiveSheet, XL.Worksheet))
    End Function

    ''' <summary>A typed entry goes in as Excel takes it: "=..." as a formula, a number as a number.</summary>
    Private Sub CellEdited(sender As Object, e As DataGridViewCellEventArgs)
        Dim sheet = ActiveSheet()
        If sheet Is Nothing Then Return
        Dim typed = Convert.ToString(_grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
        Try
            sheet.Cells(e.RowIndex + 1, e.ColumnIndex + 1).Formula = typed
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, "Excel")
        End Try
        _dirty = True
        BeginInvoke(New MethodInvoker(AddressOf RefreshAll))
    End Sub

    ''' <summary>A click selects the cell; Shift+arrows or Shift+click select the rectangle from the cell where the
    ''' selection began to the current one, as Excel's selection.</summary>
    Private Sub CellsSelected(sender As Object, e As EventArgs)
        If _grid.CurrentCell Is Nothing Then Return
        If (ModifierKeys And Keys.Shift) = 0 Then _anchor = New Point(_grid.CurrentCell.ColumnIndex, _grid.CurrentCell.RowIndex)
        SelectTo(_grid.CurrentCell.RowIndex, _grid.CurrentCell.ColumnIndex)
    End Sub

    ''' <summary>Dragging the mouse selects the rectangle from where it was pressed to the cell under it (Mono's grid
    ''' selects no range by dragging).</summary>
    Private Sub CellsDragged(sender As Object, e As DataGridViewCellMouseEventArgs)
        If e.Button = MouseButtons.Left AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then SelectTo(e.RowIndex, e.ColumnIndex)
    End Sub

    Private Sub SelectTo(rowIndex As Integer, columnIndex As Integer)
        Dim sheet = ActiveSheet()
        If sheet Is Nothing Then Return
        sheet.Range(sheet.Cells(_anchor.Y + 1, _anchor.X + 1), sheet.Cells(rowIndex + 1, columnIndex + 1)).Select()
        ShowSelection()
    End Sub

    ''' <summary>A text dropped on a cell is entered there as typed once the drag is over, as Excel does: the code
    ''' that started the drag has returned when SheetChange is raised (Mono raises DragDrop inside DoDragDrop, so the
    ''' entry waits for the next Idle).</summary>
    Private Sub TextDropped(sender As Object, e As DragEventArgs)
        Dim at = _grid.PointToClient(New Point(e.X, e.Y))
        Dim hit = _grid.HitTest(at.X, at.Y)
        If hit.RowIndex < 0 OrElse hit.ColumnIndex < 0 Then Return
        Dim text = Convert.ToString(e.Data.GetData(DataFormats.Text))
        Dim enter As EventHandler = Nothing
        enter = Sub()
                    RemoveHandler Application.Idle, enter
                    _grid.CurrentCell = _grid.Rows(hit.RowIndex).Cells(hit.ColumnIndex)
                    _grid.CurrentCell.Value = text
                    CellEdited(_grid, New DataGridViewCellEventArgs(hit.ColumnIndex, hit.RowIndex))
                End Sub
        AddHandler Application.Idle, enter
    End Sub

    ''' <summary>Closing closes the workbooks (the add-in may cancel) and then shuts the add-in down.</summary>
    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        _timer.Stop()
        If Not _host.Close() Then
            e.Cancel = True
            _timer.Start()
            Return
        End If
        MyBase.OnFormClosing(e)
    End Sub

End Class
