''' <summary>
''' Each entry of Library is cast to RepeatableGroup when read, so any other object type in the list
''' throws InvalidCastException in the methods below.
''' </summary>
Public Class cLibrary
    Private m_Library As New ArrayList
    Private m_RepeatableLibrary As New ArrayList

    ''' <summary>
    ''' Library of Template files from VBA Macro
    ''' </summary>
    ''' <value></value>
    ''' <returns>List of Groups</returns>
    ''' <remarks></remarks>
    Public Property Library() As ArrayList
        Get
            Return m_Library
        End Get
        Set(ByVal value As ArrayList)
            m_Library = value
        End Set
    End Property

    Public Sub LoadLibrary()
        Library = m_Library
    End Sub

    ''' <summary>
    ''' _ObjList is late-bound and must expose Items.Clear and Items.Add, as a ListBox or ComboBox
    ''' does. It is cleared first so repeated calls do not duplicate entries.
    ''' </summary>
    Public Sub LoadName(ByVal _ObjList As Object)
        _ObjList.Items.Clear()
        Dim Ctr As Integer
        For Ctr = 0 To Library.Count - 1
            _ObjList.Items.Add(CType(Library(Ctr), RepeatableGroup).Name)
        Next
    End Sub

    Public Sub LoadRepeatableName(ByVal _ObjList As Object)
        _ObjList.Items.Clear()
        Dim Ctr As Integer
        For Ctr = 0 To Library.Count - 1
            _ObjList.Items.Add(CType(Library(Ctr), RepeatableGroup).RepeatableName)
        Next
    End Sub

    ''' <summary>
    ''' Retrieve all Details of Selected Group
    ''' </summary>
    ''' <param name="_Name">Full Name of the Group to be Retireved</param>
    ''' <returns>
    ''' Details of the Group Requested
    ''' </returns>
    ''' <remarks></remarks>
    Public Function GetDetails(ByVal _Name As String) As RepeatableGroup
        ' If no name matches, an empty new group is returned, never Nothing. Only the first match
        ' is copied.
        Dim newGroup As New RepeatableGroup
        Dim Ctr As Integer
        For Ctr = 0 To Library.Count - 1
            If CType(Library(Ctr), RepeatableGroup).Name = _Name Then
                CType(Library(Ctr), RepeatableGroup).CopyTo(newGroup)
                Exit For
            End If
        Next
        Return newGroup
    End Function

    ''' <summary>
    ''' Gets the Index location of where the name was found in the Library
    ''' </summary>
    ''' <param name="_FullName">Full Name of the Group to be searched for</param>
    ''' <returns>Integer from Vb Library</returns>
    ''' <remarks>If Group was not found, this sub will return -1 value as 
    ''' the ArrayList does not contain Negative Object Index</remarks>
    Public Function IndexOf(ByVal _FullName As String) As Integer
        Dim ctr As Integer
        For ctr = 0 To Library.Count - 1
            ' The first match wins when names repeat.
            If CType(Library(ctr), RepeatableGroup).Name = _FullName Then
                Return ctr
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Remove
    ''' </summary>
    ''' <param name="_FullName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Remove(ByVal _FullName As String) As Boolean
        Dim ctr As Integer
        For ctr = 0 To Library.Count - 1
            If CType(Library(ctr), RepeatableGroup).Name = _FullName Then
                ' Only the first matching group is removed. Returning at once avoids indexing past
                ' the list after it shrinks.
                Library.RemoveAt(ctr)
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Remove Details in Library
    ''' </summary>
    ''' <param name="_Index">Index Location of the Item to be Removed</param>
    ''' <returns>
    ''' True if Removal Success.
    ''' False if Removal Failed.
    ''' </returns>
    ''' <remarks>
    ''' Use this Sub to Remove Items inside the Library
    ''' In the future use this method as much as possible.
    ''' </remarks>
    Public Function RemoveAt(ByVal _Index As Integer) As Boolean
        Try
            ' An index outside 0 to Count - 1 throws ArgumentOutOfRangeException, which is
            ' reported as False.
            Library.RemoveAt(_Index)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
