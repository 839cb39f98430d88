' Extends the WinForms DataGrid with a strip of per-column filter text boxes, a status label below
' the grid, a column show/hide menu and per-cell row formatting. The three load methods take a
' table from a SQL query, a stored procedure or a DataSet the caller has already filled. Each one
' stores it in GridDataSet, wraps it in a new GridTableView, rebuilds the column menu and the
' shared CustGridTableStyle, and then binds the view. After that, the filter boxes are either
' rebuilt or re-applied. Typing in any filter box rebuilds GridTableView.RowFilter from all of the
' boxes and updates the status label. Scroll, resize, column-width and menu changes keep the boxes
' aligned with their columns, and the cell-format handler records the selected rows in a
' comma-delimited string that GetSelectedRows reads.
Option Explicit On

Imports System.Data.SqlClient
Imports EvriFen.CommonCode
Namespace UserDBGrid
Public Class CustomeGrid
    Inherits DataGrid

    ''' <summary>
    ''' Raised from the Finally block of txtsearch_TextChanged, so listeners hear about every filter
    ''' rebuild, including one that failed part way.
    ''' </summary>
    Event SearchTextChange()
    ''' <summary>
    ''' Both menu events carry the column ordinal, which equals the menu item's position because the
    ''' menu is built in column order.
    ''' </summary>
    Public Event TableMenuChecked(ByVal ColInt As Integer)
    Public Event TableMenuUnChecked(ByVal ColInt As Integer)
    ''' <summary>
    ''' Raised when a rebuild leaves the filter text empty, that is, when every search box is blank
    ''' or holds "(null)".
    ''' </summary>
    Public Event NoFilter()

    ''' <summary>
    ''' Set to True each time the current cell changes outside tax-exempt mode.
    ''' </summary>
    Public FullRowSelect As Boolean 'for showing in full Row select
    ''' <summary>
    ''' Holds one filter TextBox per column, each with its column ordinal in Tag. It is placed in
    ''' the grid's parent over the grid's top edge and is visible only while FilterBol is True.
    ''' </summary>
    Public SearchPanel As New Panel
    ''' <summary>
    ''' Covers the row-header strip beside the filter boxes, so the boxes line up with the data
    ''' columns when row headers show.
    ''' </summary>
    Private SearchFixed As New Panel
    ''' <summary>
    ''' The view the grid is bound to. Each load replaces it and disposes the old one, and its
    ''' RowFilter is built from the search boxes.
    ''' </summary>
    Public GridTableView As DataView
    Public GridDataSet As DataSet
    Private SqlConn As SqlConnection
    ''' <summary>
    ''' Lives in the grid's parent, directly under the grid, and shows the record count. The
    ''' constructor shrinks the grid by the label's height to make room for it.
    ''' </summary>
    Private LbStatus As New Label
    ''' <summary>
    ''' Hidden child TextBox. Giving it non-empty text routes through TmpSearchTextBox_TextChanged
    ''' into the filter rebuild, which re-runs the current filter.
    ''' </summary>
    WithEvents TmpSearchTextBox As New TextBox
    ''' <summary>
    ''' One-shot 100 ms delay, started on mouse-up after a column resize and stopped on its first
    ''' tick.
    ''' </summary>
    WithEvents TmpTimer As New System.Windows.Forms.Timer

    ''' <summary>
    ''' True while ClearFilter blanks the boxes, so txtsearch_TextChanged exits instead of
    ''' rebuilding the filter once for every box it empties.
    ''' </summary>
    Private SearchCleaning As Boolean
    ''' <summary>
    ''' Set by a left mouse-down on a column border and consumed by the next mouse-up.
    ''' </summary>
    Private ColumnResizingBol As Boolean
    ''' <summary>
    ''' Whether the filter strip should be shown. SetFilterPanel rereads it on every relayout, so a
    ''' resize cannot bring back a strip that HideFilter turned off.
    ''' </summary>
    Private FilterBol As Boolean
    ''' <summary>
    ''' Guards the Resize handler so that it does not start another layout pass while SetFilterPanel
    ''' is running.
    ''' </summary>
    Private GridResizing As Boolean
    ''' <summary>
    ''' Becomes True after the first column-style build. Later builds clear the old column styles
    ''' and table styles before adding new ones.
    ''' </summary>
    Private TabStyleSet As Boolean
    Private TargetColumn As Integer
    ''' <summary>
    ''' Count of entries in TmpSelectedRows, adjusted in step with it by FormatGridRow.
    ''' </summary>
    Private SelectedRowCount As Integer
    Private selectedRows() As Integer
    ''' <summary>
    ''' Selected row indexes with a comma at both ends, such as ",3,5,". A search for ",3,"
    ''' therefore cannot match row 13 or row 30.
    ''' </summary>
    Private TmpSelectedRows As String = ""
    ''' <summary>
    ''' A single table style instance reused across loads. Its column styles are rebuilt for each
    ''' table.
    ''' </summary>
    Private CustGridTableStyle As New DataGridTableStyle
    ''' <summary>
    ''' Parallel to the two color lists below: entry i of each list forms one format rule. An entry
    ''' is either a column ordinal or a column name.
    ''' </summary>
    Private FormatColArray As New ArrayList
    Private FormatColrForeColor As New ArrayList
    Private FormatColrBackColor As New ArrayList
    Private SelBrush As New SolidBrush(Color.OrangeRed)
    Private SelForeBrush As New SolidBrush(Color.Black)
    ''' <summary>
    ''' Caches one SolidBrush per Color, so repainting cells reuses brushes instead of creating a
    ''' new one per cell.
    ''' </summary>
    Private FormatBrushes As New Hashtable
    Private RowFont As Font
    ''' <summary>
    ''' One item per column, in column order. Checked means shown, and each item's click is handled
    ''' by MnuColItem_Click.
    ''' </summary>
    Private ColMenu As New ContextMenu
    Public strtask As String
    ''' <summary>
    ''' Row count left by the last filter rebuild.
    ''' </summary>
    Public totcnt As Integer
    ''' <summary>
    ''' True while a search box has focus. FormatGridRow then does not pull focus back to the grid
    ''' while the user types.
    ''' </summary>
    Private booltxtfocus As Boolean
    Private _StatusVisible As Boolean = True
    Private BackCApp As New SolidBrush(Color.Green)
    Private BackCSource As New SolidBrush(Color.Red)
    Public IntDisConOrgApprove As New ArrayList
    Public IntDisConOrgDuplicate As New ArrayList
    Public orgapprove As New Hashtable
    Public orgdupli As New Hashtable

    Private _IsCallFromTaxExempt As Boolean
    Public Property IsCallFromTaxExempt() As Boolean
        Get
            Return _IsCallFromTaxExempt
        End Get
        Set(ByVal Value As Boolean)
            _IsCallFromTaxExempt = Value
        End Set
    End Property
    ''' <summary>
    ''' Takes the label's height off the grid, so the grid plus the label below it fit the original
    ''' height. The hidden search box is added as a child and only ever receives text from code.
    ''' </summary>
    Public Sub New()
        Me.Height = Me.Height - LbStatus.Height

        LbStatus.BorderStyle = BorderStyle.FixedSingle
        TmpTimer.Interval = 100
        TmpSearchTextBox.Visible = False
        Me.Controls.Add(TmpSearchTextBox)

    End Sub

    Public Sub FillConnection()
    End Sub
    ''' <summary>
    ''' Runs Qrystr on SqlConn, opening it if it is closed, and fills a table named Tablename.
    ''' ColMenuCheckAr lists the ordinals of columns that should start hidden. Any exception ends
    ''' the load silently, and Finally still closes the connection.
    ''' </summary>
    Public Sub GetNewDataset(ByVal Qrystr As String, ByVal Tablename As String, Optional ByVal ColMenuCheckAr() As Integer = Nothing)
        Dim ds As DataSet = New DataSet()
        Dim da As SqlDataAdapter
        Try
            If SqlConn.State = ConnectionState.Closed Then SqlConn.Open()
            da = New SqlDataAdapter(Qrystr, SqlConn)
            da.Fill(ds, Tablename)
            GridDataSet = ds
            ' Unbinds the grid before the old view is disposed below and the styles are rebuilt.
            DataSource = Nothing
            TableStyles.Add(CustGridTableStyle)
            If Not GridTableView Is Nothing Then
                GridTableView.Dispose()
                GridTableView = Nothing
            End If

            GridTableView = New DataView(GridDataSet.Tables(Tablename))

            Try
                ' Add handlers to menu
                Dim DataView As DataTable = GridTableView.Table
                Dim i As Integer
                ColMenu.MenuItems.Clear()
                ' Every column gets a checked menu item, except that ordinals listed in
                ' ColMenuCheckAr are unchecked. The GoTo leaves the inner search once a match is
                ' found. For example, {0, 3} unchecks items 0 and 3.
                For i = 0 To GridTableView.Table.Columns.Count - 1
                    ColMenu.MenuItems.Add(DataView.Columns(i).ColumnName, New EventHandler(AddressOf MnuColItem_Click))
                    ColMenu.MenuItems(i).Checked = True
                    If ColMenuCheckAr Is Nothing Then
                    Else
                        For j As Integer = 0 To UBound(ColMenuCheckAr)
                            If ColMenuCheckAr(j) = CStr(i) Then
                                ColMenu.MenuItems(i).Checked = False
                                GoTo GoNext
                            End If
                        Next
                    End If
GoNext:
                Next i
                DataView = Nothing
            Catch exp As Exception

            End Try

            ' Builds the styles before binding, so a table style whose MappingName equals
            ' Tablename is in place when the view is bound.
            SetColumnStyle(Tablename)
            DataSource = GridTableView

            ' Hides each listed column by setting its width to 0. This runs after binding and
            ' before AutoSize, which skips width-0 columns, so those columns stay hidden.
            If ColMenuCheckAr Is Nothing Then
            Else
                For i As Integer = 0 To UBound(ColMenuCheckAr)
                    'Initially Set Sort Row  Column
                    Dim ts As String = Trim(ColMenuCheckAr(i))
                    If ts = "" Then
                    Else
                        TableStyles(0).GridColumnStyles(ColMenuCheckAr(i)).Width = 0
                    End If
                Next
                TableStyles(0).DataGrid.Refresh()
            End If

            ' Passes GridDataSet because DataSource is a DataView here, and for a DataView
            ' AutoSize measures the first table of the DataSet it is given.
            AutoSize(Me, Tablename, 2, GridDataSet)
            ' A hidden strip gets fresh boxes for the new columns. A visible strip keeps its boxes
            ' and their text. Setting "dd" re-runs the filter over the new view, and the following
            ' "" is ignored by the empty check in TmpSearchTextBox_TextChanged.
            If SearchPanel.Visible = False Then
                SetFilterControls()
            Else
                TmpSearchTextBox.Text = "dd"
                TmpSearchTextBox.Text = ""
                SetTextBoxPosition()

            End If
            SetFilterPanel()
            LbStatus.Text = "Total " & GridTableView.Count.ToString & " Records Found "

        Catch exp As Exception

        Finally
            SqlConn.Close()
            If Not da Is Nothing Then da.Dispose()
            ds.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same path as GetNewDataset, but for a DataSet the caller has already filled, so
    ''' no connection is used. It picks the tax-exempt styling when IsCallFromTaxExempt is set,
    ''' skips AutoSize and hides row headers at the end.
    ''' </summary>
    Public Sub GetData_WebService(ByVal GridDataSet1 As DataSet, ByVal TableName As String, Optional ByVal ColMenuCheckAr() As Integer = Nothing)
        Try
            GridDataSet = GridDataSet1
            TableStyles.Add(CustGridTableStyle)
            If Not GridTableView Is Nothing Then
                GridTableView.Dispose()
                GridTableView = Nothing
            End If

            GridTableView = New DataView(GridDataSet.Tables(TableName))
            Try
                Dim DataView As DataTable = GridTableView.Table
                Dim i As Integer
                ColMenu.MenuItems.Clear()
                For i = 0 To GridTableView.Table.Columns.Count - 1
                    ColMenu.MenuItems.Add(DataView.Columns(i).ColumnName, New EventHandler(AddressOf MnuColItem_Click))
                    ColMenu.MenuItems(i).Checked = True
                    If Not ColMenuCheckAr Is Nothing Then
                        For j As Integer = 0 To UBound(ColMenuCheckAr)
                            If ColMenuCheckAr(j) = CStr(i) Then
                                ColMenu.MenuItems(i).Checked = False
                                GoTo GoNext
                            End If
                        Next
                    End If
