''' <summary>
''' Fills a checked list box from a DataTable's default view and adds two switches: AutoCheck, which
''' freezes the check state against user clicks, and a single-check mode that is on by default.
''' Assigning DataSource or calling Refresh rebuilds the item list. The indexed Checked property
''' sets the check state from code even while AutoCheck is off, by lifting the block for the length
''' of the call. OnItemCheck applies both switches. Text and Value read and write table cells by row
''' position.
''' </summary>
Public Class CheckedListBox_SP
    Inherits System.Windows.Forms.CheckedListBox

    Private m_AllowChecks As Boolean = True
    Private m_CheckMember As String
    Private m_Table As DataTable
    Private m_AllowMultiple As Boolean = False
    ''' <summary>
    ''' Set while OnItemCheck is clearing the other items, so the ItemCheck events raised by its own
    ''' SetItemChecked calls skip the clearing loop instead of recursing.
    ''' </summary>
    Private IsInsideItemChecked As Boolean = False

    Public Property DataSource() As Object
        Get
            Return m_Table
        End Get
        Set(ByVal value As Object)
            m_Table = value
            LoadData()
        End Set
    End Property

    Private Sub LoadData()
        Dim bOrg As Boolean
        Try
            bOrg = m_AllowChecks
            If m_AllowChecks = False Then
                m_AllowChecks = True
            End If
            ' Each call drops the existing items and their check state, and every row of the
            ' default view becomes a new unchecked item, so the view's filter and sort decide what
            ' is listed.
            Items.Clear()

            For intCnt As Integer = 0 To m_Table.DefaultView.Count - 1
                Items.Add(m_Table.DefaultView(intCnt), False)
            Next
        Catch ex As Exception
        Finally
            m_AllowChecks = bOrg
        End Try
    End Sub

    Public Overrides Sub Refresh()
        LoadData()
    End Sub

    Public Property AutoCheck() As Boolean
        Get
            Return m_AllowChecks
        End Get
        Set(ByVal value As Boolean)
            m_AllowChecks = value
        End Set
    End Property

    Protected Overrides Sub OnItemCheck(ByVal ice As System.Windows.Forms.ItemCheckEventArgs)
        If m_AllowChecks = False Then
            ' Putting the current value back into NewValue cancels the change, and this also holds
            ' for the unchecks that the clearing loop below requests.
            ice.NewValue = ice.CurrentValue
        End If
        If Me.m_AllowMultiple = False Then
            If Not IsInsideItemChecked Then
                IsInsideItemChecked = True
                ' Unchecks every item before the base event runs, so once the pending change is
                ' applied this item is the only one that can be checked. If the pending change is
                ' an uncheck, no item is left checked.
                For intCnt As Integer = 0 To Me.Items.Count - 1
                    SetItemChecked(intCnt, False)
                Next
                IsInsideItemChecked = False
            End If
        End If

        MyBase.OnItemCheck(ice)
    End Sub

    Default Public Property Checked(ByVal index As Integer) As Boolean
        Get
            If CheckedIndices.IndexOf(index) <> -1 Then Return True Else Return False
        End Get
        Set(ByVal Value As Boolean)
            Dim bOrg As Boolean = Me.m_AllowChecks
            If m_AllowChecks = False Then
                m_AllowChecks = True
            End If
            Me.SetItemChecked(index, Value)
            m_AllowChecks = bOrg
        End Set
    End Property

    Public Property Text(ByVal index As Integer) As String
        Get
            ' Row positions here count in m_Table.Rows rather than in the DefaultView the items
            ' were built from, and DisplayMember serves as the column name.
            Return m_Table.Rows(index).Item(Me.DisplayMember).ToString
        End Get
        Set(ByVal value As String)
            m_Table.Rows(index).Item(Me.DisplayMember) = value
        End Set
    End Property

    Public Property Value(ByVal index As Integer) As String
        Get
            Return m_Table.Rows(index).Item(Me.ValueMember).ToString
        End Get
        Set(ByVal value As String)
            m_Table.Rows(index).Item(Me.ValueMember) = value
        End Set
    End Property
End Class
