' Holds one grid's saved layout: a grid name, a frozen column count, and four lists of column,
' sort, group and filter settings, all marked for data contract serialization with an empty
' namespace. The live grid reference is not a data member and is marked NonSerialized, so a
' deserialized instance has no grid until one is passed to LoadState. The list properties create
' their backing lists the first time they are read. Callers can therefore add to or count them
' without checking for Nothing.
Imports System.Runtime.Serialization

<Serializable(), DataContract(Namespace:="")>
Partial Public Class RadGridViewSetting

    Public Sub New()
        'Needed for serialization
        Me.AssociatedGrid = Nothing
        Me.FrozenColumnCount = 0
        Me.GridUniqueName = ""
    End Sub

    ''' <summary>
    ''' Binds the setting to a live grid. FrozenColumnCount stays at its default of 0 until
    ''' SaveState copies it from the grid.
    ''' </summary>
    Public Sub New(grid As Telerik.Windows.Controls.RadGridView, gridName As String)
        Me.AssociatedGrid = grid
        Me.GridUniqueName = gridName
    End Sub

    ''' <summary>
    ''' This is the grid that LoadState writes to and SaveState reads from, and both do nothing
    ''' while it is Nothing.
    ''' </summary>
    <NonSerialized()> _
    Public AssociatedGrid As Telerik.Windows.Controls.RadGridView

    <DataMember(Name:="GridUniqueName")> _
    Public Property GridUniqueName As String

    <DataMember(Name:="FrozenColumnCount")> _
    Public Property FrozenColumnCount As Integer

    ''' <summary>
    ''' The backing fields are data members under their own underscore names, next to the read-only
    ''' properties below that return the same lists.
    ''' </summary>
    <DataMember(Name:="_ColumnSettings")> _
    Private _ColumnSettings As System.Collections.Generic.List(Of SettingSupportClasses.ColumnSetting)

    <DataMember(Name:="_SortSettings")> _
    Private _SortSettings As System.Collections.Generic.List(Of SettingSupportClasses.SortSetting)

    <DataMember(Name:="_GroupSettings")> _
    Private _GroupSettings As System.Collections.Generic.List(Of SettingSupportClasses.GroupSetting)

    <DataMember(Name:="_FilterSettings")> _
    Private _FilterSettings As System.Collections.Generic.List(Of SettingSupportClasses.FilterSetting)

    <DataMember()> _
    Public ReadOnly Property ColumnSettings As System.Collections.Generic.List(Of SettingSupportClasses.ColumnSetting)
        Get
            ' If the field was never set, for example because the payload lacked it, the first
            ' read yields an empty list instead of Nothing.
            If _ColumnSettings Is Nothing Then _ColumnSettings = New System.Collections.Generic.List(Of SettingSupportClasses.ColumnSetting)
            Return _ColumnSettings
        End Get
    End Property

    <DataMember()> _
    Public ReadOnly Property SortSettings As System.Collections.Generic.List(Of SettingSupportClasses.SortSetting)
        Get
            If _SortSettings Is Nothing Then _SortSettings = New System.Collections.Generic.List(Of SettingSupportClasses.SortSetting)
            Return _SortSettings
        End Get
    End Property

    <DataMember()> _
    Public ReadOnly Property GroupSettings As System.Collections.Generic.List(Of SettingSupportClasses.GroupSetting)
        Get
            If _GroupSettings Is Nothing Then _GroupSettings = New System.Collections.Generic.List(Of SettingSupportClasses.GroupSetting)
            Return _GroupSettings
        End Get
    End Property

    <DataMember()> _
    Public ReadOnly Property FilterSettings As System.Collections.Generic.List(Of SettingSupportClasses.FilterSetting)
        Get
            If _FilterSettings Is Nothing Then _FilterSettings = New System.Collections.Generic.List(Of SettingSupportClasses.FilterSetting)
            Return _FilterSettings
        End Get
    End Property

End Class