GoNext:
                Next i
                DataView = Nothing
            Catch exp As Exception
                ' Only a failure while building the column menu is reported to the user. Any later
                ' error is swallowed by the outer Catch.
                MsgBox("Error genereted", MsgBoxStyle.OkOnly, "GalleVik")
            End Try
            ' The tax-exempt styles lay out a checkbox column and numeric-only editors. The other
            ' path uses formattable text columns.
            If IsCallFromTaxExempt = True Then
                SetColumnStyle_TaxExemptInterest(TableName)
            Else
                SetColumnStyle(TableName)
            End If
            DataSource = GridTableView
            If Not ColMenuCheckAr Is Nothing Then
                For i As Integer = 0 To UBound(ColMenuCheckAr)
                    Dim tstr As String = Trim(ColMenuCheckAr(i))
                    If tstr = "" Then
                    Else
                        TableStyles(0).GridColumnStyles(ColMenuCheckAr(i)).Width = 0
                    End If
                Next
                TableStyles(0).DataGrid.Refresh()
            End If
            If SearchPanel.Visible = False Then
                SetFilterControls()
            Else
                TmpSearchTextBox.Text = "dd"
                TmpSearchTextBox.Text = ""
                SetTextBoxPosition()
            End If
            SetFilterPanel()
            LbStatus.Text = "Total " & GridTableView.Count.ToString & " Records Found "
            RowHeadersVisible = False
        Catch exp As Exception

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Runs stored procedure Stname with every element of sqlpara added in order. If sqlpara is
    ''' Nothing, UBound throws and the Catch swallows it, so nothing loads. Here ColMenuCheckAr
    ''' holds ordinals as strings.
    ''' </summary>
    Public Sub FillMaingridDataWithStoredProcedure(ByVal Stname As String, ByVal sqlpara() As SqlParameter, Optional ByVal ColMenuCheckAr() As String = Nothing)
        Dim ds As DataSet = New DataSet()
        Dim da As SqlDataAdapter
        Dim sqlcmd As SqlCommand
        Try
            If SqlConn.State = ConnectionState.Closed Then SqlConn.Open()
            sqlcmd = New SqlCommand
            sqlcmd.Connection = SqlConn
            sqlcmd.CommandType = CommandType.StoredProcedure
            For i As Integer = 0 To UBound(sqlpara)
                sqlcmd.Parameters.Add(sqlpara(i))
            Next
            sqlcmd.CommandText = Stname
            ' The procedure runs once, when Fill executes the command below.
            ' The result table is named after the procedure.
            ds.Clear()
            da = New SqlDataAdapter(sqlcmd)
            da.Fill(ds, Stname)
            GridDataSet = ds
            DataSource = Nothing
            TableStyles.Add(CustGridTableStyle)
            If Not GridTableView Is Nothing Then
                GridTableView.Dispose()
                GridTableView = Nothing
            End If

            GridTableView = New DataView(GridDataSet.Tables(Stname))

            Try
                ' Add handlers to menu
                Dim DataView As DataTable = GridTableView.Table
                Dim i As Integer
                ColMenu.MenuItems.Clear()
                For i = 0 To GridTableView.Table.Columns.Count - 1
                    ColMenu.MenuItems.Add(DataView.Columns(i).ColumnName, New EventHandler(AddressOf MnuColItem_Click))
                    ColMenu.MenuItems(i).Checked = True
                    If ColMenuCheckAr Is Nothing Then
                    Else
                        For j As Integer = 0 To UBound(ColMenuCheckAr)
                            If ColMenuCheckAr(j) = CStr(i) Then
                                ColMenu.MenuItems(i).Checked = False
                                GoTo GoNext
                            End If
                        Next
                    End If
GoNext:
                Next i
                DataView = Nothing
            Catch exp As Exception
            End Try

            SetColumnStyle(Stname)
            DataSource = GridTableView

            If ColMenuCheckAr Is Nothing Then
            Else
                For i As Integer = 0 To UBound(ColMenuCheckAr)
                    'Initially Set Sort Row  Column
                    Dim ts As String = Trim(ColMenuCheckAr(i))
                    If ts = "" Then
                    Else
                        ' CInt is needed because GridColumnStyles indexed by a String looks
                        ' columns up by mapping name, not by ordinal.
                        TableStyles(0).GridColumnStyles(CInt(ColMenuCheckAr(i))).Width = 0
                    End If
                Next
                TableStyles(0).DataGrid.Refresh()
            End If

            AutoSize(Me, Stname, 2, GridDataSet)

            If SearchPanel.Visible = False Then
                SetFilterControls()
            Else
                TmpSearchTextBox.Text = "dd"
                TmpSearchTextBox.Text = ""
                SetTextBoxPosition()

            End If
            SetFilterPanel()
        Catch exp As Exception

        Finally
            ' The connection is closed whatever the outcome. Unlike the other two load paths, this
            ' one leaves the status label text unchanged.
            SqlConn.Close()
            ds = Nothing
            sqlcmd = Nothing
            sqlpara = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Re-lays out the status label and filter panels whenever the grid's size changes, unless a
    ''' layout pass is already running.
    ''' </summary>
    Private Sub GridCls_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If GridResizing = False Then
            SetFilterPanel()
        End If
    End Sub

    ''' <summary>
    ''' Places the status label and both panels in the grid's parent, using the grid's Left and Top,
    ''' so the grid must already have a parent. When the status label is turned off it is parked at
    ''' the grid's top edge. The search strip is a fixed 22 px high.
    ''' </summary>
    Private Sub SetFilterPanel()
        Dim i As Integer
        GridResizing = True
        With LbStatus
            .Parent = Me.Parent

            If _StatusVisible = True Then
                .Top = Me.Top + Me.Height
                .BorderStyle = BorderStyle.FixedSingle
                .Width = Me.Width
                .Left = Me.Left
                .Visible = True
            Else
                .Top = Me.Top
                .Visible = False
                .BorderStyle = BorderStyle.None
                .Width = Me.Width
                .Left = Me.Left
            End If
            .BringToFront()
        End With

        With SearchPanel
            .Left = Me.Left
            .Top = Me.Top
            .Width = Me.Width
            .Height = 22 'inserting
            .Parent = Me.Parent
            .BorderStyle = BorderStyle.FixedSingle
            .BringToFront()
            If FilterBol = True Then
                .Visible = True
            Else
                .Visible = False
            End If
        End With

        With SearchFixed
            .Left = Me.Left
            .Top = Me.Top
            .Width = Me.RowHeaderWidth
            .Height = SearchPanel.Height
            .BorderStyle = BorderStyle.FixedSingle
            .Parent = Me.Parent
            .BringToFront()
            ' The fixed piece only appears when the filter is on and the grid shows row headers,
            ' since it stands in for the row-header column.
            If FilterBol = True And Me.RowHeadersVisible = True Then
                .Visible = True
            Else
                .Visible = False
            End If
        End With

        GridResizing = False

    End Sub
    'If Filter Applyed then set filtertextbox
    'can be used when parentgrid rowchange and shows filtered result

    Public Sub SetFilterControls()
        ' Also runs after a load while the strip is hidden, so the boxes always match the current
        ' table's columns.
        Try
            Dim txt As TextBox, i As Integer
            ' Resetting to row 0 makes GetCellBounds below measure the columns on the first row.
            ' Each Dispose removes that box from the panel, which is why the loop ends.
            CurrentRowIndex = 0
            Do While SearchPanel.Controls.Count > 0
                SearchPanel.Controls(0).Dispose()
            Loop
            SearchPanel.Controls.Clear()

            ' Makes one box per column, with Tag set to the ordinal and a width 2 px narrower than
            ' the cell. Every box is wired to the filter rebuild and to the focus flag.
            For i = 0 To GridTableView.Table.Columns.Count - 1
                txt = New TextBox
                AddHandler txt.TextChanged, AddressOf txtsearch_TextChanged
                AddHandler txt.Enter, AddressOf txtsearch_Focus
                AddHandler txt.Leave, AddressOf txtsearch_Leave
                SearchPanel.Controls.Add(txt)
                With txt
                    .BorderStyle = BorderStyle.FixedSingle
                    .Left = GetCellBounds(CurrentRowIndex, i).Left
                    .Top = 0
                    .Height = GetCellBounds(CurrentRowIndex, i).Height
                    .Width = GetCellBounds(CurrentRowIndex, i).Width - 2
                    .Tag = i
                    .BringToFront()
                End With
            Next
        Catch exp As Exception
        End Try
    End Sub
    Private Sub txtsearch_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        booltxtfocus = False
    End Sub

    ''' <summary>
    ''' If the box's column is scrolled out of view, moves the current cell to row 1 of that column
    ''' so the grid scrolls to it, then hands focus back to the box. For example, with
    ''' FirstVisibleColumn 2 and VisibleColumnCount 4, columns 2 to 5 are visible, so a box tagged 7
    ''' triggers the scroll.
    ''' </summary>
    Private Sub txtsearch_Focus(ByVal sender As Object, ByVal e As System.EventArgs)
        booltxtfocus = True
        Try
            If CType(sender.tag, Integer) > Me.FirstVisibleColumn + Me.VisibleColumnCount - 1 Then
                Me.CurrentCell = New DataGridCell(1, CType(sender.tag, Integer))
                sender.focus()
            ElseIf CType(sender.tag, Integer) < Me.FirstVisibleColumn Then
                Me.CurrentCell = New DataGridCell(1, CType(sender.tag, Integer))
                sender.focus()
            End If
        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.OkOnly, "GalleVik")
        End Try

    End Sub

    ''' <summary>
    ''' Shows the strip and realigns the boxes. Any text already in the boxes stays, and so does its
    ''' filter.
    ''' </summary>
    Public Sub ShowFilter()
        FilterBol = True
        SearchPanel.Visible = True
        If RowHeadersVisible = True Then
            SearchFixed.Visible = True
        Else
            SearchFixed.Visible = False
        End If
        SetTextBoxPosition()
    End Sub

    ''' <summary>
    ''' Clears the filter first, so hiding the strip never leaves rows filtered out by boxes the
    ''' user can no longer see.
    ''' </summary>
    Public Sub HideFilter()
        ClearFilter()
        FilterBol = False
        SearchPanel.Visible = False
        SearchFixed.Visible = False
    End Sub

    ''' <summary>
    ''' Does nothing before the first load, when there is no view. Otherwise it drops the row
    ''' filter, blanks every box with SearchCleaning set, and puts CaptionText in the status label.
    ''' </summary>
    Private Sub ClearFilter()
        Dim i As Integer
        Try
            If IsNothing(GridTableView) Then Exit Sub
            GridTableView.RowFilter = ""
            SearchCleaning = True
            With SearchPanel
                For i = 0 To .Controls.Count - 1
                    .Controls(i).Text = ""
                Next
            End With
            SearchCleaning = False
            LbStatus.Text = CaptionText
        Catch exp As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the whole row filter from every box each time, whichever box changed. A blank box
    ''' or "(null)" adds no clause. Whitespace-only text, or the word "null", adds a test for null
    ''' or empty. Any other text adds a value clause. Clauses are joined with " and " in panel
    ''' control order.
    ''' </summary>
    Private Sub txtsearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Wash As Boolean = False
        If SearchCleaning = True Then Exit Sub
        Dim tmp As String = ""
        Dim SearchStr As String
        Dim i As Integer
        Dim SearchTerm As String
        Try
            With SearchPanel
                For i = 0 To .Controls.Count - 1
                    If TypeName(.Controls(i)) = "TextBox" Then
                        Dim controltype As String = Trim(.Controls(i).Tag)
                        ' A box with an empty Tag is not tied to a column and adds nothing.
                        If controltype = "" Then 'that means system filter
                            'Handle exceptional conditio
                        Else
                            Dim intKolumn As Integer = .Controls(i).Tag
                            If .Controls(i).Text.Length > 0 And .Controls(i).Text.Trim = "" Then
                                SearchStr = "null"
                            Else
                                SearchStr = .Controls(i).Text.Trim
                            End If
                            With GridTableView.Table
                                Select Case SearchStr
                                    Case "", "(null)"
                                    Case Else
                                        Wash = True
                                        ' An empty tmp means this is the first clause, so it is
                                        ' written without a leading " and ".
                                        SearchTerm = Trim(tmp)
                                        If SearchTerm = "" Then
                                            ' Numeric and Boolean columns use an "in" list, so a
                                            ' comma-separated entry matches any of its values. For
                                            ' example "5, 7" in column Amt gives "[Amt] in (5,
                                            ' 7)". Other types get a prefix match on their text:
                                            ' "Sm" in column Name gives
                                            ' "Convert([Name], 'System.String') like 'Sm%'".
                                            ' Single quotes are
                                            ' doubled so that typed quotes stay inside the
                                            ' literal.
                                            Select Case .Columns(intKolumn).DataType.ToString
                                                Case "System.Int16", "System.Int32", "System.Int64", "System.Decimal", "System.Double", "System.Single", "System.Boolean"
                                                    If SearchStr = "null" Then
                                                        tmp = "([" & .Columns(intKolumn).ColumnName & "] is null or [" & .Columns(intKolumn).ColumnName & "]='')"
                                                    Else
                                                        tmp = "[" & .Columns(intKolumn).ColumnName & "] in (" _
                                                            & Replace(SearchStr, "'", "''") & ")"
                                                    End If

                                                Case Else
                                                    If SearchStr = "null" Then
                                                        tmp = "([" & .Columns(intKolumn).ColumnName & "] is null or [" & .Columns(intKolumn).ColumnName & "]='')"
                                                    Else
                                                        tmp = "Convert([" & .Columns(intKolumn).ColumnName & "], 'System.String') like '" & Replace(SearchStr, "'", "''") & "%'"
                                                    End If
                                            End Select
                                        Else
                                            ' These are the same clauses as above, appended after
                                            ' " and ". For example, Name "Sm" and Amt "5" give
                                            ' "Convert([Name], 'System.String') like 'Sm%' and
                                            ' [Amt] in (5)".
                                            Select Case .Columns(intKolumn).DataType.ToString
                                                Case "System.Int16", "System.Int32", "System.Int64", "System.Decimal", "System.Double", "System.Single", "System.Boolean"
                                                    If SearchStr = "null" Then
                                                        tmp = tmp & " and ([" & .Columns(intKolumn).ColumnName & "] is null or [" & .Columns(intKolumn).ColumnName & "]='')"
                                                    Else
                                                        tmp = tmp & " and [" & .Columns(intKolumn).ColumnName & "] in (" & Replace(SearchStr, "'", "''") & ")"
                                                    End If
                                                Case Else
                                                    If SearchStr = "null" Then
                                                        tmp = tmp & " and ([" & .Columns(intKolumn).ColumnName & "] is null or [" & .Columns(intKolumn).ColumnName & "]='')"
                                                    Else
                                                        tmp = tmp & " and Convert([" & .Columns(intKolumn).ColumnName & "], 'System.String') like '" & Replace(SearchStr, "'", "''") & "%'"
                                                    End If
                                            End Select
                                        End If
                                End Select
                            End With
                        End If
                    End If
                Next
            End With
            ' Text that does not form a valid filter expression throws here and lands in the
            ' Catch. SearchTextChange is still raised afterwards.
            GridTableView.RowFilter = tmp
            If tmp = "" Then
                RaiseEvent NoFilter()
            End If
            ' Outside tax-exempt mode, the view shows rows in their original state, so pending
            ' edits and additions do not appear.
            If IsCallFromTaxExempt = False Then
                GridTableView.RowStateFilter = DataViewRowState.OriginalRows
            End If
            LbStatus.Text = "Total " & GridTableView.Count.ToString & " Records Found "
            totcnt = GridTableView.Count
            Dim str1 As String
            ' When exactly one row matches, takes the filter text from character 19 on, drops its
            ' first and last characters and stores the result in strEng as an Integer. A
            ' conversion failure goes to the Catch.
            If totcnt = 1 Then
                str1 = Mid(GridTableView.RowFilter, 19)
                strEng = CInt(Mid(str1, 2, str1.Length - 2))
            End If
        Catch exp As Exception
        Finally
            Try
                RaiseEvent SearchTextChange()
            Catch exp As Exception

            End Try
        End Try

    End Sub

    ''' <summary>
    ''' For each column from colnum on, finds the box whose Tag equals that ordinal and sets its
    ''' Left and Width from the column's current bounds on row 0. Here boxes get the full cell
    ''' width, not the 2 px narrower width used at creation.
    ''' </summary>
    Public Sub SetTextBoxPosition(Optional ByVal colnum As Integer = 0)
        Dim i, j As Integer
        Try
            With SearchPanel
                For i = colnum To GridTableView.Table.Columns.Count - 1
                    For j = 0 To .Controls.Count - 1
                        Select Case .Controls(j).Tag
                            Case i
                                .Controls(j).Left = GetCellBounds(0, i).Left
                                .Controls(j).Width = GetCellBounds(0, i).Width
                                Exit For
                        End Select
                    Next
                Next
            End With
        Catch exp As Exception
        End Try
    End Sub
    ' hits When grid scrolls:at that time relocate serching Textbox;
    Private Sub GridCls_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Scroll
        ' Scrolling shifts the column bounds, so the boxes are realigned to follow them.
        SetTextBoxPosition()
    End Sub

    ''' <summary>
    ''' Builds one column style per table column into CustGridTableStyle. With CheckboxRequired set,
    ''' column 0 becomes a checkbox. Every other column becomes a FormattableTextBoxColumn whose
    ''' SetCellFormat goes to FormatGridRow. Row headers and grid lines are turned off.
    ''' </summary>
    Private Sub SetColumnStyle(ByVal TableName As String)
        Dim ColCntr As Integer
        If TabStyleSet = True Then
            CustGridTableStyle.GridColumnStyles.Clear()
            TableStyles.Clear()
        End If
        For ColCntr = 0 To GridTableView.Table.Columns.Count - 1
            If blnCheckboxRequired And ColCntr = 0 Then
                Dim dgtxtbcolchk As DataGridBoolColumn = New DataGridBoolColumn
                With dgtxtbcolchk
                    .MappingName = GridTableView.Table.Columns(ColCntr).ColumnName
                    .HeaderText = .MappingName
                    .NullText = 0
                    .Alignment = HorizontalAlignment.Center
                    .AllowNull = False
                    CustGridTableStyle.GridColumnStyles.Add(dgtxtbcolchk)
                End With
            Else
                Dim stdGridColumnStyber As FormattableTextBoxColumn = New FormattableTextBoxColumn
                With stdGridColumnStyber
                    .MappingName = GridTableView.Table.Columns(ColCntr).ColumnName
                    Dim i As Integer
                    ' The first matching rule wins. A numeric entry is compared with the column
                    ' ordinal and any other entry with the column name. For example,
                    ' SetColumnFormat(2, Red, Yellow) gives ordinal 2 red text on yellow.
                    For i = 0 To FormatColArray.Count - 1
                        If IsNumeric(FormatColArray.Item(i)) = True Then
                            If FormatColArray.Item(i).ToString = ColCntr Then
                                .FormatColumn = True
                                .FormatForeColor = FormatColrForeColor(i)
                                .FormatBackColor = FormatColrBackColor(i)
                                Exit For
                            End If

                        Else
                            If FormatColArray.Item(i).ToString = .MappingName Then
                                .FormatColumn = True
                                .FormatForeColor = FormatColrForeColor(i)
                                .FormatBackColor = FormatColrBackColor(i)
                                Exit For
                            End If
                        End If
                    Next
                    .HeaderText = .MappingName
                    .NullText = "" 'not nessecaryc
                    .TextBox.BorderStyle = BorderStyle.None
                    .TextBox.BackColor = SelectionBackColor
                    .TextBox.ForeColor = SelectionForeColor
                    .TextBox.TabStop = False
                    AddHandler stdGridColumnStyber.SetCellFormat, AddressOf FormatGridRow
                    CustGridTableStyle.GridColumnStyles.Add(stdGridColumnStyber)
                End With
            End If
        Next
        CustGridTableStyle.HeaderForeColor = Color.Black
        CustGridTableStyle.MappingName = TableName
        CustGridTableStyle.GridLineStyle = DataGridLineStyle.None
        CustGridTableStyle.RowHeadersVisible = False
        CustGridTableStyle.PreferredColumnWidth = 100
        CustGridTableStyle.AlternatingBackColor = Color.WhiteSmoke
        TableStyles.Add(CustGridTableStyle)
        TabStyleSet = True

    End Sub

    ''' <summary>
    ''' Depending on CommonCode.intTaxYear, the checkbox column, headed "X", sits at ordinal 7 or 5.
    ''' Ordinals 4 and 6 are right-aligned, and every text editor is filtered by HandleKeyPress. Row
    ''' headers are on but 0 wide, and sorting is off.
    ''' </summary>
    Private Sub SetColumnStyle_TaxExemptInterest(ByVal TableName As String)
        Dim ColCntr As Integer
        If TabStyleSet = True Then
            CustGridTableStyle.GridColumnStyles.Clear()
            TableStyles.Clear()
        End If
        If CommonCode.intTaxYear >= 2009 Then
            For ColCntr = 0 To GridTableView.Table.Columns.Count - 1
                If ColCntr = 7 Then
                    Dim dgtxtbcolchk As DataGridBoolColumn = New DataGridBoolColumn
                    With dgtxtbcolchk
                        .MappingName = GridTableView.Table.Columns(ColCntr).ColumnName
                        .HeaderText = "X"
                        .NullText = 0
                        .Alignment = HorizontalAlignment.Center
                        CustGridTableStyle.GridColumnStyles.Add(dgtxtbcolchk)
                    End With
                Else
                    Dim stdGridColumnStyber As HeaderAndDataAlignColumn = New HeaderAndDataAlignColumn
                    With stdGridColumnStyber
                        .MappingName = GridTableView.Table.Columns(ColCntr).ColumnName
                        .HeaderText = .MappingName
                        .NullText = "" 'not nessecaryc
                        .TextBox.BackColor = SelectionBackColor
                        .TextBox.ForeColor = SelectionForeColor
                        .TextBox.TabStop = False
                        If ColCntr = 4 Or ColCntr = 6 Then
                            .DataAlignment = HorizontalAlignment.Right
                        End If
                        AddHandler stdGridColumnStyber.TextBox.KeyPress, AddressOf HandleKeyPress
                        CustGridTableStyle.GridColumnStyles.Add(stdGridColumnStyber)
                    End With
                End If
            Next
        Else
            For ColCntr = 0 To GridTableView.Table.Columns.Count - 1
                If ColCntr = 5 Then
                    Dim dgtxtbcolchk As DataGridBoolColumn = New DataGridBoolColumn
                    With dgtxtbcolchk
                        .MappingName = GridTableView.Table.Columns(ColCntr).ColumnName
                        .HeaderText = "X"
                        .NullText = 0
                        .Alignment = HorizontalAlignment.Center
                        CustGridTableStyle.GridColumnStyles.Add(dgtxtbcolchk)
                    End With
                Else
                    Dim stdGridColumnStyber As HeaderAndDataAlignColumn = New HeaderAndDataAlignColumn
                    With stdGridColumnStyber
                        .MappingName = GridTableView.Table.Columns(ColCntr).ColumnName
                        .HeaderText = .MappingName
                        .NullText = "" 'not nessecaryc
                        .TextBox.BackColor = SelectionBackColor
                        .TextBox.ForeColor = SelectionForeColor
                        .TextBox.TabStop = False
                        If ColCntr = 4 Or ColCntr = 6 Then
                            .DataAlignment = HorizontalAlignment.Right
                        End If
                        AddHandler stdGridColumnStyber.TextBox.KeyPress, AddressOf HandleKeyPress
                        CustGridTableStyle.GridColumnStyles.Add(stdGridColumnStyber)
                    End With
                End If
            Next
        End If
        CustGridTableStyle.HeaderFont = New Font(Me.Font.Name, 9, FontStyle.Bold)
        CustGridTableStyle.HeaderForeColor = Color.Black
        CustGridTableStyle.MappingName = TableName
        CustGridTableStyle.GridLineStyle = DataGridLineStyle.Solid
        CustGridTableStyle.RowHeadersVisible = True
        CustGridTableStyle.RowHeaderWidth = 0
        CustGridTableStyle.PreferredColumnWidth = 100
        CustGridTableStyle.AlternatingBackColor = Color.WhiteSmoke
        CustGridTableStyle.AllowSorting = False
        TableStyles.Add(CustGridTableStyle)
        TabStyleSet = True

    End Sub

    ''' <summary>
    ''' Accepts only digits and control keys, plus "." and "-" while the text contains neither of
    ''' them. For example, "12" accepts ".", but "12." rejects a second "." and also rejects "-".
    ''' Likewise, "-5" rejects ".".
    ''' </summary>
    Private Sub HandleKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim strTemp As String = CType(sender, TextBox).Text
        If InStr(strTemp, ".") > 0 Then
            If Char.IsDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar) OrElse _
                Asc(e.KeyChar) = 8 Then
            Else
                e.Handled = True
            End If
        ElseIf InStr(strTemp, "-") > 0 Then
            If Char.IsDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar) OrElse _
                Asc(e.KeyChar) = 8 Then
            Else
                e.Handled = True
            End If
        Else
            If Char.IsDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar) OrElse _
                Asc(e.KeyChar) = 46 OrElse Asc(e.KeyChar) = 45 OrElse _
                Asc(e.KeyChar) = 8 Then
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Widens columns to fit their header text and the values in the visible rows. Widths only ever
    ''' grow, and width-0 columns are skipped, so hidden columns stay hidden. It throws if the grid
    ''' is unbound or bound to another kind of source, and it does nothing when the table has no
    ''' rows.
    ''' </summary>
    Public Sub AutoSize(ByVal dgData As DataGrid, ByVal strMappingName As String, _
    ByVal intPadding As Integer, ByVal ds As DataSet)
        'Exceptions
        Dim e1 As New Exception("DataGrid must be databound")
        Dim e2 As New Exception("DataSource must be DataSet or DataTable")
        Dim Col As DataColumn
        Dim dr As DataRow

        'DataSource can be a DataSet or a DataTable
        Dim dt As DataTable

        'Graphics
        Dim g As Graphics

        'General loop counter
        Dim x As Integer
        Dim sf As SizeF
        Dim padPixels As Single
        'Make sure DataGrid is databound
        If dgData.DataSource Is Nothing Then Throw e1

        'Get the DataTable
        If TypeOf (dgData.DataSource) Is DataSet Then

            ds = CType(dgData.DataSource, DataSet)
            dt = ds.Tables(dgData.DataMember)

        ElseIf TypeOf (dgData.DataSource) Is DataTable Then

            dt = CType(dgData.DataSource, DataTable)

        ElseIf TypeOf (dgData.DataSource) Is DataView Then

            ' For a DataView source, the table measured is the first table of the ds argument, not
            ' the one behind the view.
            dt = ds.Tables(0)

        Else
            Throw e2

        End If

        'Make sure DataTable object isn't empty 
        If dt.Rows.Count > 0 Then

            Try

                dgData.BeginInit()

                dr = dt.Rows(0)

                'Create the Graphics object
                g = dgData.CreateGraphics

                'Calculate padding on each side of column
                sf = g.MeasureString(New String("M", intPadding), dgData.Font)
                padPixels = sf.Width

                'Get maximum width for header
                For Each Col In dt.Columns

                    Dim ColNameWidth As Integer
                    ColNameWidth = Col.Ordinal
                    If ColNameWidth = dt.Columns.Count Then
                        Exit For
                    End If
                    sf = g.MeasureString( _
                        dgData.TableStyles(strMappingName).GridColumnStyles(Col.Ordinal).HeaderText, _
                        dgData.Font)
                    If dgData.TableStyles(strMappingName).GridColumnStyles(Col.Ordinal).Width <> 0 Then
                        ' For example, a header 60 px wide with 20 px of padding leaves a column
                        ' of 100 px at 100, while a cell that measures 130 px later raises it to
                        ' 150.
                        dgData.TableStyles(strMappingName).GridColumnStyles(Col.Ordinal).Width = CInt(Math.Max(sf.Width + padPixels, _
                            CSng(dgData.TableStyles(strMappingName).GridColumnStyles(Col.Ordinal).Width)))
                    End If
                Next


                'For every row currently displayed in the grid...
                For x = 0 To (dgData.VisibleRowCount - 2)

                    'Check every column
                    For Each Col In dt.Columns

                        dr = dt.Rows(x)
                        Dim ColumnIndxWidth As Integer
                        ColumnIndxWidth = Col.Ordinal
                        ' The last column's values are never measured, so only its header sets its width.
                        If ColumnIndxWidth = dt.Columns.Count - 1 Then
                            Exit For
                        End If
                        'Get width of cell
                        sf = g.MeasureString(dr(Col.Ordinal).ToString, dgData.Font)

                        'Adjust column if necessary
                        Dim ColumnWidth As Integer
                        ColumnWidth = dgData.TableStyles(strMappingName).GridColumnStyles(Col.Ordinal).Width

                        If ColumnWidth = 0 Then

                        Else

                            dgData.TableStyles(strMappingName).GridColumnStyles( _
                                                   Col.Ordinal).Width = CInt(Math.Max(sf.Width + padPixels, _
                                                   CSng(dgData.TableStyles(strMappingName). _
                                                   GridColumnStyles(Col.Ordinal).Width)))

                        End If
                    Next

                Next x

            Catch exp As Exception

            Finally

                ' Ends the batch started by BeginInit and frees the Graphics, even when measuring
                ' failed.
                dgData.EndInit()
                g.Dispose()

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Keeps the search strip's background matched to the grid's background.
    ''' </summary>
    Private Sub GridCls_BackgroundColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.BackgroundColorChanged
        SearchPanel.BackColor = BackgroundColor
    End Sub

    ''' <summary>
    ''' A left press on a column border marks a resize, which MouseUp picks up. A right press
    ''' records the area hit in strtask, and on a cell it moves the current row to the clicked row.
    ''' </summary>
    Private Sub GridCls_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown

        Dim hti As DataGrid.HitTestInfo = Me.HitTest(e.X, e.Y)

        Select Case e.Button
            Case MouseButtons.Left
                ' Check if we're resizing a column
                Select Case hti.Type
                    Case DataGrid.HitTestType.ColumnResize
                        ' get the column being resized:
                        TargetColumn = hti.Column
                        ColumnResizingBol = True
                End Select


            Case MouseButtons.Right
                Select Case hti.Type
                    Case DataGrid.HitTestType.ColumnHeader
                        strtask = "ColumnHeader"
                    Case DataGrid.HitTestType.None
                        strtask = "None"
                    Case DataGrid.HitTestType.Cell
                        strtask = "Cell"
                        Try
                            'fullrowselect to handle fullrowselection (enabled)
                            'fullrowselect will be changed according to browsing(to parent or child table)

                            If IsCallFromTaxExempt = False Then
                                ' Outside tax-exempt mode, the old current row is unselected
                                ' first, so a right-click does not leave two rows highlighted.
                                UnSelect(CurrentRowIndex)
                            End If

                            CurrentRowIndex = hti.Row
                        Catch exp As Exception

                        End Try

                        Exit Select
                End Select

        End Select
    End Sub

    ''' <summary>
    ''' Defers realigning the boxes by one 100 ms tick after a column resize ends.
    ''' </summary>
    Private Sub GridCls_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        If ColumnResizingBol = True Then
            ' Set the width of the column in the search
            TmpTimer.Enabled = True
            ColumnResizingBol = False
        End If
    End Sub

    ''' <summary>
    ''' The timer is stopped whether or not the realignment succeeded, so it fires only once per
    ''' resize.
    ''' </summary>
    Private Sub TmpTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TmpTimer.Tick
        Try
            SetTextBoxPosition()
            TmpTimer.Enabled = False
        Catch ex As Exception
            TmpTimer.Enabled = False
        End Try
    End Sub
    ''' <summary>
    ''' Only changes visibility now. _StatusVisible is untouched, so the next SetFilterPanel, for
    ''' example on resize, shows the label again if StatusVisible is True.
    ''' </summary>
    Public Sub HideStatus()
        LbStatus.Visible = False
    End Sub

    Public Sub ShowStatus()
        LbStatus.Visible = True
    End Sub

    ''' <summary>
    ''' Outside tax-exempt mode, selects the whole current row whenever the current cell moves. A
    ''' negative index means there is no current row.
    ''' </summary>
    Private Sub CustomeGrid_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.CurrentCellChanged
        If IsCallFromTaxExempt = True Then
            Exit Sub
        End If
        FullRowSelect = True
        If CurrentRowIndex >= 0 Then
            Me.Select(CurrentRowIndex)
        End If
    End Sub

