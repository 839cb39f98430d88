' Stores one user's name and a list of grid settings, each keyed by its grid's unique name.
' AddOrUpdateGridViewSetting uses GetGridViewSetting to decide between creating a new entry and
' reattaching an existing one.
Imports System.Runtime.Serialization

<Serializable()> _
<DataContract(Namespace:="")> _
Public Class UserSetting

    <DataMember(name:="UserName")> _
    Public Property UserName As String
    ''' <summary>
    ''' Serialized through the backing field; the property below creates the list lazily, so it is
    ''' not Nothing even after deserialization leaves the field unset.
    ''' </summary>
    <DataMember(name:="_RadGridViewSettings")> _
    Private _RadGridViewSettings As List(Of RadGridViewSetting)
    Public ReadOnly Property RadGridViewSettings As List(Of RadGridViewSetting)
        Get
            If (Me._RadGridViewSettings Is Nothing) Then
                Me._RadGridViewSettings = New List(Of RadGridViewSetting)()
            End If
            Return Me._RadGridViewSettings
        End Get
    End Property
#Region "Grid Settings"
    Public Sub New(UserName As String)
        Me.UserName = UserName
    End Sub
    Public Sub New()
        Me.UserName = ""
    End Sub
    ''' <summary>
    ''' Returns the setting for gridName. It either appends a new one built from the grid, or points
    ''' the existing one at this grid and calls its LoadState with Nothing.
    ''' </summary>
    Public Function AddOrUpdateGridViewSetting(gridName As String, grid As Telerik.Windows.Controls.RadGridView) As RadGridViewSetting
        Dim setting As RadGridViewSetting = Me.GetGridViewSetting(gridName)
        If setting Is Nothing Then
            setting = New RadGridViewSetting(grid, gridName)
            Me.RadGridViewSettings.Add(setting)
        Else
            setting.AssociatedGrid = grid

            setting.LoadState(Nothing)
        End If

        Return setting
    End Function

    Public Function GetGridViewSetting(gridName As String) As RadGridViewSetting
        ' Linear search by GridUniqueName; when names are duplicated the earliest entry wins, and
        ' Nothing is returned when nothing matches.
        Dim setting As RadGridViewSetting = (From g As RadGridViewSetting In Me.RadGridViewSettings _
            Where g.GridUniqueName = gridName).FirstOrDefault()

        Return setting
    End Function
#End Region


End Class
