' Defines the setting records saved for a Telerik grid: sort, group, filter and column entries,
' plus the filter descriptors that filter entries hold. The sort, group, filter and column entries
' inherit a property name from PropertySetting. Every class is marked for both binary and
' data-contract serialization, with an empty contract namespace and explicit member names.
Imports System.Runtime.Serialization
Imports System.ComponentModel

<Serializable()> _
<DataContract(Namespace:="")> _
Public Class SettingSupportClasses

    ''' <summary>
    ''' Base for the sort, group, filter and column settings; the property name is the only member
    ''' the four kinds share.
    ''' </summary>
    <Serializable()> _
    <DataContract(Namespace:="")> _
    Public Class PropertySetting

        <DataMember(name:="PropertyName")> _
        Public Property PropertyName As String
    End Class

    <Serializable()> _
    <DataContract(Namespace:="")> _
    Public Class SortSetting
        Inherits PropertySetting

        <DataMember(name:="SortDirection")> _
        Public Property [SortDirection] As ListSortDirection
    End Class
    <Serializable()> _
    <DataContract(Namespace:="")> _
    Public Class GroupSetting
        Inherits PropertySetting

        ''' <summary>
        ''' Unlike SortSetting, the direction is nullable, so a group entry can be stored with no
        ''' direction at all.
        ''' </summary>
        <DataMember(name:="SortDirection")> _
        Public Property [SortDirection] As ListSortDirection?
    End Class
    <Serializable()> _
    <DataContract(Namespace:="")> _
    Public Class FilterSetting
        Inherits PropertySetting

        ''' <summary>
        ''' The data member is the backing field, not the read-only property, so the list contents
        ''' round-trip while the property keeps no setter.
        ''' </summary>
        <DataMember(name:="_SelectedDistinctValues")> _
        Private _SelectedDistinctValues As List(Of FilterDescriptorSetting)

        Public ReadOnly Property SelectedDistinctValues As List(Of FilterDescriptorSetting)
            Get
                ' The list is created on first access, so callers get an empty list instead of
                ' Nothing, including after deserialization leaves the field unset.
                If (Me._SelectedDistinctValues Is Nothing) Then
                    Me._SelectedDistinctValues = New List(Of FilterDescriptorSetting)()
                End If
                Return Me._SelectedDistinctValues
            End Get
        End Property
        <DataMember(name:="Filter1")> _
        Public Property Filter1() As FilterDescriptorSetting
        <DataMember(name:="Filter2")> _
        Public Property Filter2() As FilterDescriptorSetting
    End Class
    <Serializable()> _
    <DataContract(Namespace:="")> _
    Public Class FilterDescriptorSetting
        <DataMember(name:="Member")> _
        Public Property Member As String
        <DataMember(name:="Operator")> _
        Public Property [Operator] As Telerik.Windows.Data.FilterOperator
        ''' <summary>
        ''' Typed as Object, so whatever is stored here must be a type the chosen serializer can
        ''' handle.
        ''' </summary>
        <DataMember(name:="Value")> _
        Public Property Value As Object
        <DataMember(name:="IsCaseSensitive")> _
        Public Property IsCaseSensitive() As Boolean
    End Class
    <Serializable()> _
    <DataContract(Namespace:="")> _
    Public Class ColumnSetting
        Inherits PropertySetting

        <DataMember(name:="UniqueName")> _
        Public Property UniqueName As String
        <DataMember(name:="Header")> _
        Public Property Header As Object
        ''' <summary>
        ''' Width and DisplayIndex are nullable, so a column can be saved without a width or a
        ''' position.
        ''' </summary>
        <DataMember(name:="Width")> _
        Public Property Width As Double?
        <DataMember(name:="DisplayIndex")> _
        Public Property [DisplayIndex] As Integer?
        <DataMember(name:="IsVisible")> _
        Public Property [IsVisible] As Boolean

    End Class
End Class
