''' <summary>
''' Holds one record's account and user IDs, a referee's name and email, and a list of further
''' RAFBasicInfo records, plus a duplicate flag and an error message for reporting results. Every
''' member is a plain get/set pair with no events or validation. The string name and email getters
''' never return Nothing, while the list and the error message can.
''' </summary>
<Serializable()>
Public Class RAFBasicInfo

    ''' <summary>
    ''' Numbering starts at 1, so a variable left at its default of 0 matches no named member.
    ''' </summary>
    Public Enum ProductName
        GalleVik = 1
    End Enum

    ''' <summary>
    ''' Also starts at 1, so 0 is not a defined state.
    ''' </summary>
    Public Enum Status
        Pending = 1
        Registered = 2
        Purchased = 3
    End Enum


    Private _RAFAccountID As Integer
    ''' <summary>
    ''' Integer fields default to 0, so an ID that was never set reads as 0.
    ''' </summary>
    Public Property RAFAccountID As Integer
        Get
            If CObj(_RAFAccountID) Is Nothing Then
                Return 0
            Else
                Return _RAFAccountID
            End If
        End Get
        Set(ByVal value As Integer)
            _RAFAccountID = value
        End Set
    End Property

    Private _RAFUserID As Integer
    Public Property RAFUserID As Integer
        Get
            If CObj(_RAFUserID) Is Nothing Then
                Return 0
            Else
                Return _RAFUserID
            End If
        End Get
        Set(ByVal value As Integer)
            _RAFUserID = value
        End Set
    End Property

    Private _RAFRefereeFName As String
    ''' <summary>
    ''' Returns an empty string instead of Nothing, as the last name and email getters do, so
    ''' callers can use string methods without a null check.
    ''' </summary>
    Public Property RAFRefereeFName As String
        Get
            If _RAFRefereeFName Is Nothing Then
                Return ""
            Else
                Return _RAFRefereeFName
            End If
        End Get
        Set(ByVal value As String)
            _RAFRefereeFName = value
        End Set
    End Property


    Private _RAFRefereeLName As String
    Public Property RAFRefereeLName As String
        Get
            If _RAFRefereeLName Is Nothing Then
                Return ""
            Else
                Return _RAFRefereeLName
            End If
        End Get
        Set(ByVal value As String)
            _RAFRefereeLName = value
        End Set
    End Property

    Private _RAFRefereeEmail As String
    Public Property RAFRefereeEmail As String
        Get
            If _RAFRefereeEmail Is Nothing Then
                Return ""
            Else
                Return _RAFRefereeEmail
            End If
        End Get
        Set(ByVal value As String)
            _RAFRefereeEmail = value
        End Set
    End Property

    Private _RAFRefereeList As List(Of RAFBasicInfo)
    ''' <summary>
    ''' Nothing creates this list on first use: it stays Nothing until a caller assigns one.
    ''' </summary>
    Public Property RAFRefereeList As List(Of RAFBasicInfo)
        Get
            Return _RAFRefereeList
        End Get
        Set(ByVal value As List(Of RAFBasicInfo))
            _RAFRefereeList = value
        End Set
    End Property

    Private _RAFIsAnyDuplicateRecord As Boolean
    Public Property RAFIsAnyDuplicateRecord As Boolean
        Get
            Return _RAFIsAnyDuplicateRecord
        End Get
        Set(ByVal value As Boolean)
            _RAFIsAnyDuplicateRecord = value
        End Set
    End Property


    Private _RAFErrorMessage As String
    ''' <summary>
    ''' Unlike the name getters, this passes Nothing through while unset.
    ''' </summary>
    Public Property RAFErrorMessage As String
        Get
            Return _RAFErrorMessage
        End Get
        Set(ByVal value As String)
            _RAFErrorMessage = value
        End Set
    End Property

End Class