#Region "Methods for Format in row"
    ''' <summary>
    ''' Rules are read only by SetColumnStyle, so they take effect at the next load, not on the
    ''' columns already shown. ClearFormat works the same way.
    ''' </summary>
    Public Sub SetColumnFormat(ByVal Colnum As Integer, ByVal ColForeColor As Color, ByVal ColBackColor As Color)
        FormatColArray.Add(Colnum)
        FormatColrForeColor.Add(ColForeColor)
        FormatColrBackColor.Add(ColBackColor)
    End Sub

    Public Sub SetColumnFormat(ByVal Colname As String, ByVal ColForeColor As Color, ByVal ColBackColor As Color)
        FormatColArray.Add(Colname)
        FormatColrForeColor.Add(ColForeColor)
        FormatColrBackColor.Add(ColBackColor)
    End Sub

    Public Sub ClearFormat()
        FormatColArray.Clear()
        FormatColrForeColor.Clear()
        FormatColrBackColor.Clear()
    End Sub

#End Region
    ''' <summary>
    ''' Strips the outer commas and splits the rest. For example, ",3,5," becomes "3,5" and then
    ''' {"3", "5"}. The row numbers come from painting, so only rows painted since they were
    ''' selected or unselected are reflected.
    ''' </summary>
    Public Function GetSelectedRows() As String()
        Dim TmpVarSelectedRow As String = Mid(TmpSelectedRows, 2, Math.Max(TmpSelectedRows.Length - 2, 0))
        Dim SelR() As String = Split(TmpVarSelectedRow, ",")
        Try
            GetSelectedRows = SelR
        Catch ex As Exception
            GetSelectedRows = Nothing
        Finally
            Erase SelR
            SelR = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Read-only in effect: the setter ignores its value.
    ''' </summary>
    Public Property SelRowCount() As Integer
        Get
            SelRowCount = SelectedRowCount
        End Get
        Set(ByVal Value As Integer)

        End Set

    End Property
    ''' <summary>
    ''' Creates a brush the first time a color is asked for, then returns that same brush on every
    ''' later call.
    ''' </summary>
    Private Function GetFormatBrush(ByVal BrushColor As Color) As SolidBrush
        If Not FormatBrushes.ContainsKey(BrushColor) Then
            FormatBrushes.Add(BrushColor, New SolidBrush(BrushColor))
        End If
        Return CType(FormatBrushes(BrushColor), SolidBrush)
    End Function

    ''' <summary>
    ''' Recreates the cached font only when the grid font's name or size has changed, disposing the
    ''' old one.
    ''' </summary>
    Private Function GetRowFont() As Font
        If RowFont Is Nothing OrElse RowFont.Name <> Me.Font.Name OrElse RowFont.Size <> Me.Font.Size Then
            If Not RowFont Is Nothing Then RowFont.Dispose()
            RowFont = New Font(Me.Font.Name, Me.Font.Size)
        End If
        Return RowFont
    End Function

    ''' <summary>
    ''' Runs for each cell painted by a formattable column. It first updates TmpSelectedRows: a
    ''' selected row is added once, and an unselected row is removed. For example, "" becomes ",3,"
    ''' then ",3,5,". Removing 3 gives ",5,", and removing 5 leaves "," which is reset to "".
    ''' </summary>
    Private Sub FormatGridRow(ByVal sender As Object, ByVal e As DataGridFormatCellEventArgs)

        Try
            'To Format selected column
            If IsSelected(e.Row) = True Then
                If TmpSelectedRows.Trim = "" Then
                    TmpSelectedRows = "," & e.Row & ","
                    SelectedRowCount = SelectedRowCount + 1

                Else
                    If InStr(TmpSelectedRows, "," & e.Row & ",") > 0 Then
                    Else
                        TmpSelectedRows = TmpSelectedRows & e.Row & ","
                        SelectedRowCount = SelectedRowCount + 1

                    End If

                End If
            Else

                If InStr(TmpSelectedRows, "," & e.Row & ",") > 0 Then
                    TmpSelectedRows = Replace(TmpSelectedRows, "," & e.Row & ",", ",")
                    SelectedRowCount = SelectedRowCount - 1
                    Select Case TmpSelectedRows
                        Case ","
                            TmpSelectedRows = ""
                    End Select
                End If

            End If
        Catch ex As Exception

        End Try

        'Formating Whichever column is needed
        Dim selectbrush As SolidBrush
        Dim foreselBrush As SolidBrush
        Dim ChangeFont As Font

        ' A column's format colors apply only to rows that are neither current nor selected. The
        ' current row instead gets the selection brushes and the cached row font.
        If sender.FormatColumn AndAlso Not e.Row = CurrentRowIndex AndAlso Not IsSelected(e.Row) Then
            selectbrush = GetFormatBrush(sender.formatbackcolor)
            foreselBrush = GetFormatBrush(sender.formatforecolor)
            e.BackBrush = selectbrush
            e.ForeBrush = foreselBrush
        Else
            If e.Row = CurrentRowIndex Then

                Try
                    sender.sethide()

                    ChangeFont = GetRowFont()
                    selectbrush = SelBrush

                    e.ForeBrush = SelForeBrush
                    e.BackBrush = selectbrush
                    e.TextFont = ChangeFont
                    ' Pulls focus back to the grid after painting the current row, unless a search
                    ' box has focus.
                    If booltxtfocus = False Then Me.Focus()

                Catch ex As Exception

                End Try
            End If
        End If
        ' In column 13, any of the three listed messages is drawn in red, compared without regard
        ' to case. This overrides the brushes chosen above.
        If e.Column = 13 Then
            If LCase(e.CurrentCellValue.ToString) = LCase("Locator is in use") Or LCase(e.CurrentCellValue.ToString) = LCase("invalid Locator") Or LCase(e.CurrentCellValue.ToString) = LCase("Invalid Password") Then
                Dim colordef As SolidBrush = GetFormatBrush(Color.Red)
                e.ForeBrush = colordef
            End If
        End If

    End Sub

    ''' <summary>
    ''' Replaces the brush used to paint the current row, disposing the previous brush. The change
    ''' shows at the next repaint.
    ''' </summary>
    Property RowSelBackColor() As Color
        Get
            RowSelBackColor = SelBrush.Color
        End Get
        Set(ByVal Value As Color)
            If Not IsNothing(SelBrush) Then
                SelBrush.Dispose()
            End If
            SelBrush = New SolidBrush(Value)
        End Set
    End Property

    ''' <summary>
    ''' Same as RowSelBackColor, but for the current row's text brush.
    ''' </summary>
    Property RowSelForeColor() As Color
        Get
            RowSelForeColor = SelForeBrush.Color
        End Get
        Set(ByVal Value As Color)
            If Not IsNothing(SelForeBrush) Then
                SelForeBrush.Dispose()
            End If
            SelForeBrush = New SolidBrush(Value)
        End Set

    End Property

    Public Sub SetlabelForeColor(ByVal LbForeColor As Color)
        LbStatus.ForeColor = LbForeColor
    End Sub

    Public Sub SetlabelBackColor(ByVal LbBackColor As Color)
        LbStatus.BackColor = LbBackColor
    End Sub

    Public Sub SetStatusText(ByVal TextString As String)
        LbStatus.Text = TextString
    End Sub

    ''' <summary>
    ''' Re-runs the filter from the current box contents. The temporary TextBox has non-empty text
    ''' so that it passes the empty check in TmpSearchTextBox_TextChanged.
    ''' </summary>
    Public Sub CallTextChanged()
        Dim obj As New TextBox
        obj.Text = "TextChanged"
        Dim e As New EventArgs
        TmpSearchTextBox_TextChanged(obj, e)
    End Sub

    ''' <summary>
    ''' Empty text is ignored, so clearing the hidden box after a "dd" assignment does not trigger a
    ''' second rebuild.
    ''' </summary>
    Private Sub TmpSearchTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TmpSearchTextBox.TextChanged
        If sender.text = "" Then
        Else
            txtsearch_TextChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds every column style and binds the grid to the view's underlying DataTable rather
    ''' than to GridTableView. ShowColumn below does exactly the same.
    ''' </summary>
    Public Sub HideColumn(ByVal ColId As Integer)
        SetColumnStyle(GridTableView.Table.TableName)
        DataSource = GridTableView.Table
    End Sub
    Public Sub ShowColumn(ByVal ColId As Integer)
        SetColumnStyle(GridTableView.Table.TableName)
        DataSource = GridTableView.Table
    End Sub

