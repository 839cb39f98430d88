''' <summary>
''' One loan application with the files added to it, sent as BinaryFormatter bytes by
''' AddInsSupport.UpdatePagesToDB.
''' </summary>
<Serializable()>
Public Class LoanApplication

    Public Property ApplicationID As Integer
    Public Property ApplicationNo As String
    Public Property LoanID As String
    Public Property BFirstName As String
    Public Property BLastName As String
    ''' <summary>
    ''' Number of pages the application already has; new pages are numbered after it.
    ''' </summary>
    Public Property Pages As Integer
    Public Property Files As New List(Of FileDetails)

End Class
