' Moves a layout between the attached RadGridView and the setting lists in both directions.
' LoadState first applies the frozen column count and then each column's display index, width and
' visibility. It then replaces the sort, group and filter descriptors inside one deferred refresh.
' SaveState does the reverse, clearing each list and rebuilding it from the grid. Column settings
' are matched to columns by UniqueName, while sorts, groups and filters are matched by the
' column's data member name or binding path, so a saved entry only takes effect if a column with
' the same key exists.
Imports Telerik.Windows.Data
Imports JaldaTro.SettingSupportClasses

Partial Public Class RadGridViewSetting


    ''' <summary>
    ''' The optional argument replaces the attached grid, which is needed after deserialization.
    ''' Calling with no argument reuses the grid already attached.
    ''' </summary>
    Public Sub LoadState(Optional ByVal associatedRadGridView As Telerik.Windows.Controls.RadGridView = Nothing)
        If associatedRadGridView IsNot Nothing Then
            Me.AssociatedGrid = associatedRadGridView
        End If
        If Me.AssociatedGrid IsNot Nothing Then

            Me.AssociatedGrid.FrozenColumnCount = Me.FrozenColumnCount

            ' Each Count > 0 check means an empty saved list leaves the grid's current state as it
            ' is instead of clearing it.
            If Me.ColumnSettings.Count > 0 Then

                For Each Setting In Me.ColumnSettings

                    ' Takes the first data column with the same UniqueName. A setting with no
                    ' matching column is skipped.
                    Dim Column As Telerik.Windows.Controls.GridViewDataColumn = Me.AssociatedGrid.Columns.
                        OfType(Of Telerik.Windows.Controls.GridViewDataColumn).
                        Where(Function(c) c.UniqueName = Setting.UniqueName).
                        Select(Function(c) c).FirstOrDefault

                    If Column IsNot Nothing Then
                        ' DisplayIndex and Width are nullable, so a missing value leaves the
                        ' column unchanged, but IsVisible is a plain Boolean and is always
                        ' applied.
                        If Setting.DisplayIndex IsNot Nothing Then
                            Column.DisplayIndex = Setting.DisplayIndex
                        End If
                        If Setting.Width IsNot Nothing Then
                            ' SaveState stores ActualWidth, so the width comes back as a fixed
                            ' number: a column rendered at 120 is restored as a length of 120.
                            Column.Width = New Telerik.Windows.Controls.GridViewLength(Setting.Width)
                        End If
                        Column.IsVisible = Setting.IsVisible
                    End If

                Next Setting

            End If

            ' DeferRefresh batches the Clear and Add calls below so the grid refreshes once, when
            ' the Using block ends, rather than after each change.
            Using Me.AssociatedGrid.DeferRefresh()

                If Me.SortSettings.Count > 0 Then

                    ' Existing sorts are dropped only when saved sorts exist, and the saved ones
                    ' are added back in their stored order.
                    Me.AssociatedGrid.SortDescriptors.Clear()

                    For Each Setting In Me.SortSettings

                        Dim Sort As New Telerik.Windows.Controls.GridView.ColumnSortDescriptor
                        ' The column is found by comparing its data member name with the saved
                        ' PropertyName, the same key SaveState records.
                        Sort.Column = Me.AssociatedGrid.Columns.
                            OfType(Of Telerik.Windows.Controls.GridViewBoundColumnBase).
                            Where(Function(c) c.GetDataMemberName = Setting.PropertyName).
                            Select(Function(c) c).FirstOrDefault

                        Sort.SortDirection = Setting.SortDirection

                        Me.AssociatedGrid.SortDescriptors.Add(Sort)

                    Next Setting

                End If

                If Me.GroupSettings.Count > 0 Then

                    Me.AssociatedGrid.GroupDescriptors.Clear()

                    For Each Setting In Me.GroupSettings

                        Dim Group As New Telerik.Windows.Controls.GridView.ColumnGroupDescriptor
                        Group.Column = Me.AssociatedGrid.Columns.
                            OfType(Of Telerik.Windows.Controls.GridViewBoundColumnBase).
                            Where(Function(c) c.GetDataMemberName = Setting.PropertyName).
                            Select(Function(c) c).FirstOrDefault

                        Group.SortDirection = Setting.SortDirection

                        Me.AssociatedGrid.GroupDescriptors.Add(Group)

                    Next Setting

                End If

                If Me.FilterSettings.Count > 0 Then

                    Me.AssociatedGrid.FilterDescriptors.Clear()

                    For Each Setting In Me.FilterSettings

                        ' Filter columns are matched on the binding path, which SaveState writes
                        ' to PropertyName. Unmatched filter settings are skipped.
                        Dim FilterColumn As Telerik.Windows.Controls.GridViewDataColumn = Me.AssociatedGrid.Columns.
                            OfType(Of Telerik.Windows.Controls.GridViewDataColumn).
                            Where(Function(column) column.DataMemberBinding.Path.Path = Setting.PropertyName).
                            Select(Function(column) column).
                            FirstOrDefault

                        If FilterColumn IsNot Nothing Then

                            Dim ColumnFilter As New Telerik.Windows.Controls.GridView.ColumnFilterDescriptor(FilterColumn)

                            ' SaveState leaves Filter1 or Filter2 as Nothing when that condition
                            ' was unset, so the new descriptor keeps its own defaults for that
                            ' slot.
                            If Setting.Filter1 IsNot Nothing AndAlso Setting.Filter1.Member IsNot Nothing Then
                                ColumnFilter.FieldFilter.Filter1.Member = Setting.Filter1.Member
                                ColumnFilter.FieldFilter.Filter1.Operator = Setting.Filter1.Operator
                                ColumnFilter.FieldFilter.Filter1.Value = Setting.Filter1.Value
                            End If
                            If Setting.Filter2 IsNot Nothing AndAlso Setting.Filter2.Member IsNot Nothing Then
                                ColumnFilter.FieldFilter.Filter2.Member = Setting.Filter2.Member
                                ColumnFilter.FieldFilter.Filter2.Operator = Setting.Filter2.Operator
                                ColumnFilter.FieldFilter.Filter2.Value = Setting.Filter2.Value
                            End If

                            ' Each saved distinct value becomes its own FilterDescriptor in the
                            ' column's distinct filter.
                            For Each d In Setting.SelectedDistinctValues
                                Dim fd As New Telerik.Windows.Data.FilterDescriptor With {.Member = d.Member, .Operator = d.Operator, .Value = d.Value}
                                ColumnFilter.DistinctFilter.FilterDescriptors.Add(fd)
                            Next d

                            Me.AssociatedGrid.FilterDescriptors.Add(ColumnFilter)

                        End If

                    Next Setting

                End If

            End Using

        End If

    End Sub

    ''' <summary>
    ''' Each list is cleared right before it is refilled, so saving more than once replaces the
    ''' captured state instead of adding to it.
    ''' </summary>
    Public Sub SaveState()

        If Me.AssociatedGrid IsNot Nothing Then

            If Me.AssociatedGrid.Columns IsNot Nothing Then
                Me.ColumnSettings.Clear()
                ' Only GridViewDataColumn instances are captured, and other column types get no
                ' ColumnSetting.
                For Each BaseColumn In Me.AssociatedGrid.Columns()

                    If TypeOf (BaseColumn) Is Telerik.Windows.Controls.GridViewDataColumn Then
                        Dim Column = DirectCast(BaseColumn, Telerik.Windows.Controls.GridViewDataColumn)
                        Dim Setting As New ColumnSetting

                        Setting.PropertyName = Column.DataMemberBinding.Path.Path
                        Setting.UniqueName = Column.UniqueName
                        Setting.Header = Column.Header
                        Setting.Width = Column.ActualWidth
                        Setting.DisplayIndex = Column.DisplayIndex

                        Setting.IsVisible = Column.IsVisible

                        Me.ColumnSettings.Add(Setting)
                    End If

                Next BaseColumn

            End If

            If Me.AssociatedGrid.FilterDescriptors IsNot Nothing Then
                Me.FilterSettings.Clear()
                For Each f In Me.AssociatedGrid.FilterDescriptors.OfType(Of Telerik.Windows.Controls.GridView.IColumnFilterDescriptor)

                    Dim Setting As New FilterSetting

                    ' FilterDescriptor.UnsetValue marks a field condition the user did not fill
                    ' in. It is compared by reference, and such conditions are not stored.
                    If f.FieldFilter.Filter1.Value IsNot Telerik.Windows.Data.FilterDescriptor.UnsetValue Then
                        Setting.Filter1 = New FilterDescriptorSetting
                        Setting.Filter1.Member = f.FieldFilter.Filter1.Member
                        Setting.Filter1.Operator = f.FieldFilter.Filter1.Operator
                        Setting.Filter1.Value = f.FieldFilter.Filter1.Value
                    End If
                    If f.FieldFilter.Filter2.Value IsNot Telerik.Windows.Data.FilterDescriptor.UnsetValue Then
                        Setting.Filter2 = New FilterDescriptorSetting
                        Setting.Filter2.Member = f.FieldFilter.Filter2.Member
                        Setting.Filter2.Operator = f.FieldFilter.Filter2.Operator
                        Setting.Filter2.Value = f.FieldFilter.Filter2.Value
                    End If

                    ' Only distinct-value descriptors that actually carry a value are kept.
                    For Each d In f.DistinctFilter.FilterDescriptors.OfType(Of Telerik.Windows.Data.FilterDescriptor)
                        If d.Value IsNot Telerik.Windows.Data.FilterDescriptor.UnsetValue Then
                            Setting.SelectedDistinctValues.Add(New FilterDescriptorSetting With {.Member = d.Member, .Operator = d.Operator, .Value = d.Value})
                        End If
                    Next d

                    ' The binding path is stored as the key that LoadState later uses to find the
                    ' filter's column.
                    Setting.PropertyName = f.Column.DataMemberBinding.Path.Path

                    Me.FilterSettings.Add(Setting)

                Next

            End If

            If Me.AssociatedGrid.SortDescriptors IsNot Nothing Then
                Me.SortSettings.Clear()
                For Each s In Me.AssociatedGrid.SortDescriptors.OfType(Of Telerik.Windows.Controls.GridView.ColumnSortDescriptor)
                    Dim Setting As New SortSetting()
                    ' The sort's column must be a GridViewDataColumn for this DirectCast to
                    ' succeed, and its data member name becomes the key LoadState matches on.
                    Setting.PropertyName = DirectCast(s.Column, Telerik.Windows.Controls.GridViewDataColumn).GetDataMemberName
                    Setting.SortDirection = s.SortDirection
                    Me.SortSettings.Add(Setting)
                Next s
            End If

            If Me.AssociatedGrid.GroupDescriptors IsNot Nothing Then
                Me.GroupSettings.Clear()
                For Each g In Me.AssociatedGrid.GroupDescriptors.OfType(Of Telerik.Windows.Controls.GridView.ColumnGroupDescriptor)
                    Dim Setting As New GroupSetting()
                    ' Groups follow the same rule as sorts: the column must be a
                    ' GridViewDataColumn, and its data member name is the stored key.
                    Setting.PropertyName = DirectCast(g.Column, Telerik.Windows.Controls.GridViewDataColumn).GetDataMemberName
                    Setting.SortDirection = g.SortDirection
                    Me.GroupSettings.Add(Setting)
                Next g
            End If

            ' FrozenColumnCount is captured last, and LoadState applies it first.
            Me.FrozenColumnCount = Me.AssociatedGrid.FrozenColumnCount

        End If

    End Sub

End Class