#Region " Column Select Menu "
    ''' <summary>
    ''' Menu item positions equal column ordinals, because the menu is built in column order.
    ''' Unchecking hides a column by setting its width to 0. Checking sets it to 10 and lets
    ''' AutoSize grow it, so a re-shown last column is widened only to fit its header.
    ''' </summary>
    Private Sub MnuColItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Get parent MenuItem and invert Checked property
        Dim ColInt As Integer = ColMenu.MenuItems.IndexOf(CType(sender, MenuItem))
        ' Unchecking sets the width to 0 and raises TableMenuUnChecked. Checking restores a small
        ' width and runs AutoSize before raising TableMenuChecked. In both cases the filter boxes
        ' are realigned.
        If ColMenu.MenuItems(ColInt).Checked = True Then
            ColMenu.MenuItems(ColInt).Checked = False
            Dim myTable As DataGridTableStyle = TableStyles(0)
            With myTable
                .GridColumnStyles(ColInt).Width = 0
                .DataGrid.Refresh()
                SetTextBoxPosition()
                RaiseEvent TableMenuUnChecked(ColInt)
            End With
        Else
            ColMenu.MenuItems(ColInt).Checked = True
            Dim myTable As DataGridTableStyle = TableStyles(0)
            With myTable
                .GridColumnStyles(ColInt).Width = 10
                .DataGrid.Refresh()
                ' AutoSize measures GridDataSet.Tables(0) and grows the re-shown column from 10 to
                ' fit its header and the visible rows.
                AutoSize(Me, GridDataSet.Tables(0).TableName, 2, GridDataSet)
                SetTextBoxPosition()
                RaiseEvent TableMenuChecked(ColInt)

            End With
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Replaces the stored brush with one of the given color, disposing the previous brush.
    ''' </summary>
    Property SetBackRowColorApp() As Color
        Get
            SetBackRowColorApp = BackCApp.Color
        End Get
        Set(ByVal Value As Color)
            If Not IsNothing(BackCApp) Then
                BackCApp.Dispose()
            End If
            BackCApp = New SolidBrush(Value)
        End Set
    End Property

    Property SetBackRowColorSource() As Color
        Get
            SetBackRowColorSource = BackCSource.Color
        End Get
        Set(ByVal Value As Color)
            If Not IsNothing(BackCSource) Then
                BackCSource.Dispose()
            End If
            BackCSource = New SolidBrush(Value)
        End Set
    End Property

    ''' <summary>
    ''' Read by SetFilterPanel on its next layout pass to decide whether the status label sits under
    ''' the grid. The property is untyped, so it is exposed as Object.
    ''' </summary>
    Public Property StatusVisible()
        Get
            Return _StatusVisible
        End Get
        Set(ByVal Value)
            _StatusVisible = Value
        End Set
    End Property

    ''' <summary>
    ''' Read by SetColumnStyle, so it must be set before a load for column 0 to be built as a
    ''' checkbox.
    ''' </summary>
    Private blnCheckboxRequired As Boolean
    Public Property CheckboxRequired() As Boolean
        Get
            Return blnCheckboxRequired
        End Get
        Set(ByVal Value As Boolean)
            blnCheckboxRequired = Value
        End Set
    End Property

End Class
End Namespace
